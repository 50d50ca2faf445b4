''' <summary>
''' A settings dialog that shows the current user's personal, base and temporary folder paths, lets
''' each be browsed or reset to defaults, and saves them to the current-user registry on OK. On
''' load, each path comes from the current-user setting. If that is empty, it falls back to the
''' machine-wide path joined with the user name. OK creates and stores each non-empty path, and the
''' dialog returns OK only if all three succeed. Escape and Cancel close it with Cancel.
''' </summary>
Friend Class frmSettings
    Private Sub frmSettings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If (e.KeyCode = Keys.Escape) Then
            ExitModule()
        End If
    End Sub

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strBasePath As String
        Dim strUserPath As String
        Dim strTempPath As String
        ' obtener la información actual de registro
        strUserPath = GlobalFunctions.GetUserPathCU
        If (String.IsNullOrEmpty(strUserPath)) Then
            strUserPath = System.IO.Path.Combine(GlobalFunctions.GetUserPathLM, GlobalFunctions.GetUserName)
        End If
        txSettingsPersonalPath.Text = strUserPath
        strTempPath = GlobalFunctions.GetTempPathCU
        If (String.IsNullOrEmpty(strTempPath)) Then
            strTempPath = System.IO.Path.Combine(GlobalFunctions.GetTempPathLM, GlobalFunctions.GetUserName)
        End If
        txSettingsTempPath.Text = strTempPath
        strBasePath = GlobalFunctions.GetBasePathCU
        If (String.IsNullOrEmpty(strBasePath)) Then
            strBasePath = System.IO.Path.Combine(GlobalFunctions.GetBasePathLM, GlobalFunctions.GetUserName)
        End If
        txSettingsBasePath.Text = strBasePath
        ' The title shows the resource text followed by the user name in angle brackets.
        Me.Text = My.Resources.SettingsLoggedUser & " <" & GlobalFunctions.GetUserName & ">"
        txSettingsPersonalPath.Focus()
    End Sub
    Private Sub cmdSettingsPersonalPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSettingsPersonalPath.Click
        SetFolder(txSettingsPersonalPath)
    End Sub
    Private Sub cmdSettingsBasePath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSettingsBasePath.Click
        SetFolder(txSettingsBasePath)
    End Sub
    Private Sub cmdSettingsTempPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSettingsTempPath.Click
        SetFolder(txSettingsTempPath)
    End Sub

    Private Function SetFolder(ByRef tx As TextBox) As Integer
        ' The dialog opens at the path already typed, and the text box changes only when the
        ' dialog is confirmed.
        FolderSearch.SelectedPath = tx.Text
        If (FolderSearch.ShowDialog = Windows.Forms.DialogResult.OK) Then
            tx.Text = FolderSearch.SelectedPath
        End If
    End Function
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ExitModule()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim error_id As Integer

        error_id = 0
        ' Each call returns 0 or -1, so any failure makes the sum nonzero. All three saves are
        ' still attempted, so each failing path shows its own message.
        error_id = error_id + SetValueToRegistry(txSettingsBasePath.Text, "BasePath")
        error_id = error_id + SetValueToRegistry(txSettingsPersonalPath.Text, "UserPath")
        error_id = error_id + SetValueToRegistry(txSettingsTempPath.Text, "TmpPath")
        If (error_id = 0) Then
            ' everything's saved in registry
            Me.DialogResult = DialogResult.OK
        Else
            ' A failure still leaves any paths that were saved successfully in the registry.
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ' Añade el valor al registro (CU) en la clave KeyName. El valor será path
    Private Function SetValueToRegistry(ByVal path As String, ByVal keyName As String) As Integer
        Dim ex As Exception
        ' An empty path is skipped and counts as success, so clearing a box writes nothing for
        ' that key.
        If (Not (String.IsNullOrEmpty(path))) Then
            Try
                ' The folder is created before the registry write, so a path that cannot be
                ' created is never stored. An existing folder is accepted as is.
                System.IO.Directory.CreateDirectory(path)
                GlobalFunctions.ZenneliaGlobalsSetPathCU(path, keyName)
                Return 0
            Catch ex
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End Try
        End If
        Return 0
    End Function

    Private Sub ExitModule()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdSettingsDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSettingsDefault.Click
        Dim defBase, defUser, defTemp As String
        Dim s_root As String
        s_root = GlobalFunctions.GetRootPath(True)
        defTemp = System.IO.Path.Combine(s_root, "Tmp") & "\" & GlobalFunctions.GetUserName
        defUser = System.IO.Path.Combine(s_root, "User") & "\" & GlobalFunctions.GetUserName
        defBase = System.IO.Path.Combine(s_root, "Basis") & "\" & GlobalFunctions.GetUserName
        txSettingsBasePath.Text = defBase
        txSettingsPersonalPath.Text = defUser
        txSettingsTempPath.Text = defTemp
    End Sub

End Class
