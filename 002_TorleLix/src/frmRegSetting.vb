' Edits one directory setting. The caller sets KeyName, KeyValue and keyType before showing the
' form. Load shows the value and a label built from a resource text, and the folder button can
' replace the value. OK makes sure the folder exists, offering to create it, then stores the value
' under "Directories" with KeyName and closes with OK. Cancel or Escape close with Cancel.
Imports System.IO

Public Class frmRegSetting

#Region "Public Properties"
  Private _keyName As String
  Private _keyValue As String
  Private _keyType As String

  Property keyType() As String
    Get
      Return _keyType
    End Get
    Set(ByVal value As String)
      _keyType = value
    End Set
  End Property

  Property KeyName() As String
    Get
      Return _keyName
    End Get
    Set(ByVal value As String)
      _keyName = value
    End Set
  End Property

  Property KeyValue() As String
    Get
      Return _keyValue
    End Get
    Set(ByVal value As String)
      _keyValue = value
    End Set
  End Property
#End Region

#Region "Form Functions"
  Private Sub frmRegSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim keyTypeName As String = Nothing

    txKeyValue.Text = _keyValue

    ' An unset type counts as HKLM, so the label defaults to the local-machine root.
    If String.IsNullOrEmpty(_keyType) Then _keyType = "HKLM"

    Select Case _keyType.ToUpper
      Case "HKCU"
        keyTypeName = "HKEY_CURRENT_USER/" & My.Resources.ZenneliaEintrag
      Case "HKLM"
        keyTypeName = "HKEY_LOCAL_MACHINE/" & My.Resources.ZenneliaEintrag
      Case Else
        keyTypeName = "unbekannter Wert"
    End Select

    ' Puts KeyName in place of "%s" in the resource text; the unknown-type text has no "%s" and
    ' stays as it is.
    keyTypeName = keyTypeName.Replace("%s", KeyName)
    lbRegKeyName.Text = keyTypeName
  End Sub

  Private Sub cmdGetFolderName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetFolderName.Click
    ' The dialog starts at the current value; KeyValue and the text box change only when the user
    ' confirms.
    FolderDialog.SelectedPath = _keyValue
    If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      _keyValue = FolderDialog.SelectedPath
      txKeyValue.Text = _keyValue
    End If
  End Sub

  Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    ' Takes the typed text, so a manual edit wins over a folder picked with the button.
    _keyValue = txKeyValue.Text

    'Prüfung ob Pfade vorhanden
    Try
      ' If the user declines creation, the form stays open with no message; an error checking or
      ' creating the folder shows its message and keeps the form open.
      If Not Directory.Exists(_keyValue) Then
        If MsgBox("Das Verzeichnis <" & _keyValue & "> existiert nicht - neu anlegen?", vbYesNo) = vbYes Then
          Directory.CreateDirectory(_keyValue)
        Else
          Exit Sub
        End If
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
      Exit Sub
    End Try

    Try
      ' Runs only after the folder check passed; the write always goes through the local-machine
      ' call whatever keyType is, and if it throws, the form stays open with DialogResult unset.
      GlobalFunctions.ZenneliaGlobals_SetValueLM("Directories", _keyName, _keyValue)

      Me.DialogResult = DialogResult.OK
      Me.Close()
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Escape behaves like the Cancel button and returns Cancel to the caller.
  ''' </summary>
  Private Sub frmRegSetting_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
    If e.KeyCode = Keys.Escape Then
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
    End If
  End Sub
#End Region


End Class
