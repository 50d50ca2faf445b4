' Holds the Firebird, database-selection, backup, drag-and-drop and registry-grid handlers of the
' frmDialogFull dialog. Firebird buttons call _firebirdInstall in a fixed order and then set
' button labels and enabled states. The database variant is switched by copying one of several DLL
' files over FLDB900.DLL in m_PathProgram, and m_dbStatus and m_programStart are updated only
' after a successful copy. Backups move the whole program folder aside, and backup folders are
' tracked as lines in a list file. Drag-and-drop and the registry grids share form state through
' mDragObject, _selectedRegistryGrid and _MouseModifierActive.
Imports System.IO
Imports FL.Tools


Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

#Region "Firebird Server"
    ''' <summary>
    ''' Re-reads the server state through ServerInfo and maps ServerRunning onto the install/remove
    ''' and start/stop buttons. The unknown case has no body, so the buttons keep whatever they
    ''' showed before. The install path box is refreshed in every case.
    ''' </summary>
    Private Sub ShowFBServerInfo()
        ' Each Firebird handler clears this list before acting, so entries from an earlier action
        ' do not mix with the new one.
        messageFirebirdInstall.Items.Clear()
        _firebirdInstall.ServerInfo()
        Select Case _firebirdInstall.ServerRunning
            Case clsFirebird.EnumServerStatus.notinstalled
                rbFBServerInstall.Checked = False
                rbFBServerInstall.Text = My.Resources.ServerInstall
                rbFBServerRemove.Text = "n.a."
                ' With no server installed, the start button is still the checked one, while all
                ' service labels read "n.a.".
                rbFBServiceStart.Checked = True
                rbFBServiceStart.Text = "n.a."
                rbFBServiceStop.Text = "n.a."
            Case clsFirebird.EnumServerStatus.Running
                rbFBServerInstall.Checked = True
                rbFBServerInstall.Text = My.Resources.ServerInstall
                rbFBServerRemove.Text = My.Resources.ServerRemove
                rbFBServiceStart.Checked = True
                rbFBServiceStart.Text = My.Resources.ServerStarted
                rbFBServiceStop.Text = My.Resources.ServerStop
            Case clsFirebird.EnumServerStatus.Stopped
                rbFBServerInstall.Checked = True
                rbFBServerInstall.Text = My.Resources.ServerInstall
                rbFBServerRemove.Text = My.Resources.ServerRemove
                rbFBServiceStop.Checked = True
                rbFBServiceStart.Text = My.Resources.ServerStart
                rbFBServiceStop.Text = My.Resources.ServceStopped
            Case clsFirebird.EnumServerStatus.unknown
        End Select
        txFBInstallPath.Text = _firebirdInstall.firebirdPath
    End Sub
    ''' <summary>
    ''' Sets the labels directly after StartService instead of calling ShowFBServerInfo to re-read
    ''' the status.
    ''' </summary>
    Private Sub rbFBServiceStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbFBServiceStart.Click
        messageFirebirdInstall.Items.Clear()
        _firebirdInstall.StartService()
        rbFBServiceStart.Text = My.Resources.ServerStarted
        rbFBServiceStop.Text = My.Resources.ServerStop
    End Sub

    Private Sub rbFBServiceStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbFBServiceStop.Click
        messageFirebirdInstall.Items.Clear()
        _firebirdInstall.StopService()
        rbFBServiceStart.Text = My.Resources.ServerStart
        rbFBServiceStop.Text = My.Resources.ServceStopped
    End Sub

    ''' <summary>
    ''' The order matters: registry entries first, then the service, then the start, because the
    ''' service must exist before StartService can act on it. Afterwards the remove and service
    ''' controls are enabled.
    ''' </summary>
    Private Sub rbFBServerInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbFBServerInstall.Click
        messageFirebirdInstall.Items.Clear()
        _firebirdInstall.InstallRegistry()
        _firebirdInstall.InstallService()
        _firebirdInstall.StartService()
        rbFBServerInstall.Text = My.Resources.dbCheck_Database_Firebird_Be_Installed
        rbFBServerRemove.Text = My.Resources.ServerRemove
        rbFBServerRemove.Enabled = True
        rbFBServiceStart.Enabled = True
        rbFBServiceStop.Enabled = True
        grpFBService.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs the install steps in reverse: the service is stopped before it is uninstalled, and the
    ''' registry is removed last. ServerInfo then refreshes the state before the controls are
    ''' disabled.
    ''' </summary>
    Private Sub rbFBServerRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbFBServerRemove.Click
        messageFirebirdInstall.Items.Clear()
        _firebirdInstall.StopService()
        _firebirdInstall.UnInstallService()
        _firebirdInstall.UnInstallRegistry()
        _firebirdInstall.ServerInfo()
        rbFBServerInstall.Text = My.Resources.ServerInstall
        rbFBServerRemove.Text = My.Resources.ServerRemoved
        rbFBServerRemove.Enabled = False
        rbFBServiceStart.Enabled = False
        rbFBServiceStop.Enabled = False
        grpFBService.Enabled = False
    End Sub

    Private Sub cmdFBStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFBStatus.Click
        messageFirebirdInstall.Items.Clear()
        _firebirdInstall.ServerInfo()
    End Sub

    ''' <summary>
    ''' Makes the Firebird variant active by copying FLDB9X.DLL over FLDB900.DLL. Unlike SetStandard
    ''' and SetManager, it calls SetStatus only when checkStatus is True.
    ''' </summary>
    Public Sub SetFirebird(ByVal checkStatus As Boolean)
        ' While m_statusLoad is set, the selection handlers return without copying anything or
        ' changing state.
        If m_statusLoad Then Exit Sub

        ' While a Zennelia process is active no file is copied; DBSetSelection is called instead.
        If ZENNELIAProcessActive() Then
            DBSetSelection()
            Exit Sub
        End If

        Dim sourceFile As String = Addpath(m_PathProgram, "FLDB9X.DLL")
        Dim targetFile As String = Addpath(m_PathProgram, "FLDB900.DLL")

        Try
            ' Overwrite is True, so whichever file was last copied to FLDB900.DLL determines the
            ' active variant. If the copy throws, m_dbStatus and m_programStart stay unchanged.
            File.Copy(sourceFile, targetFile, True)
            m_dbStatus = mC_dbfirebird
            m_programStart = "fcc.exe"
        Catch ex As Exception
            ZenneliaProcessMessage(ex.Message)
        End Try
        ' Reset even when the copy failed.
        m_LastPingAction = False

        If checkStatus Then SetStatus()
    End Sub

    Private Sub cmdServerPDFInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdServerPDFInfo.Click
        Call ShowWindowsDataWithApplication(Addpath(m_PathBaseLM, "ZENNELIAFirebird.PDF"))
    End Sub

#End Region


    Private Sub rbTabsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbTabsAll.Click
        ' "ALL", "PRO" and "STA" are the codes SetTabPages receives for the three tab sets.
        SetTabPages("ALL")
    End Sub


    Private Sub rbTabsExpert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetTabPages("PRO")
    End Sub

    Private Sub rbTabsStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbTabsStandard.Click
        SetTabPages("STA")
    End Sub

    ''' <summary>
    ''' Only appends, with no Clear, so calling it twice would show every line twice.
    ''' </summary>
    Private Sub SetInfoText()
        userInfo_Standard.Items.Add(My.Resources.Info_T1_001)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_002)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_003)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_004)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_005)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_006)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_007)
        userInfo_Standard.Items.Add(My.Resources.Info_T1_008)

        userInfo_CurrentServer.Items.Add(My.Resources.Info_T2_001)
        userInfo_CurrentServer.Items.Add(My.Resources.Info_T2_002)
        userInfo_CurrentServer.Items.Add(My.Resources.Info_T2_003)
        userInfo_CurrentServer.Items.Add(My.Resources.Info_T2_004)

        userInfo_Maintenance.Items.Add(My.Resources.UserInfoMaintenance_001)
    End Sub

    ''' <summary>
    ''' When Firebird is not available it returns before Clear, so the list keeps its old content.
    ''' When m_CurrentServer is Nothing, the list is left empty.
    ''' </summary>
    Private Sub SetServerUserInfo()
        If m_Firebird_Status = mC_Firebird_Not_Available Then Exit Sub
        ListServerService.Items.Clear()

        If m_CurrentServer Is Nothing Then Exit Sub

        Dim line As String
        ' A localComputer value of 1 lists the data file, and any other value lists the remote
        ' name, user and alias. Each resource text has its "%s" placeholder replaced with that
        ' value.
        If m_CurrentServer.localComputer = 1 Then
            line = My.Resources.serverStatus_001
            ListServerService.Items.Add(line)
            line = My.Resources.ServerStatus_002
            line = line.Replace("%s", m_CurrentServer.dbDataFile)
            ListServerService.Items.Add(line)
        Else
            'Firebird - REMOTE
            line = My.Resources.ServerStatus_003
            line = line.Replace("%s", m_CurrentServer.name)
            ListServerService.Items.Add(line)
            line = My.Resources.ServerStatus_004
            line = line.Replace("%s", m_CurrentServer.user)
            ListServerService.Items.Add(line)
            line = My.Resources.ServerStatus_005
            line = line.Replace("%s", m_CurrentServer.aliasName)
            ListServerService.Items.Add(line)

        End If

        ' An empty line separates the server details from the closing status text.
        line = ""
        ListServerService.Items.Add(line)
        line = My.Resources.ServerStatus_006
        ListServerService.Items.Add(line)
    End Sub

    ''' <summary>
    ''' Returns False only when the path or the Label.History file is missing. An empty file or a
    ''' last line without ";" still returns True but adds nothing.
    ''' </summary>
    Private Function SetCurrentInstallationInfo() As Boolean
        If m_PathProgram Is Nothing Then Return False
        Dim infoFile As String = Path.Combine(m_PathProgram, "Label.History")
        If File.Exists(infoFile) = False Then Return False
        Dim Label() As String = File.ReadAllLines(infoFile)
        If Label.Length = 0 Then Return True
        Dim InfoText As String = Label(Label.Length - 1)
        InfoText = InfoText.Replace(vbLf, "")
        InfoText = InfoText.Replace(vbCr, "")
        ' Only the last line of the file is used, and only its second ";" field. For example, "A;
        ' B ;C" yields "B", which is appended to the installiert_am text.
        Dim parts() As String = InfoText.Split(New Char() {";"c})

        If parts.Length > 1 Then
            InfoText = My.Resources.installiert_am
            InfoText &= Trim(parts(1))
            userInfo_ActiveInstallation.Items.Add(InfoText)
        End If
        Return True
    End Function


    Private Sub cmdDbInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Funktion DBINFO nicht implementiert.")
    End Sub

    Private Sub cmdFBInstallPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFBInstallPath.Click
        MsgBox("Funktion FBINSTALLPATH nicht implementiert.")
    End Sub

    Private Sub CheckedListSettingsSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Moves the whole program folder into Zennelia.Backup\&lt;name&gt; under m_PathProgramRoot. It
    ''' then recreates an empty program folder and copies the basic files back from the backup. The
    ''' backup name is prefilled with the current active installation name.
    ''' </summary>
    Private Function SaveCurrentToBackup() As Boolean
        ' Returns False without any message while a Zennelia process is active, since False is the
        ' Boolean default for Exit Function.
        If ZENNELIAProcessActive() Then Exit Function

        ' A program folder with fewer than 10 files is treated as empty, the same threshold
        ' UnInstall uses.
        If ActiveInstallationFileCount() < 10 Then
            MsgBox(My.Resources.BackupFailedProgramFolderEmpty)
            Return False
        End If

        Dim frm As New frmTextString
        Dim frmmsg As New frmMessage()
        frm.GetText = ZenneliaGetActiveInstallation()
        frm.FormHeader = My.Resources.BackupNameAskFor
        Dim BackupName As String
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            BackupName = frm.GetText
        Else
            Return False
        End If
        Dim backupRoot As String
        Dim backupPath As String
        backupRoot = Path.Combine(m_PathProgramRoot, "Zennelia.Backup")
        backupPath = Path.Combine(backupRoot, BackupName)

        If Directory.Exists(backupPath) Then
            Dim msg As String = My.Resources.BackupExists
            ' A result of 7 aborts without deleting anything; any other result deletes the
            ' existing backup folder.
            Dim erg As Long = CInt(frmmsg.ShowMessage(msg.Replace("%s", backupPath), 1))
            If erg = 7 Then Return False

            Try
                Directory.Delete(backupPath, True)
            Catch ex As Exception
                ' A failed delete is only reported and the method continues. Directory.Move then
                ' throws because the target still exists, and the catch below returns False.
                MsgBox(ex.Message)
            End Try

        End If

        Try
            ' After the move, the program folder no longer exists. CreateDirectory must therefore
            ' come before CopyInstallationBasis, which copies from backupPath into m_PathProgram.
            Directory.Move(m_PathProgram, backupPath)
            Directory.CreateDirectory(m_PathProgram)
            CopyInstallationBasis(backupPath)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try


        ' "0" is the value userInfo_ActiveInstallation_Click treats as "new installation", so the
        ' next name the user enters is also recorded as installed.
        Call ZenneliaSetActiveInstallation("0", False)
        Call ZenneliaSetInstalledInstallation("0")
        frmmsg.ShowMessage(My.Resources.BackupCreateSuccess, 1)
        BackupSelectionInit()

        Return True
    End Function

    ''' <summary>
    ''' Copies FLDISK.DLL and FLDISK.BIN from bPath into m_PathProgram. The two ActiveInstallation
    ''' files are copied only when ActiveInstallationSetByUser.txt exists in m_PathProgram.
    ''' </summary>
    Private Function CopyInstallationBasis(ByVal bPath As String) As Integer
        Dim SourceFile As String
        Dim TargetFile As String

        SourceFile = Path.Combine(bPath, "FLDISK.DLL")
        TargetFile = Path.Combine(m_PathProgram, "FLDISK.DLL")
        CopyFile(SourceFile, TargetFile, True)

        SourceFile = Path.Combine(bPath, "FLDISK.BIN")
        TargetFile = Path.Combine(m_PathProgram, "FLDISK.BIN")
        CopyFile(SourceFile, TargetFile, True)

        If File.Exists(Path.Combine(m_PathProgram, "ActiveInstallationSetByUser.txt")) Then
            SourceFile = Path.Combine(bPath, "ActiveInstallation.txt")
            TargetFile = Path.Combine(m_PathProgram, "ActiveInstallation.txt")
            CopyFile(SourceFile, TargetFile, True)

            SourceFile = Path.Combine(bPath, "ActiveInstallationSetByUser.txt")
            TargetFile = Path.Combine(m_PathProgram, "ActiveInstallationSetByUser.txt")
            CopyFile(SourceFile, TargetFile, True)
        End If
    End Function


    Private Sub SetNothing()
        rb900.Enabled = False
        rb901.Enabled = False
        rbDBx.Enabled = False
        cmdFCC.Enabled = False
    End Sub
    ''' <summary>
    ''' Makes the standard variant active by copying FLDB900.900 over FLDB900.DLL. A missing source
    ''' file is caught before the copy with its own message. SetStatus runs even when the copy
    ''' threw.
    ''' </summary>
    Private Sub SetStandard()
        If m_statusLoad Then Exit Sub

        If ZENNELIAProcessActive() Then
            DBSetSelection()
            Exit Sub
        End If

        Dim sourceFile As String = Addpath(m_PathProgram, "FLDB900.900")
        If File.Exists(sourceFile) = False Then
            MsgBox(My.Resources.dbSelect_DB900_Failed)
            Exit Sub
        End If

        Dim targetFile As String = Addpath(m_PathProgram, "FLDB900.DLL")

        Try
            File.Copy(sourceFile, targetFile, True)
            m_dbStatus = mC_dbStandard
            m_programStart = "flexplorer.exe"
        Catch ex As Exception
            ZenneliaProcessMessage(ex.Message)
        End Try
        SetStatus()

    End Sub
    ''' <summary>
    ''' Same pattern as SetStandard but with FLDB901.DLL. There is no existence check, so a missing
    ''' file surfaces as an exception and goes through ZenneliaProcessMessage.
    ''' </summary>
    Private Sub SetManager()
        If m_statusLoad Then Exit Sub

        If ZENNELIAProcessActive() Then
            DBSetSelection()
            Exit Sub
        End If

        Dim sourceFile As String = Addpath(m_PathProgram, "FLDB901.DLL")
        Dim targetFile As String = Addpath(m_PathProgram, "FLDB900.DLL")

        Try
            File.Copy(sourceFile, targetFile, True)
            m_dbStatus = mC_dbManager
            m_programStart = "alvano.exe"
        Catch ex As Exception
            ZenneliaProcessMessage(ex.Message)
        End Try
        SetStatus()
    End Sub

    ''' <summary>
    ''' Builds one message box from the exception text followed by the six dbSelect resource lines,
    ''' with blank lines between the first groups.
    ''' </summary>
    Private Sub ZenneliaProcessMessage(ByVal message As String)

        Dim s As String = message
        s &= vbCrLf & vbCrLf
        s &= My.Resources.dbSelect_001
        s &= vbCrLf & vbCrLf
        s &= My.Resources.dbSelect_002 & vbCrLf & vbCrLf
        s &= My.Resources.dbSelect_003 & vbCrLf & vbCrLf
        s &= My.Resources.dbSelect_004 & vbCrLf
        s &= My.Resources.dbSelect_005 & vbCrLf
        s &= My.Resources.dbSelect_006
        MsgBox(s)
    End Sub

    ''' <summary>
    ''' Lets the user rename the active installation. If it was "0" before, the new name is also
    ''' stored as the installed installation. After OK, ActiveInstallationSetByUser.txt is written,
    ''' which is the file CopyInstallationBasis checks for.
    ''' </summary>
    Private Sub userInfo_ActiveInstallation_Click(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) _
                                              Handles userInfo_ActiveInstallation.Click
        Dim ActiveInstallation As String = ZenneliaGetActiveInstallation()
        Dim frm As frmTextString
        Dim newInstallation As Boolean = False
        If ActiveInstallation = "0" Then newInstallation = True
        frm = New frmTextString()
        frm.FormHeader = My.Resources.InstallationNameAskForInput
        frm.GetText = ActiveInstallation
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ActiveInstallation = frm.GetText
            Call ZenneliaSetActiveInstallation(ActiveInstallation, True)
            If newInstallation Then
                Call ZenneliaSetInstalledInstallation(ActiveInstallation)
            End If
            SetPanelActiveInstallation()

            Dim manual As String = Path.Combine(m_PathProgram, "ActiveInstallationSetByUser.txt")
            File.WriteAllText(manual, My.Resources.InstallationNameSetFromUser)
        End If

    End Sub

    ''' <summary>
    ''' The timer is disabled first so it fires only once. m_ExitWithOutSave is set before Close, so
    ''' it is already True while the form closes.
    ''' </summary>
    Private Sub TimerExit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TimerExit.Tick
        TimerExit.Enabled = False
        m_ExitWithOutSave = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' After the uninstall dialog, it decides whether the form must close without saving. Any of
    ''' three conditions sets the flag, and none of them clears it: a missing service folder, an
    ''' empty program path, or fewer than 10 files.
    ''' </summary>
    Private Sub UnInstall()

        m_frmDeInstall.ShowDialog()

        If Directory.Exists(GetZenneliaServicePath()) = False Then
            m_ExitWithOutSave = True
        End If

        ' The paths are recomputed after the dialog, so the checks below see the state the
        ' uninstall left behind.
        Call SetAllPathValues()

        If m_PathProgram = "" Then
            m_ExitWithOutSave = True
        Else
            Dim files() As String = Directory.GetFiles(m_PathProgram)
            If files.Length < 10 Then
                m_ExitWithOutSave = True
            End If
        End If

        If m_ExitWithOutSave Then Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the state of the "remove all" box to every item of chkListCFG. An empty list does
    ''' nothing.
    ''' </summary>
    Private Sub chkCFGRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkCFGRemoveAll.Click
        Dim s As CheckState
        If chkCFGRemoveAll.Checked Then
            s = CheckState.Checked
        Else
            s = CheckState.Unchecked
        End If

        With chkListCFG
            Dim i As Integer
            For i = 0 To .Items.Count - 1
                .SetItemCheckState(i, s)
            Next
        End With
    End Sub

    Private Sub txProjectMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmMessage()
        frm.ShowMessage("Hier kommt das PDF-Dokument mit der Beschreibung für die Konvertierung" & vbCr & _
                        "... wenn es installiert ist", 1)
    End Sub

    Private Sub cmdGalnoRio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdGalnoRio.Click
        Dim sourceFile As String
        ' Starts GalnoRio.exe from the folder GetProgramPath(False) returns.
        sourceFile = Path.Combine(GetProgramPath(False), "GalnoRio.exe")
        Dim oProcess As New Process
        oProcess.StartInfo.FileName = sourceFile
        oProcess.Start()
    End Sub
    ''' <summary>
    ''' Acts on the mDragObject recorded in OnDragEnter and clears it afterwards, so the next drag
    ''' starts empty. A drop with no recorded object only resets the cursor.
    ''' </summary>
    Private Sub OnDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles Me.DragDrop
        Me.Cursor = Cursors.Default
        If mDragObject Is Nothing Then Exit Sub

        ' Drops marked as a Zennelia file replace a program file; anything else goes to the
        ' licence manager.
        If mDragObject.Contains("ZenneliaFile:") Then
            CopyZenneliaFile(mDragObject)
        Else
            Dim frm As New frmLicenceManager
            frm.SetLicenceFilename = mDragObject
            frm.ShowDialog()
            frm.Dispose()
        End If

        mDragObject = Nothing

    End Sub

    Private Sub OnDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles Me.DragEnter

        ' mDragObject is handed to SetDragObjectLicence together with the event. The copy effect
        ' and hand cursor are set only when that call returns True.
        If SetDragObjectLicence(sender, e, mDragObject, True) Then
            e.Effect = DragDropEffects.Copy
            Me.Cursor = Cursors.Hand
        End If
    End Sub

    Private Sub OnDragLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.DragLeave
        ' Clears the recorded object so a later drop without a new DragEnter is ignored.
        mDragObject = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As New frmLicenceInstall
        frm.ShowDialog()

    End Sub

    Private Sub CopyZenneliaFile(ByVal filename As String)
        ' The "ZenneliaFile:" prefix is stripped to get the path of the dropped file; despite its
        ' name targetFile is the copy source.
        Dim targetFile As String = filename.Replace("ZenneliaFile:", "")
        ' Searches the program folder and all subfolders for a file with the dropped file's name.
        ' With no match it returns silently. With several matches, only the first one in files(0)
        ' is used.
        Dim files() As String = Directory.GetFiles(m_PathProgram, Path.GetFileName(targetFile), SearchOption.AllDirectories)

        If files.Length = 0 Then Exit Sub

        Dim eRegister As Boolean = False

        ' %s3 appears only when registration is needed; Replace on a missing placeholder leaves
        ' the text unchanged.
        Dim msgTemplate As String = "Datei <%s1> wird in das Verzeichnis <%s2> kopiert." & vbCrLf
        ' The extension test uses ToUpper, so ".dll" and ".Dll" also qualify. Only OCX and DLL
        ' files are checked with checkForRegister.
        If Path.GetExtension(files(0)).ToUpper = ".OCX" OrElse Path.GetExtension(files(0)).ToUpper = ".DLL" Then
            If Swap.checkForRegister(files(0)) = eCheckRegister.Register Then
                eRegister = True
                msgTemplate &= vbCrLf & "Datei <%s3> wird neu registriert."
            End If
        End If
        msgTemplate &= vbCrLf & vbCrLf & "Wollen Sie diese Aktion ausführen?"
        msgTemplate = msgTemplate.Replace("%s1", Path.GetFileName(targetFile)).Replace("%s2", Path.GetDirectoryName(files(0))).Replace("%s3", files(0))

        Dim sInfo As Long = MsgBox(msgTemplate, vbYesNo)

        If sInfo = vbNo Then Exit Sub

        ' The dropped file is first copied into DragDrop under the program folder, overwriting an
        ' earlier copy with the same name. Because the search above is recursive, files kept here
        ' are also candidates in later searches.
        Dim BackupPath As String = Path.Combine(m_PathProgram, "DragDrop")
        If Directory.Exists(BackupPath) = False Then
            Directory.CreateDirectory(BackupPath)
        End If
        Try
            File.Copy(targetFile, Path.Combine(BackupPath, Path.GetFileName(targetFile)), True)

            File.Copy(targetFile, files(0), True)
            ' Registration runs only after the copy succeeded, and a throw in either step skips
            ' it.
            If eRegister Then
                Swap.SetRegistration(files(0), True, Nothing)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Adds one chosen folder to the backup list. A clsBackupObject with an empty description is
    ''' ignored without a message.
    ''' </summary>
    Private Sub cmdBackupFolderSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles cmdBackupSearchFolder.Click
        Dim BackupPath As String
        FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        FolderSet.SelectedPath = GetProgramPath(False)
        If FolderSet.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        BackupPath = FolderSet.SelectedPath
        Dim backupItem As New clsBackupObject(BackupPath, "FLDISK.BIN")
        If String.IsNullOrEmpty(backupItem.description) Then Return
        BackupInstallationAdd(backupItem, True)
        BackupSelectionInit()
    End Sub

    ''' <summary>
    ''' The list is JalbeRaBackup.txt in the user path, with one folder path per line. A path
    ''' already present, compared case-insensitively, is not added again. For example, "C:\B\X"
    ''' matches an existing line "c:\b\x".
    ''' </summary>
    Private Sub BackupInstallationAdd(ByVal backupItem As clsBackupObject, Optional ByVal message As Boolean = True)
        Dim filename As String = Path.Combine(GetUserPath(True), "JalbeRaBackup.txt")
        Dim liste() As String = Nothing
        Dim hasBackup As Boolean = False
        If File.Exists(filename) Then
            liste = File.ReadAllLines(filename)
            If liste.Length > 0 Then
                hasBackup = True
            End If
        End If

        If hasBackup Then
            For Each line As String In liste
                If line.ToLower = backupItem.folderPath.ToLower Then
                    If message Then MsgBox("Backup <" & backupItem.description & "> ist bereits in der Liste vorhanden.")
                    Return
                End If
            Next
        End If
        ' The append flag is hasBackup: lines are appended to a non-empty list, while a missing or
        ' empty file is written fresh.
        Dim Writer As New StreamWriter(filename, hasBackup)
        Writer.WriteLine(backupItem.folderPath)
        Writer.Close()
        ' The first added entry shows the backup controls through BackupSetStatus when they are
        ' hidden.
        If comboBackup.Visible = False Then
            BackupSetStatus(True)
        End If
    End Sub

    Private Sub cmdBackupSearchMulti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles cmdBackupSearchMulti.Click
        Dim BackupPath As String
        FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        FolderSet.SelectedPath = GetProgramPath(False)
        If FolderSet.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        BackupPath = FolderSet.SelectedPath
        Dim dirs() As String = Directory.GetDirectories(BackupPath)
        If dirs.Length = 0 Then
            MsgBox("Keine Verzeichnisse im gewählten Pfad gefunden")
            Return
        End If

        ' Each direct subfolder is tried as a backup and marked as a reference. Folders without a
        ' description are skipped, and duplicates are skipped silently because message is False.
        For Each dir As String In dirs
            Dim backupItem As New clsBackupObject(dir, "FLDISK.BIN")
            backupItem.reference = True
            If String.IsNullOrEmpty(backupItem.description) Then Continue For
            BackupInstallationAdd(backupItem, False)
        Next
        BackupSelectionInit()
    End Sub

    Private Sub cmdBackupShowList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdBackupShowList.Click
        Dim listfile As String = Path.Combine(GetUserPath(True), "JalbeRaBackup.txt")
        If File.Exists(listfile) Then
            ShowDataWithNotepad(listfile)
        Else
            MsgBox("Keine Liste für Backup-Installationen gefunden.")
        End If

    End Sub

    Private Sub cmdBackupVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdBackupVisible.Click
        grpBackupInit.Visible = False
        grpBackup.Visible = True
    End Sub

    Private Sub cmdDialogRegSettingsCU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdDialogRegSettingsCU.Click
        Dim frm As frmSettings = New frmSettings()
        frm.ShowDialog()

    End Sub

    Private Sub ppRegEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ppRegEdit.Click
        EditRegistryValue(_selectedRegistryGrid)
    End Sub


    ''' <summary>
    ''' Reads columns 0, 1 and 2 of the current row as key type, name and value for the edit form.
    ''' On OK, paths and the registry view are reloaded. fx must not be Nothing and must have a
    ''' current row.
    ''' </summary>
    Private Sub EditRegistryValue(ByVal fx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim selectedRow As C1.Win.C1FlexGrid.Row = fx.Rows(fx.Row)

        Dim frm As New frmRegSetting

        frm.keyType = selectedRow(0).ToString()
        frm.KeyName = selectedRow(1).ToString()
        frm.KeyValue = selectedRow(2).ToString()

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SetAllPathValues()
            ShowRegistryZennelia()
        End If


    End Sub

    ''' <summary>
    ''' A right click hides both menu items and then shows Edit only for column 0. Open is shown
    ''' only while Ctrl is held. This handler sets _selectedRegistryGrid, which ppRegEdit,
    ''' ppRegistryOpen and ppExplorer use.
    ''' </summary>
    Private Sub fxRegistryLM_MouseDown(ByVal sender As System.Object, _
                                       ByVal e As System.Windows.Forms.MouseEventArgs) _
                                      Handles fxRegistryLM.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ppRegEdit.Visible = False
            ppRegistryOpen.Visible = False
            If fxRegistryLM.MouseCol = 0 Then
                ppRegEdit.Visible = True
                If _MouseModifierActive Then
                    ppRegistryOpen.Visible = True
                End If
            End If
            _selectedRegistryGrid = fxRegistryLM
        End If
    End Sub

    Private Sub ppRegistryOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ppRegistryOpen.Click
        Call fxRegistryOpen(_selectedRegistryGrid)
    End Sub

    Private Sub ppExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ppExplorer.Click
        Call fxregistryStartExplorer(_selectedRegistryGrid)
    End Sub

    Private Sub fxRegistryCU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles fxRegistryCU.Click
        ' A plain click resets the Ctrl flag so a stale flag cannot enable Open.
        _MouseModifierActive = False
    End Sub

    Private Sub fxRegistryLM_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles fxRegistryLM.DoubleClick
        ' Column 0 opens the entry only with Ctrl held, column 1 does nothing in this grid, and
        ' column 2 starts Explorer.
        Select Case fxRegistryLM.ColSel
            Case 0
                If _MouseModifierActive Then
                    fxRegistryOpen(fxRegistryLM)
                End If
            Case 1
            Case 2
                Call fxregistryStartExplorer(fxRegistryLM)
        End Select
    End Sub

    Private Sub fxRegistryCU_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles fxRegistryCU.DoubleClick
        Select Case fxRegistryCU.ColSel
            Case 0
                If _MouseModifierActive Then
                    fxRegistryOpen(fxRegistryCU)
                End If
            Case 1
                ' Unlike fxRegistryLM, this grid also allows editing column 1 by double-click.
                EditRegistryValue(fxRegistryCU)
            Case 2
                Call fxregistryStartExplorer(fxRegistryCU)
        End Select
    End Sub

    Private Sub fxRegistryCU_KeyDown(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles fxRegistryCU.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift does not set the flag.
        If e.Modifiers = Windows.Forms.Keys.Control Then
            _MouseModifierActive = True
        End If
    End Sub

    Private Sub fxRegistryCU_KeyUp(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles fxRegistryCU.KeyUp
        ' Any key release clears the flag, not only the release of Ctrl.
        _MouseModifierActive = False
    End Sub

    Private Sub fxRegistryLM_KeyDown(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles fxRegistryLM.KeyDown
        If e.Modifiers = Windows.Forms.Keys.Control Then
            _MouseModifierActive = True
        End If
    End Sub

    Private Sub fxRegistryLM_KeyUp(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles fxRegistryLM.KeyUp
        _MouseModifierActive = False
    End Sub

End Class
