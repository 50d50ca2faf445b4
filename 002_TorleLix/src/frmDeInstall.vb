' Lets the user uninstall the installed program suite, either fully or partly. On load it resolves
' the install paths if needed, builds a fixed list of deInstallOption objects, and fills the
' checked list box from that list according to the selected radio button. Check changes are
' written back into those same objects. After the confirmations on OK, PerformDeInstallation walks
' the list in order and dispatches each checked option by its action code to helpers that
' unregister components, delete links, folders and registry entries, and remove the database
' server. Progress goes to the status bar and step messages go to messageUninstall.
Imports System.Windows.Forms
Imports Microsoft.Win32

Imports JALDERO.Tools
Friend Class frmDeInstall

    ''' <summary>
    ''' One selectable uninstall step; ToString returns text so the checked list box shows the
    ''' resource text while the item itself still carries action, status and checked.
    ''' </summary>
    Public Class deInstallOption
        Friend text As String = ""
        ''' <summary>
        ''' Holds an eActionType value; the default -1 matches no Case in PerformDeInstallation and
        ''' would fall into Case Else.
        ''' </summary>
        Friend action As Integer = -1
        ''' <summary>
        ''' Compared with the mode passed to SetListboxDeInstallOptions: 2 marks a mandatory step,
        ''' listed only in partial mode and forced on in full mode; 1 marks an optional step, listed
        ''' in both modes.
        ''' </summary>
        Friend status As Integer = -1
        Friend checked As Boolean = True
        Public Overrides Function ToString() As String
            Return text
        End Function
    End Class

    Private Enum eActionType As Integer
        removePrograms = 1
        removeCFG = 2
        removePathFromRegistry = 4
        removeStartLinks = 5
        removeDataServer = 6
        removeProjectData = 7
        removeBackup = 8
        removeService = 9
        removeInstallCache = 10
        removeGAC = 11
        removeRegistration = 12
    End Enum

    ''' <summary>
    ''' Filled by InitListBoxDeInstallOptions; its order is both the display order and the execution
    ''' order in PerformDeInstallation.
    ''' </summary>
    Dim deInstallOptionList As New List(Of deInstallOption)

    ''' <summary>
    ''' Full mode passes 1, so only the status-1 options (backup and database server) are offered.
    ''' </summary>
    Private Sub rbDeInstall_Full_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDeInstall_Full.CheckedChanged
        If rbDeInstall_Full.Checked Then
            SetListboxDeInstallOptions(1)
        End If
    End Sub
    Private Sub rbDeInstall_Full_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDeInstall_Full.Click
    End Sub

    ''' <summary>
    ''' Partial mode passes 2, which lists every option.
    ''' </summary>
    Private Sub rbDeInstall_Part_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDeInstall_Part.CheckedChanged
        If rbDeInstall_Part.Checked Then
            SetListboxDeInstallOptions(2)
        End If
    End Sub

    Private Sub rbDeInstall_Part_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDeInstall_Part.Click
    End Sub
    ''' <summary>
    ''' Clear first so a repeated call rebuilds the list instead of appending duplicates; each entry
    ''' is a new object because the list stores references.
    ''' </summary>
    Private Sub InitListBoxDeInstallOptions()
        deInstallOptionList.Clear()
        Dim deInstallOption As New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.text = My.Resources.RemovePrograms
        deInstallOption.action = eActionType.removePrograms
        deInstallOptionList.Add(deInstallOption)

        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.action = eActionType.removeRegistration
        deInstallOption.text = My.Resources.RemoveRegisterComponents
        deInstallOptionList.Add(deInstallOption)

        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.text = My.Resources.RemoveZenneliaComponentsFromGAC
        deInstallOption.action = eActionType.removeGAC
        deInstallOptionList.Add(deInstallOption)

        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.action = eActionType.removePathFromRegistry
        deInstallOption.text = My.Resources.RemovePathFromRegistry
        deInstallOptionList.Add(deInstallOption)


        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.action = eActionType.removeStartLinks
        deInstallOption.text = My.Resources.RemoveSymbolsDesktop
        deInstallOptionList.Add(deInstallOption)


        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.action = eActionType.removeCFG
        deInstallOption.text = My.Resources.RemoveProgramCFG
        deInstallOptionList.Add(deInstallOption)

        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.action = eActionType.removeService
        deInstallOption.text = My.Resources.RemoceServiceFolder
        deInstallOptionList.Add(deInstallOption)

        deInstallOption = New deInstallOption
        deInstallOption.checked = True
        deInstallOption.status = 2
        deInstallOption.action = eActionType.removeInstallCache
        deInstallOption.text = My.Resources.RemoveInstallFolder
        deInstallOptionList.Add(deInstallOption)

        ' Backup and database server options start unchecked when m_StatusZENNELIANet is set, and
        ' checked otherwise.
        deInstallOption = New deInstallOption
        deInstallOption.status = 1
        If m_StatusZENNELIANet Then
            deInstallOption.checked = False
        Else
            deInstallOption.checked = True
        End If
        deInstallOption.action = eActionType.removeBackup
        deInstallOption.text = My.Resources.RemoveBackupInstallations
        deInstallOptionList.Add(deInstallOption)

        deInstallOption = New deInstallOption
        deInstallOption.status = 1
        deInstallOption.action = eActionType.removeDataServer
        If m_StatusZENNELIANet Then
            deInstallOption.checked = False
        Else
            deInstallOption.checked = True
        End If
        deInstallOption.text = My.Resources.RemoceDatabaseServer
        deInstallOptionList.Add(deInstallOption)

    End Sub


    ''' <summary>
    ''' status is the mode (1 full, 2 partial); the list box is rebuilt each time from the stored
    ''' option objects.
    ''' </summary>
    Private Sub SetListboxDeInstallOptions(ByVal status As Integer)

        ' Ignores radio-button events raised while Load is still running, before the option list
        ' has been built.
        If mLoadStatus Then
            Exit Sub
        End If

        Select Case status
            Case 2
                lbRemarkPart.Visible = True
                lbRemarkPart.ForeColor = Color.Tomato
                lbRemarkPart.Text = My.Resources.UnInstallMessage_001 + Chr(10) + My.Resources.UnInstallMessage_002
            Case 1
                lbRemarkPart.Visible = False
        End Select

        ' Items are re-added with each option's own checked flag, so choices survive switching
        ' between modes.
        chkDeInstallOptions.Items.Clear()
        chkDeInstallOptions.CheckOnClick = True

        Dim deInstallOption As deInstallOption
        For Each deInstallOption In deInstallOptionList
            ' Example: mode 1 adds only the two status-1 entries; mode 2 matches the Or clause and
            ' adds all ten.
            If (status = deInstallOption.status) Or status = 2 Then
                chkDeInstallOptions.Items.Add(deInstallOption, deInstallOption.checked)
            End If
        Next

    End Sub

    Private Sub frmDeInstall_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub frmDeInstall_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private mLoadStatus As Boolean = False
    
    ''' <summary>
    ''' Order matters: mLoadStatus is set first, paths are resolved only when m_PathProgram is still
    ''' Nothing, and the option list is built before the guard is lifted and a mode is selected.
    ''' </summary>
    Private Sub frmDeInstall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mLoadStatus = True

        If m_PathProgram Is Nothing Then
            SetAllPathValues()
            CheckZENNELIAEnvironment()
        End If

        Me.Text = My.Resources.ZenneliaDeInstallationVersion + GetConfigVersion()

        InitListBoxDeInstallOptions()

        chkDeInstallOptions.Visible = True
        messageUninstall.Visible = False

        mLoadStatus = False

        rbDeInstall_Full.Checked = True
        ' Called explicitly because setting Checked raises no CheckedChanged event when the button
        ' is already checked.
        SetListboxDeInstallOptions(1)

        lbProgramPath.Text = GetProgramPath(True)

    End Sub
    ''' <summary>
    ''' Scans every file in m_PathProgram and unregisters those that checkForRegister reports as
    ''' registered; a failure on one file shows a message box and the loop continues with the next.
    ''' </summary>
    Private Sub RemoveProgramsFromRegistry(ByVal pg As C1.Win.C1Ribbon.RibbonProgressBar, ByVal sb As C1.Win.C1Ribbon.C1StatusBar)

        Dim files As String() = System.IO.Directory.GetFiles(m_PathProgram, "*.*")

        ' The range is the file count plus one; each file advances the bar by one step and shows
        ' its file name.
        Dim c1p As New clsC1Progress(deInstallStatus, 0, files.Length + 1)
        c1p.SetRemark = My.Resources.deleteRegisteredComponente
        For Each path As String In files

            c1p.PerformStep(0, System.IO.Path.GetFileName(path))

            Try
                If Swap.checkForRegister(path) = eCheckRegister.Register Then
                    Swap.SetRegistration(path, False, Nothing)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Next

        c1p.Close()

    End Sub
    ''' <summary>
    ''' Same per-file check and unregistration as RemoveProgramsFromRegistry, but the progress steps
    ''' show no remark and no file name.
    ''' </summary>
    Private Sub RemoveProgramsFromAssemblyCache()

        Dim files As String() = System.IO.Directory.GetFiles(m_PathProgram, "*.*")

        Dim c1p As New clsC1Progress(deInstallStatus, 0, files.Length + 1)

        For Each path As String In files

            c1p.PerformStep(0, Nothing)
            Try
                If Swap.checkForRegister(path) = eCheckRegister.Register Then
                    Swap.SetRegistration(path, False, Nothing)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Next

        c1p.Close()

    End Sub
    Private Sub RemoveGalnoRioLinks()

        ' On both desktops, links whose names start with "zennelia" or "fcc" are deleted. In both
        ' program menus, whole subfolders starting with "zennelia" are deleted.
        Dim aktDir As String = GetSpecialDir_User_Desktop()
        Dim aktDirCU As String = GetSpecialDir_AllUser_Desktop()
        Dim aktDirLM As String = GetSpecialDir_User_Programs()
        Dim aktDirLMCU As String = GetSpecialDir_AllUser_Programs()
        Dim subDirs As String()

        '-----------------------------------------------------------------
        'var : (startmenu/zennelia* and start Menu)/ LNK
        DeleteStartMenu(aktDir, 0)
        DeleteStartMenu(aktDirCU, 0)

        '-----------------------------------------------------------------
        'var : (startmenu/zennelia* and start Menu)/ LNK
        If System.IO.Directory.Exists(aktDirLM) Then
            subDirs = System.IO.Directory.GetDirectories(aktDirLM, "zennelia*")
            For Each pth As String In subDirs
                DeleteDirectory(pth, 1)
            Next
        End If

        If System.IO.Directory.Exists(aktDirLMCU) Then
            subDirs = System.IO.Directory.GetDirectories(aktDirLMCU, "zennelia*")
            For Each pth As String In subDirs
                DeleteDirectory(pth, 1)
            Next

        End If
    End Sub
    ''' <summary>
    ''' Matching is case-insensitive because the name is lower-cased, and IndexOf = 0 means a
    ''' prefix: "FCC Tool.lnk" is deleted, "MyFcc.lnk" (index 2) is kept. Any error, such as a
    ''' missing folder, shows a message box and ends the loop; the function returns the default 0.
    ''' </summary>
    Private Function DeleteStartMenu(ByVal dirPath As String, Optional ByVal message As Integer = 0) As Integer

        'fcc and Zennelia

        Try

            Dim startMenu As String() = System.IO.Directory.GetFiles(dirPath, "*.LNK")
            Dim pth, pth2 As String
            For Each pth In startMenu
                pth2 = System.IO.Path.GetFileName(pth)
                If pth2.ToLower.IndexOf("zennelia") = 0 Then
                    DeleteFile(pth, message)
                End If
                If pth2.ToLower.IndexOf("fcc") = 0 Then
                    DeleteFile(pth, message)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Three independent Try blocks, so a failure in one step does not stop the others. The first
    ''' and third steps fail silently, only the middle one reports errors, and the function always
    ''' returns 0.
    ''' </summary>
    Private Function RemoveFRILOfromRegistry() As Integer

        Try
            Registry.CurrentUser.DeleteSubKeyTree("Software\Valsatec + Beldevan GmbH")
        Catch ex As Exception
        End Try

        Try
            Dim rgK As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Valsatec + Beldevan GmbH\Globals\Directories", True)
            ' If the key does not exist, rgK is Nothing and this call throws; the Catch shows the
            ' message box.
            Dim AllKeys As String() = rgK.GetValueNames()
            For Each sKey As String In AllKeys
                ' Every value except RootPath is deleted, so the root location stays recorded.
                If sKey <> "RootPath" Then
                    rgK.DeleteValue(sKey)
                End If
            Next
            rgK.Close()


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Try
            Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Uninstall\Zennelia")
        Catch ex As Exception

        End Try


        Return 0

    End Function

    ''' <summary>
    ''' The service is stopped before it is uninstalled and its registry entries are removed. The
    ''' service folder is deleted even when the running path does not exist. No value is assigned,
    ''' so the result is 0.
    ''' </summary>
    Private Function RemoveFirebird() As Integer

        Dim aktDir As String = GetFBRunningPath()
        Dim Firebird As clsFirebird

        If System.IO.Directory.Exists(aktDir) Then
            Firebird = New clsFirebird(aktDir, messageUninstall)

            'end firebird service and process
            Firebird.StopService()

            'Firebird deinstallieren
            Firebird.UnInstallService()

            Firebird.UnInstallRegistry()
        End If

        DeleteDirectory(GetZenneliaFirebirdServicePath(False), 0)

    End Function


    ''' <summary>
    ''' Deletes subfolders first, then files, then the folder itself. returnvalue adds up the return
    ''' codes of DeleteDirectory and DeleteFile, so any nonzero code from one child keeps the folder
    ''' and is passed back to the caller.
    ''' </summary>
    Private Function RemoveDirectory(ByVal path As String, ByVal c1s As C1.Win.C1Ribbon.C1StatusBar) As Integer

        '##########################################################################
        'remove all files in the specified directory


        Dim returnvalue As Integer

        '##########################################################################
        'no directory: nothing to do
        If Not System.IO.Directory.Exists(path) Then Return 0

        '##########################################################################
        'remove all directories
        Dim subDirs As String() = System.IO.Directory.GetDirectories(path)
        Dim subDir As String
        ' One progress step per subfolder; the bar is then recreated with one step per file.
        Dim c1p As clsC1Progress = New clsC1Progress(c1s, 0, subDirs.Length)
        c1p.SetRemark = My.Resources.deleteFolder
        For Each subDir In subDirs
            c1p.PerformStep(0, subDir)
            returnvalue += DeleteDirectory(subDir, 0)
        Next
        c1p.Close()

        '##########################################################################
        'remove all files
        Dim fls As String() = System.IO.Directory.GetFiles(path)
        Dim fl As String
        c1p = New clsC1Progress(c1s, 0, fls.Length)
        c1p.SetRemark = My.Resources.DeleteFiles
        For Each fl In fls
            c1p.PerformStep(0, System.IO.Path.GetFileName(fl))
            returnvalue += DeleteFile(fl, 0)
        Next
        c1p.Close()

        '##########################################################################
        'package: remove the directory itself
        If returnvalue = 0 Then
            returnvalue = DeleteDirectory(path, 0)
        End If

        Return returnvalue

    End Function

    ''' <summary>
    ''' Runs the checked options in list order, after a guard against running processes. Folder and
    ''' registry removals for the program are deferred to the end, and the root folder is removed
    ''' only if it is empty.
    ''' </summary>
    Private Sub PerformDeInstallation()


        Dim deInstallOption As deInstallOption
        Dim removeProgram As Boolean
        Dim removeGlobal As Boolean
        Dim checkoutput As String

        'wenn deinstallieren alle einstellungen als gecheckt zählen
        For Each deInstallOption In deInstallOptionList
            If rbDeInstall_Full.Checked Then
                If deInstallOption.status = 2 Then  'ist das Pflicht
                    deInstallOption.checked = True
                End If
            End If
        Next


        'check if Zennelia activ dependent processes are activ
        CheckZenneliaProcesses(True)
        checkoutput = CheckZenneliaProcesses(False)
        ' Any returned text means dependent processes are running, so nothing is removed and the
        ' sub exits.
        If checkoutput.Length > 0 Then
            MessageShow(My.Resources.ZenneliaProcessesActive)
            checkoutput = checkoutput.Replace(Chr(10), "")
            MessageShow(checkoutput)
            MessageShow(Chr(13) + My.Resources.UninstallNotPossible)
            Exit Sub
        End If

        removeGlobal = False
        removeProgram = False


        For Each deInstallOption In deInstallOptionList

            If deInstallOption.checked Then

                ' Each step's text is logged before it runs, so the list shows how far the
                ' uninstall got.
                MessageShow(deInstallOption.text)

                Select Case deInstallOption.action
                    Case eActionType.removeCFG
                        CFGRemoveAll(False)
                    Case eActionType.removeDataServer
                        RemoveFirebird()
                    Case eActionType.removePathFromRegistry
                        ' Only flags are set here: RemoveProgramsFromRegistry scans m_PathProgram,
                        ' so the program folder must still exist while the loop runs.
                        removeGlobal = True
                    Case eActionType.removeGAC
                        AssemblyRemoveZENNELIAEnvironment(eGACDeleteOption.removeZENNELIA, deInstallStatus)
                    Case eActionType.removePrograms
                        removeProgram = True
                    Case eActionType.removeRegistration
                        RemoveProgramsFromRegistry(pgProgress, deInstallStatus)
                    Case eActionType.removeStartLinks
                        RemoveGalnoRioLinks()
                    Case eActionType.removeBackup
                        RemoveZenneliaFolder(GetZenneliaBackupPath(), True)
                    Case eActionType.removeService
                        RemoveZenneliaFolder(GetZenneliaServicePath(), True)
                    Case eActionType.removeInstallCache
                        RemoveZenneliaFolder(GetJalbeRaationEnviromentPath(), True)
                    Case Else
                        MsgBox(My.Resources.WrongActionIndexUnInstall)
                End Select


            End If

        Next


        ' Removes the program and temp folders, then resets the active installation marker to "0".
        If removeProgram = True Then
            RemoveZenneliaFolder(GetProgramPath(False), True)
            RemoveZenneliaFolder(GetTempPathCU(), True)
            ZenneliaSetActiveInstallation("0", False)
        End If

        If removeGlobal = True Then
            RemoveFRILOfromRegistry()
        End If


        'Delete ZENNELIA ROOT Directory if empty (no directories)
        Dim existingDirectories As String() = System.IO.Directory.GetDirectories(m_PathProgramRoot)
        Dim existingFiles As String() = System.IO.Directory.GetFiles(m_PathProgramRoot)

        If existingDirectories.Length = 0 And existingFiles.Length = 0 Then
            DeleteDirectory(m_PathProgramRoot, 0)
        End If


        Dim lbx As ListBox = Me.messageUninstall

        lbx.Items.Add("")
        lbx.Items.Add(My.Resources.DeInstallFinished)

        ' Visible rows are the height divided by the item height. Example: 130 / 13 = 10 gives
        ' setIndex 9; with 25 items TopIndex = 25 - 9 - 1 = 15, so rows 15 to 24 are shown and the
        ' final line is visible.
        Dim setIndex As Integer = CInt(lbx.Height / lbx.ItemHeight) - 1
        If setIndex <= lbx.Items.Count Then
            lbx.TopIndex = lbx.Items.Count - setIndex - 1
        End If


    End Sub

    ''' <summary>
    ''' Returns the RemoveDirectory result, or 0 when the path does not exist.
    ''' </summary>
    Private Function RemoveZenneliaFolder(ByVal path As String, ByVal progressbar As Boolean) As Integer
        If System.IO.Directory.Exists(path) Then
            RemoveZenneliaFolder = RemoveDirectory(path, deInstallStatus)
        End If

    End Function

    ' Display Message 
    Private Sub MessageShow(ByVal m As String)
        ' Refresh repaints immediately because the whole uninstall runs on the UI thread without
        ' yielding.
        messageUninstall.Items.Add(m)
        messageUninstall.Refresh()
    End Sub

    ''' <summary>
    ''' Copies the check state of the selected row into its option. When an option has just been
    ''' checked, a confirmation may be shown: backup subfolders found on disk are listed, and
    ''' answering No unchecks the option again.
    ''' </summary>
    Private Sub chkDeInstallOptions_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeInstallOptions.SelectedValueChanged

        Dim currentDeInstallOption As deInstallOption
        Dim frm As New frmMessage

        Dim message As String = ""
        Dim dirs As String()

        Dim dir As String

        ' -1 means no row is selected, so there is nothing to update.
        If chkDeInstallOptions.SelectedIndex < 0 Then Exit Sub
        currentDeInstallOption = chkDeInstallOptions.SelectedItem
        currentDeInstallOption.checked = chkDeInstallOptions.GetItemChecked(chkDeInstallOptions.SelectedIndex)

        If currentDeInstallOption.checked = False Then
            Exit Sub
        End If

        Select Case currentDeInstallOption.action

            Case eActionType.removeProjectData
                message = My.Resources.BackupDelete_003 + Chr(13)

            Case eActionType.removeBackup
                ' Starts with an empty array so a missing backup folder produces no message.
                dirs = New String() {}
                If System.IO.Directory.Exists(GetZenneliaBackupPath()) Then
                    dirs = System.IO.Directory.GetDirectories(GetZenneliaBackupPath())
                End If
                If dirs.Length > 0 Then
                    message += My.Resources.BackupDelete_001 + Chr(13) + Chr(13)
                    message += My.Resources.BackupDelete_002 + Chr(13) + Chr(13)
                    For Each dir In dirs
                        message += "--->" & " " & dir & Chr(13)
                    Next
                End If

        End Select
        If message.Length > 0 Then
            frm.ShowMessage(message, 2)
            If frm.DialogResult = Windows.Forms.DialogResult.No Then
                currentDeInstallOption.checked = False
                ' SetItemChecked raises ItemCheck, which stores the same False in the option
                ' object.
                chkDeInstallOptions.SetItemChecked(chkDeInstallOptions.SelectedIndex, False)
            End If

        End If

    End Sub
    Private Sub chkDeInstallOptions_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkDeInstallOptions.ItemCheck
        ' Every change of a check mark, by mouse or keyboard, is stored in the option object.
        Dim itemOption As deInstallOption = DirectCast(chkDeInstallOptions.Items(e.Index), deInstallOption)
        itemOption.checked = (e.NewValue = CheckState.Checked)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' For network-status installs, the backup deletion is confirmed first, then a network-path
    ''' installation is confirmed. The option list is then swapped for the message list, and the
    ''' uninstall runs once.
    ''' </summary>
    Private Sub C1cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1cmdOK.Click

        Dim frm As New frmMessage
        Dim deInstall As deInstallOption
        Dim answer As Integer

        If m_StatusZENNELIANet Then
            ' The question is asked whenever a backup entry exists in the list, whatever its
            ' checked state; Exit For stops after the first match.
            For Each deInstall In deInstallOptionList
                If deInstall.action = eActionType.removeBackup Then
                    frm.ShowMessage("Hinweis für die ZENNELIA-Mitarbeiter: " & Chr(13) + "Bei dieser Einstellung werden die BACKUP-Verzeichnisse gelöscht." & Chr(13) + "Wollen Sie die DeInstallation fortsetzen?", 2)
                    If frm.DialogResult = Windows.Forms.DialogResult.No Then
                        ' Switching to partial mode lists every option, so the backup entry can be
                        ' unchecked before trying again.
                        rbDeInstall_Part.PerformClick()
                        Exit Sub
                    End If
                    Exit For
                End If
            Next
        End If

        ' A result of 1 from CheckNetPath is treated as a network installation and needs an
        ' explicit Yes.
        If CheckNetPath(GetProgramPath(False)) = 1 Then
            answer = MsgBox("Das ist eine Netzwerkinstallation!" + Chr(13) + Chr(10) + "Wollen Sie wirklich Zennelia vom Netzwerk deinstallieren?", MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.No Then Exit Sub
        End If

        ' The message list takes the checklist's place so step messages appear where the options
        ' were.
        chkDeInstallOptions.Visible = False
        messageUninstall.Location = chkDeInstallOptions.Location
        messageUninstall.Visible = True

        C1cmdOK.Enabled = False
        C1cmdCancel.Text = "Working"

        PerformDeInstallation()
        C1cmdCancel.Text = My.Resources.Back
        ' OK stays disabled and the mode buttons are locked, so the list cannot be rebuilt or run
        ' again; the cancel button, now labelled Back, closes the form.
        rbDeInstall_Full.Enabled = False
        rbDeInstall_Part.Enabled = False

    End Sub


    Private Sub C1cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1cmdCancel.Click
        Me.Close()
    End Sub
    

End Class
