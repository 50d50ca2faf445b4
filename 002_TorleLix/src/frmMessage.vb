''' <summary>
''' Shows a text as a modal dialog and returns Yes for OK or No for Cancel. ShowMessage stores the
''' text and sets the buttons before ShowDialog. Load then puts one line per carriage return into
''' the list and resizes the form to fit.
''' </summary>
Friend Class frmMessage

#Region "Variables"
  Private _message As String
#End Region

#Region "public Functions"
  Public Function ShowMessage(ByVal message As String, Optional ByVal buttons As Integer = 2) As DialogResult
    _message = message

    ' Only 1 changes the layout, hiding Cancel; 2 or any other value keeps both buttons.
    Select Case buttons
      Case 1
        cmdCancel.Visible = False
        cmdOK.Text = "OK"
      Case 2
    End Select

    Return Me.ShowDialog()
  End Function
#End Region

#Region "Form Function"

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.DialogResult = Windows.Forms.DialogResult.Yes
    Me.Close()
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.No
    Me.Close()
  End Sub

  Private Sub frmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    For Each line As String In _message.Split(New Char() {vbCr})
      ListBox1.Items.Add(line)
    Next

    ' With ItemHeight 13 and 3 lines this gives 39, so a 100-high list shrinks the form by 61.
    Dim listHeight As Integer = ListBox1.ItemHeight * ListBox1.Items.Count

    Me.Height = (Me.Height + listHeight - ListBox1.Height)
    ListBox1.Height = listHeight
    C1StatusBar.Focus()
  End Sub

#End Region

End Class
