''' <summary>
''' Asks for one line of text in a combo box and hands it back through GetText once the form closes.
''' Load puts the FormHeader value into the title bar and a non-empty preset text into the box. OK,
''' Enter, Cancel and Escape set the close status and close the form. FormClosing then clears the
''' text and returns Cancel for the cancel status, while any other close, the title bar's close box
''' included, takes the box's text, adds it to the box's items and returns OK. The status is then
''' reset to zero, which again means OK for the next close.
''' </summary>
Friend Class frmTextString

    Private mCurrentText As String
    Private mCloseStatus As Integer
    Private mFormHeader As String
    Private Const mStatusOK As Integer = 1
    Private Const mStatusCancel As Integer = 2

    Public Property GetText() As String
        Get
            GetText = mCurrentText
        End Get
        Set(ByVal value As String)
            mCurrentText = value
        End Set
    End Property

    Public Property FormHeader() As String
        Get
            FormHeader = Me.Text
        End Get
        Set(ByVal value As String)
            mFormHeader = value
        End Set
    End Property

    Private Sub frmGetTextString_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mCloseStatus = mStatusCancel Then
            mCurrentText = ""
            DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            mCurrentText = cbText.Text
            cbText.Items.Add(mCurrentText)
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        mCloseStatus = 0
    End Sub

    Private Sub frmGetTextString_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                mCloseStatus = mStatusCancel
                Me.Close()
            Case Keys.Enter
                mCloseStatus = mStatusOK
                Me.Close()
        End Select
    End Sub

    Private Sub frmTextString_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = mFormHeader
        If mCurrentText = Nothing Then
            Exit Sub
        Else
            If mCurrentText.Length > 0 Then cbText.Text = mCurrentText
        End If
        cbText.Select()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        mCloseStatus = mStatusCancel
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        mCloseStatus = mStatusOK
        Me.Close()
    End Sub

End Class
