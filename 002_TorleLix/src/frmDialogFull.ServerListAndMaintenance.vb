' Manages the dialog's server list, maintenance tab, configuration file list and backup selection.
' Server entries live both in serverList and, by their public name, in cbServer; AddServerObject,
' DeleteServerInfo and GetServerInfoFromList keep the two in step. m_CurrentServer is the server
' every edit, ping and registry write acts on, and it changes whenever cbServer's selection
' changes. On the maintenance tab, SetMaintenanceFunctions fills a list of numbered entries.
' UserAction runs the action whose number matches the selected entry and shows at most one of the
' configuration, project and diagnostic panels. The backup methods build comboBackup from three
' sources: the local installation, a sibling backup folder and a user text file.
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports FL.Tools
Imports System.IO
Imports FL.Tools.CheckX
Imports C1.Win.C1Command


Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    Private Sub cmdServerEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServerEdit.Click
        ' The dialog works on m_CurrentServer. Only an OK result takes the dialog's value back,
        ' writes it to the registry and pings the server again.
        m_frmAddServer.sInfo = m_CurrentServer
        Dim dlgRes As DialogResult = m_frmAddServer.ShowDialog()
        If dlgRes = DialogResult.OK Then
            m_CurrentServer = m_frmAddServer.sInfo
            m_CurrentServer.SetRegistry()
            PingAction()
        End If
    End Sub

    Private Sub cmdServerRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServerRemove.Click
        ' Holds the MsgBox result, which is compared with vbNo below.
        Dim AnswerButton As Long

        ' The last entry can never be removed, so the combo always keeps at least one server.
        If cbServer.Items.Count = 1 Then
            MsgBox(My.Resources.Error_Letzter_Servereintrag)
            Exit Sub
        End If
        Dim sMessage As String
        sMessage = My.Resources.Frage_Servereintrag_Delete
        ' The question's "%s" placeholder is replaced with the selected public name.
        sMessage = sMessage.Replace("%s", cbServer.SelectedItem.ToString)
        AnswerButton = MsgBox(sMessage, MsgBoxStyle.YesNo)
        If AnswerButton = vbNo Then
            Exit Sub
        End If
        ' The entry is removed from serverList before its combo item is removed, while
        ' SelectedItem still names it.
        DeleteServerInfo(cbServer.SelectedItem.ToString)
        cbServer.Items.RemoveAt(cbServer.SelectedIndex)
        ' Selecting index 0 raises SelectedValueChanged, which makes the first remaining server
        ' the current one.
        If cbServer.Items.Count > 0 Then cbServer.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Fills in a missing public name, which the combo shows and which serverList is searched by. A
    ''' name that is already set is kept. "localhost" gets the localized label, and any other host
    ''' uses its own name.
    ''' </summary>
    Private Sub CheckPublicName(ByVal svdata As ServerInfo)
        If svdata.publicName.Length > 0 Then Exit Sub
        If svdata.name = "localhost" Then
            svdata.publicName = My.Resources.Lokaler_Computer
        Else
            svdata.publicName = svdata.name
        End If
    End Sub
    Private Sub AddServerObject(ByVal svdata As ServerInfo)
        ' A server with an empty or missing name or data file is ignored entirely, and
        ' m_CurrentServer stays as it is.
        If svdata.name = Nothing Then Exit Sub
        If svdata.name.Length = 0 Then Exit Sub
        If svdata.dbDataFile = Nothing Then Exit Sub
        If svdata.dbDataFile.Length = 0 Then Exit Sub

        CheckPublicName(svdata) ' PublicName muss gesetzt sein'

        ' Holds the combo index of the first matching entry, or -1 when there is none.
        Dim bFound As Integer = -1
        For i As Integer = 0 To cbServer.Items.Count - 1
            ' Duplicates are found by public name regardless of case. For example, "Server1" and
            ' "SERVER1" count as the same entry, so the second one is never added.
            If LCase(svdata.publicName) = LCase(cbServer.Items(i).ToString) Then
                bFound = i
                Exit For
            End If
        Next
        If bFound = -1 Then
            serverList.Add(svdata)
            cbServer.Items.Add(svdata.publicName)
        End If
        cbServer.SelectedItem = svdata.publicName

        Try
            ' The folder for the data file is created only when useAlias is 0. For
            ' "C:\Data\Main.fdb", the folder "C:\Data" is created.
            If svdata.useAlias = 0 Then
                Dim sDirectory As String = Path.GetDirectoryName(svdata.dbDataFile)
                If sDirectory.Length > 0 Then Directory.CreateDirectory(sDirectory)
            End If
        Catch ex As Exception
            ' A failure to create the folder is only reported. The server still becomes the
            ' current one.
            MsgBox(My.Resources.projectDB + ex.Message)
        End Try
        m_CurrentServer = svdata
    End Sub
    ''' <summary>
    ''' Removes only the first entry whose name or public name equals sName exactly. Leaving the
    ''' loop right after Remove means the list is never enumerated after it has changed.
    ''' </summary>
    Private Sub DeleteServerInfo(ByVal sName As String)
        For Each sInfo As ServerInfo In serverList
            If sInfo.name = sName Or sInfo.publicName = sName Then
                serverList.Remove(sInfo)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the first server whose public name matches sName exactly, with case counted, or
    ''' Nothing when none matches.
    ''' </summary>
    Private Function GetServerInfoFromList(ByVal sName As String) As ServerInfo
        Dim sInfo As ServerInfo = Nothing
        For Each svdata As ServerInfo In serverList
            If svdata.publicName = sName Then
                sInfo = svdata
                Exit For
            End If
        Next
        Return (sInfo)
    End Function

    Private Sub cmInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sPath As String
        ' Opens the help PDF stored next to the running executable, using the application
        ' registered for it, or reports that it is missing.
        sPath = Addpath(GetCurrentExePath, "ZENNELIADatabase.PDF")
        If File.Exists(sPath) Then
            ShowWindowsDataWithApplication(sPath)
        Else
            MsgBox(My.Resources.Dok_FCC_Nicht_Vorhanden)
        End If

    End Sub


    Private Sub cmdAdminInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdminInfo.Click
        Dim sPath As String
        ' Does the same for the network help PDF.
        sPath = Addpath(GetCurrentExePath, "ZENNELIADatabaseNetwork.PDF")
        If File.Exists(sPath) Then
            ShowWindowsDataWithApplication(sPath)
        Else
            MsgBox(My.Resources.Dok_FCC_Netzwerk_nicht_vorhanden)
        End If

    End Sub

    Private Sub cmdFCC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFCC.Click
        FCCStart()
    End Sub

    ''' <summary>
    ''' Starts the program named by m_programStart in m_PathProgram. A missing file and a failed
    ''' start each show a message containing the full path.
    ''' </summary>
    Private Sub FCCStart()
        Dim pr As New Process

        Try
            pr.StartInfo.FileName = Addpath(m_PathProgram, m_programStart)
            If Not File.Exists(pr.StartInfo.FileName) Then
                Dim msg As String = My.Resources.Error_Programm_nicht_vorhanden
                msg = msg.Replace("%s", pr.StartInfo.FileName)
                MsgBox(msg)
                Exit Sub
            End If

            pr.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            pr.Start()

        Catch ex As Exception
            Dim msg As String = My.Resources.Error_Prozess_nicht_startbar
            msg = msg.Replace("%s", pr.StartInfo.FileName)
            MsgBox(msg)

        End Try
    End Sub

    Private Sub PingAction()
        ' After the first completed check, SetServerCheckBusy has set m_LastPingAction. Later
        ' calls then only append three fixed resource lines to the list and do not ping again.
        If m_LastPingAction Then
            ListServerService.Items.Add(My.Resources.Ping_001)
            ListServerService.Items.Add(My.Resources.Ping_002)
            ListServerService.Items.Add(My.Resources.Ping_003)
            Exit Sub
        End If

        ' The combo and tabs are locked during the check, so the current server cannot change
        ' while PingAction2 runs on it.
        SetServerCheckBusy(True)
        ListServerService.Items.Clear()
        PingAction2(m_CurrentServer, ListServerService, True, False, chkFirebirdCreateDelete.Checked)
        SetServerCheckBusy(False)
    End Sub
    ''' <summary>
    ''' Locks or unlocks the server controls. Passing True saves the caption in the form's Tag and
    ''' shows a busy text. Passing False restores the caption from Tag, so it must follow a True
    ''' call.
    ''' </summary>
    Private Sub SetServerCheckBusy(ByVal value As Boolean)
        cbServer.Enabled = Not value
        Me.tbc.Enabled = Not value
        If value Then
            Tag = Me.Text
            Me.Text = My.Resources.UserInfo_ServerBusy
        Else
            Me.Text = Tag.ToString
            ' Because the flag is set here, each later PingAction takes the short path.
            m_LastPingAction = True
        End If

    End Sub


    Private Sub cbServer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbServer.SelectedValueChanged
        ' Selection changes made while the form is loading are ignored.
        If m_statusLoad Then Exit Sub
        Dim cb As ComboBox = DirectCast(sender, ComboBox)
        ' Mono raises this with no item selected while the selected entry is removed.
        If cb.SelectedItem Is Nothing Then Exit Sub
        cb.Refresh()
        ' Nothing happens when the selection already names the current server. Otherwise the
        ' server is looked up by public name, stored in the registry and shown in the status.
        If cb.SelectedItem.ToString <> m_CurrentServer.publicName Then
            m_CurrentServer = GetServerInfoFromList(cb.SelectedItem.ToString)
            cb.Tag = cb.SelectedItem
            m_CurrentServer.SetRegistry()
            SetStatus()
        End If
    End Sub

    Private Sub tbc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbc.Click
        tbcClickAction()
    End Sub


    ''' <summary>
    ''' Runs the set-up for the tab that is now selected. Tab names are compared in lower case, and
    ''' each branch sets the form caption and returns, so only one branch runs.
    ''' </summary>
    Private Sub tbcClickAction()
        Dim sTab As String
        sTab = tbc.SelectedTab.Name.ToLower
        If sTab = "tabStart".ToLower Then
            SetPanelActiveInstallation()
            SetServerUserInfo()
            Me.Text = m_PublicHeader
            Exit Sub
        End If
        If sTab = "tabMaintenance".ToLower Then
            TBC_Maintenance_Init()
            Me.Text = m_PublicHeader
            Exit Sub
        End If

        If sTab = "tabDataBaseSelection".ToLower Then
            ' The database selection tab is checked only for a client/server network installation
            ' with Firebird installed. Every other installation state disables the controls and
            ' asks the user to reinstall.
            If m_InstallStatus = StateInstallation.Netzwerk_CS Then
                If m_Firebird_Status <> Firebird_Serverstart.NoFirebirdInstalled Then
                    CheckStatus()
                    SetStatus()
                End If
            Else
                SetControlStatus(m_InstallStatus)
                SetNoInstallation(True)
                MsgBox(My.Resources.UserInfo_NeuInstallieren)
            End If
            Me.Text = m_PublicHeader
            Exit Sub
        End If
        If sTab = "tabEnvironment".ToLower Then
            ShowRegistryZennelia()
            ' Installation states other than these three leave the environment controls as they
            ' are.
            Select Case m_InstallStatus
                Case StateInstallation.Netzwerk_CS, StateInstallation.Netzwerk_B2B
                    SetNoInstallation(False)
                Case StateInstallation.NoInstallation
                    SetNoInstallation(True)
            End Select
            Me.Text = m_PublicHeader
            Exit Sub
        End If
        If sTab = "tabPrograms".ToLower Then
            rbListPRG.PerformClick()
            Me.Text = My.Resources.UserInfo_Programmliste
            Exit Sub
        End If
        If sTab = "tabSystem".ToLower Then
            rdShowServices.PerformClick()
            Me.Text = My.Resources.Systeminformation
            Exit Sub
        End If
        If sTab = "tabDataBaseServer".ToLower Then
            ' A new clsFirebird is created on every click of this tab, so the server info is built
            ' from the current install path.
            _firebirdInstall = New clsFirebird(GetFBInstallPath(), Me.messageFirebirdInstall)
            ShowFBServerInfo()
            Me.Text = My.Resources.UserInfo_Datenbankserver
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Counts tab changes in tbc.Tag once the count has been started with a value above 0; a Tag of
    ''' 0 or empty is never counted. For example, a Tag of 2 becomes 3 and shows the reinstall
    ''' message. From a count of 5 onward, every change shows the installation-only message.
    ''' </summary>
    Private Sub tbcDeselecting()
        Dim iVal As Integer = Val(tbc.Tag)
        If iVal > 0 Then
            iVal += 1
            If iVal = 3 Then MsgBox(My.Resources.UserInfo_NeuInstallieren)
            If iVal > 4 Then MsgBox(My.Resources.UserInfo_Nur_Installation)
            tbc.Tag = iVal
        End If
    End Sub

    ''' <summary>
    ''' Lists the project files in the data folder by name without extension, below a header line
    ''' containing the folder. "Demo.PRO" is listed as "Demo". When there are no files, only a "not
    ''' found" line is shown.
    ''' </summary>
    Private Sub ShowZenneliaStandardProjects(ByVal lbx As ListBox)
        Dim sPath As String = GetDataPath(True)
        Dim asInfo() As String = Directory.GetFiles(sPath, "*.PRO")
        Dim s As String
        lbx.Items.Clear()
        If asInfo.Length = 0 Then
            s = My.Resources.UserInfo_Zennelia_Projekte_nicht_vorhanden
            s = s.Replace("%s", sPath)
            lbx.Items.Add(s)
        Else
            s = My.Resources.UserInfo_ZenneliaProjekte
            s = s.Replace("%s", sPath)
            lbx.Items.Add(s)
            For Each s In asInfo
                lbx.Items.Add(Path.GetFileNameWithoutExtension(s))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lists project folders in the data folder whose names start with "FLPRO", below a header
    ''' line.
    ''' </summary>
    Private Sub ShowZenneliaManagerProjects(ByVal lbx As ListBox)
        Dim sPath As String = GetDataPath(True)
        ' Path.GetFileName keeps the whole folder name, so a folder "FLPRO.A1" is listed as
        ' "FLPRO.A1".
        Dim asInfo() As String = Directory.GetDirectories(sPath, "FLPRO*.*")
        Dim s As String
        lbx.Items.Clear()
        If asInfo.Length = 0 Then
            lbx.Items.Add(My.Resources.KeineZENNELIAProjekteGefunden.Replace("%s", sPath))
        Else
            lbx.Items.Add(My.Resources.ZENNELIAManagerProjekte.Replace("%s", sPath))
            For Each s In asInfo
                lbx.Items.Add(Path.GetFileName(s))
            Next
        End If
    End Sub


    Private Sub TBC_Maintenance_Init()
        ' The three panels are moved onto the maintenance tab and stacked at grpDummy's position
        ' only once. After that their location equals grpDummy's, so this block is skipped.
        If grpCFG.Location <> grpDummy.Location Then
            tabMaintenance.Controls.Add(grpCFG)
            tabMaintenance.Controls.Add(grpProjectAdmin)
            tabMaintenance.Controls.Add(grpDiagnostic)

            grpCFG.Location = grpDummy.Location
            grpProjectAdmin.Location = grpDummy.Location
            grpDiagnostic.Location = grpDummy.Location

            grpCFG.Visible = False
            grpProjectAdmin.Visible = False
            grpDiagnostic.Visible = False
        End If

        ' This runs before SetMaintenanceFunctions, which reads m_ProjectEnvironmentFixed to
        ' decide whether the project entry is offered.
        If m_dbStatus = CheckX.CheckbasicEnvironmentStatus.m_ZENNELIA_Registrieren Then
            ProjectEnvironmentSetFixed()
        End If
        SetMaintenanceFunctions()

        ShowComputerInformation(ListBoxProzessorInfo)
    End Sub
    ''' <summary>
    ''' Rebuilds the action list. Each clsComboObject pairs a resource label with the number that
    ''' UserAction's Select Case acts on. For example, the CFG entry carries 24 and opens the
    ''' configuration panel.
    ''' </summary>
    Private Sub SetMaintenanceFunctions()
        ListBoxFunctions.Items.Clear()
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Einstellungen_ComputerInfo, 25))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.LicenceManager, 21))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Combo_Explorer_Root, 5))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Combo_Explorer_Installation, 7))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Diagnose, 22))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Einstellungen_CFG, 24))
        ' The project administration entry (23) is offered only while the project environment is
        ' not fixed.
        If Not m_ProjectEnvironmentFixed Then
            ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Einstellungen_Projektverwaltung, 23))
        End If
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Combo_Neu_Registrieren, 1))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Combo_GAC_Load_All, 9))
        ListBoxFunctions.Items.Add(New clsComboObject(My.Resources.Combo_Save_Restore, 17))

        ' The (F) entries are added only when m_StatusZENNELIANet is set. Both entries numbered 9
        ' run the same action.
        If m_StatusZENNELIANet Then
            ListBoxFunctions.Items.Add(New clsComboObject("(F) in Backup verschieben", 15))
            ListBoxFunctions.Items.Add(New clsComboObject("(F) GAC - alles laden", 9))
            ListBoxFunctions.Items.Add(New clsComboObject("(F) GAC - alles entfernen", 10))
            ListBoxFunctions.Items.Add(New clsComboObject("(F) GAC - FL entfernen", 3))
            ListBoxFunctions.Items.Add(New clsComboObject("(F) ASM - unregister", 14))
            ListBoxFunctions.Items.Add(New clsComboObject("(F) ASM - register", 13))
            ListBoxFunctions.Items.Add(New clsComboObject("(F) LIBS - alles kopieren", 11))
        End If

    End Sub

    Private Sub ShowListBoxCFG()
        ' Without a user configuration folder the list is left unchanged. When the folder is
        ' missing, the user is told and the list is also left unchanged.
        If m_PathUserCU Is Nothing Then Exit Sub
        If Not Directory.Exists(m_PathUserCU) Then
            Dim sMessage As String = My.Resources.UserInfo_Verzeichnis_nicht_vorhanden
            sMessage = sMessage.Replace("%s", GetUserPath(True))
            MsgBox(sMessage)
            Exit Sub
        End If

        Dim sPath As String
        Dim asInfo() As String

        Dim slistInfo As New List(Of String)
        ' Both .CFG files and older .XML files are listed, each shown by its name without the
        ' extension.
        ' The patterns are matched without regard to case, as on Windows.
        asInfo = Directory.GetFiles(m_PathUserCU).Where(Function(f) LCase(f) Like "*.cfg").ToArray()
        For Each sPath In asInfo
            slistInfo.Add(sPath)
        Next
        'alte .XML-Dateien: Name kann "Friloxyz.xml" oder "Zennelia-Setup.xml" sein:
        asInfo = Directory.GetFiles(m_PathUserCU).Where(Function(f) LCase(f) Like "*.xml").ToArray()
        For Each sPath In asInfo
            slistInfo.Add(sPath)
        Next

        ' With no files found, the info label replaces the list, and deleting is disabled.
        If slistInfo.Count = 0 Then
            lbCheckCFGInfo.Visible = True
            Me.cmdDeleteCFG.Enabled = False
            chkCFGRemoveAll.Enabled = False
            chkListCFG.Items.Clear()
        Else
            chkCFGRemoveAll.Enabled = True
            Me.cmdDeleteCFG.Enabled = True
            lbCheckCFGInfo.Visible = False

            With chkListCFG
                .Items.Clear()
                For Each sPath In slistInfo
                    .Items.Add(Path.GetFileNameWithoutExtension(sPath))
                Next
            End With
        End If
        ' The visibility of the list, the delete button and the remove-all box always follows the
        ' info label, so either the label or the controls are shown.
        If chkListCFG.Items.Count = 0 Then
            lbCheckCFGInfo.Visible = True
        Else
            lbCheckCFGInfo.Visible = False
        End If
        chkListCFG.Visible = Not lbCheckCFGInfo.Visible
        cmdDeleteCFG.Visible = Not lbCheckCFGInfo.Visible
        chkCFGRemoveAll.Visible = Not lbCheckCFGInfo.Visible


    End Sub
    ''' <summary>
    ''' F4 opens the selected entry in Notepad by appending ".CFG" to its shown name. Delete removes
    ''' the checked entries.
    ''' </summary>
    Private Sub chkListCFG_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim iKeyCode As Integer = e.KeyCode
        Select Case iKeyCode
            Case Keys.F4
                Dim s As String = Addpath(m_PathUserCU, chkListCFG.SelectedItem.ToString & ".CFG")
                ShowDataWithNotepad(s)
            Case Keys.Delete
                CFGRemoveSelected(chkListCFG)
        End Select

    End Sub


    ''' <summary>
    ''' Either every file or only the checked entries are removed, depending on the remove-all box.
    ''' The list is then read from disk again so it matches what remains.
    ''' </summary>
    Private Sub cmdDeleteCFG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteCFG.Click
        If chkCFGRemoveAll.Checked Then
            CFGRemoveAll(False)
        Else
            CFGRemoveSelected(chkListCFG)
        End If
        ShowListBoxCFG()
    End Sub

    ''' <summary>
    ''' While remove-all is checked, every entry is ticked and the list is disabled, so single
    ''' entries cannot be unticked.
    ''' </summary>
    Private Sub chkCFGRemoveAll_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkCFGRemoveAll.Checked Then
            CFGListSelect(True)
            chkListCFG.Enabled = False
        Else
            CFGListSelect(False)
            chkListCFG.Enabled = True
        End If

    End Sub

    Private Sub CFGListSelect(ByVal value As Boolean)
        With chkListCFG
            For i As Integer = 0 To chkListCFG.Items.Count - 1
                chkListCFG.SetItemChecked(i, value)
            Next
        End With
    End Sub


    ''' <summary>
    ''' Runs the action whose number the selected entry carries. First all panels are hidden and
    ''' grpDummy is shown, so the case below that needs one can show its own panel alone.
    ''' </summary>
    Private Sub UserAction()
        Dim co As clsComboObject = Nothing
        co = DirectCast(ListBoxFunctions.SelectedItem, clsComboObject)

        grpDummy.Visible = True
        grpCFG.Visible = False
        grpProjectAdmin.Visible = False
        grpDiagnostic.Visible = False

        ShowComputerInformation(ListBoxProzessorInfo)

        ' Numbers without a branch, and the empty branches 0, 12 and 25, do nothing beyond the
        ' refresh above. 99 returns at once.
        Select Case co.index
            Case 20
                'alle  GAC-Assemblys laden + register ASM:
                Swap.RegistrateInstallation(Me, Nothing, True)
                AssemblyLoadZENNELIAEnvironmentFromDialog()
                AssemblyRegASMFromDialog()
            Case 99
                Exit Sub
            Case 0
                'alt: Log

            Case 1
                Swap.RegistrateInstallation(Me, Nothing, True)
            Case 11
                'alle LibraryAssemblies ins Localdir kopieren
                AssemblyCopyToLocalDir()
            Case 13
                'die  GAC-Assemblys anmelden wie RegisterAsm.BAT
                AssemblyRegASMFromDialog()
            Case 14
                'die  GAC-Assemblys aBmelden wie UnRegAsm.BAT
                AssemblyRegASMUnregister()
            Case 9
                'alle ZENNELIA GAC-Assemblys laden
                AssemblyLoadZENNELIAEnvironmentFromDialog()
            Case 3
                'alle ZENNELIA GAC-Assemblys entfernen
                AssemblyRemoveZENNELIAEnvironment(eGACDeleteOption.removeZENNELIA, C1Status)
            Case 10
                'alle  GAC-Assemblys entfernen
                AssemblyRemoveZENNELIAEnvironment(eGACDeleteOption.removeALL, C1Status)
            Case 4
                ShowWindowsExplorer(m_PathProgram, False)

            Case 7
                ShowWindowsExplorerInstallation()
            Case 5
                ShowWindowsExplorer(GetRootPath(True), False)
            Case 6
                ShowWindowsExplorer(m_PathBaseLM, False)
            Case 19
                ShowWindowsExplorer(m_PathUserCU, False)
            Case 12

            Case 15
                'Datenbank in Backup verschieben:
                SaveCurrentToBackup()
            Case 16
                'Löschen:
                UnInstall()
            Case 21
                Dim frm As New frmLicenceManager
                ' The main form is hidden while the licence manager is open as a modal dialog and
                ' shown again when it closes.
                Me.Hide()
                frm.ShowDialog()
                Me.Show()
                frm.Dispose()
            Case 23
                'Projekteinstellungen;EnvironmentRootPath..ProjectPath, eigenes Projekt:
                grpDummy.Visible = False
                grpProjectAdmin.Visible = True
            Case 24
                'CFG löschen
                grpDummy.Visible = False
                grpCFG.Visible = True
                ShowListBoxCFG()
            Case 22
                '"Diagnosetool":
                grpDummy.Visible = False
                grpDiagnostic.Visible = True
            Case 25

            Case 27
                ' Product detection runs on its own thread, and this method returns without
                ' waiting for it.
                ThreadInstalledProducts()

            Case 17
                Dim frm As New frmSaveRestore
                ' The save/restore dialog is styled like this form before it is shown as a modal
                ' dialog.
                style.SetStyleToControl(frm)
                frm.ShowDialog()
                frm.Dispose()

        End Select
    End Sub
    Private Sub ThreadInstalledProducts()
        Dim th As Thread = New Thread(AddressOf GetInstalledProducts)
        th.Start()
    End Sub


    ''' <summary>
    ''' Builds comboBackup from the local installation, the "Zennelia.Backup" folder and the user's
    ''' reference list. The combo and its buttons start disabled and are enabled only when at least
    ''' one entry was added.
    ''' </summary>
    Private Sub BackupSelectionInit()
        BackupSetStatus(False)

        Dim bPathLocal As Boolean = False
        Dim bPathRemote As Boolean = False
        Dim bVersionAktuell As Boolean = False
        Dim bZenneliaPath As Boolean = False
        Dim dbo As clsBackupObject
        Dim sPath As String = GetProgramPath(False)
        If String.IsNullOrEmpty(sPath) Then Exit Sub

        Select Case CheckPathType(sPath)
            Case DriveType.Network, DriveType.Removable
                '? Test CheckPathType auf LAufwerk A
                If CheckPathType(sPath) = DriveType.NoRootDirectory Then
                    bPathRemote = True
                End If
        End Select
        ' The program path decides the rest: a path containing "Zennelia.Aktuell" counts as the
        ' current version.
        If sPath.Contains("Zennelia.Aktuell") Then
            bVersionAktuell = True
        End If

        ' An installation path that does not contain "Zennelia.Aktuell" always switches to the
        ' local program path for the reference entry.
        If bVersionAktuell And bPathRemote Then bZenneliaPath = True
        If Not bVersionAktuell Then bZenneliaPath = True
        ' For example, with "C:\Prog\Zennelia.Aktuell" on a local drive, bZenneliaPath stays
        ' False. Then no local reference entry is added, but backups are still searched beside
        ' that path.
        If bZenneliaPath Then
            sPath = GetProgramPathLocal(False)
            If Not String.IsNullOrEmpty(sPath) Then
                If Directory.Exists(sPath) Then
                    bPathLocal = True
                End If
            End If
        End If

        comboBackup.Items.Clear()

        ' The combo is sorted, so entries appear alphabetically, not in the order they are added.
        comboBackup.Sorted = True
        If bPathLocal Then
            'lokale Installation:
            dbo = New clsBackupObject(sPath, "FLDISK.BIN")
            dbo.reference = True
            BackupAddItem(dbo)
        End If

        If bZenneliaPath Or bVersionAktuell Then
            Dim sPathParent As String = GetParentPath(sPath)

            ' Backups are looked up in a "Zennelia.Backup" folder inside the folder returned by
            ' GetParentPath.
            Dim backupDir As String = Path.Combine(sPathParent, "Zennelia.Backup")
            BackupSelectionToCombo(backupDir)
        End If

        BackupAddFromList()

        If comboBackup.Items.Count > 0 Then
            BackupSetStatus(True)
            comboBackup.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Replaces the backup panel on the start tab with the init panel at the same position. The
    ''' text and the show button depend on whether BackupSelectionInit found any backups.
    ''' </summary>
    Private Sub BackupInitLayout()
        grpBackup.Visible = False
        tabStart.Controls.Add(grpBackupInit)
        grpBackupInit.Visible = True
        grpBackupInit.Top = grpBackup.Top
        grpBackupInit.Left = grpBackup.Left

        If comboBackup.Items.Count > 0 Then
            lbBackupVisible.Text = My.Resources.BackupInstallationAvailable
            cmdBackupVisible.Visible = True
        Else
            lbBackupVisible.Text = My.Resources.Backup_Installation_001
            cmdBackupVisible.Visible = False
        End If
        'Addon:

        Dim customNo As Long = GetCustomnumber(GetBaseLicence)
        ' The three search and list buttons are shown only when the custom number from the base
        ' licence is 22.
        If customNo = 22 Then
            cmdBackupSearchFolder.Visible = True
            cmdBackupSearchMulti.Visible = True
            cmdBackupShowList.Visible = True
        Else
            cmdBackupSearchFolder.Visible = False
            cmdBackupSearchMulti.Visible = False
            cmdBackupShowList.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Each subfolder of backupDir becomes one entry for its FLDISK.BIN. A missing or empty folder
    ''' adds nothing.
    ''' </summary>
    Private Sub BackupSelectionToCombo(ByVal backupDir As String)
        If Directory.Exists(backupDir) = False Then Exit Sub
        Dim sPathArray() As String = Directory.GetDirectories(backupDir)
        If sPathArray.Length = 0 Then Exit Sub

        Dim dbo As clsBackupObject

        For Each s As String In sPathArray
            dbo = New clsBackupObject(s, "FLDISK.BIN")

            BackupAddItem(dbo)

        Next
        If comboBackup.Items.Count > 0 Then
            comboBackup.SelectedIndex = 0

        End If
    End Sub

    ''' <summary>
    ''' Entries without a description are skipped, so an unreadable backup never appears in the
    ''' combo.
    ''' </summary>
    Private Sub BackupAddItem(ByVal item As clsBackupObject)
        If String.IsNullOrEmpty(item.description) Then Exit Sub
        comboBackup.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Each line of the user folder's JalbeRaBackup.txt is read as a reference installation. A
    ''' missing or empty file adds nothing.
    ''' </summary>
    Private Sub BackupAddFromList()
        Dim sPathUser As String = GetUserPath(True)
        Dim sInstall As String = Path.Combine(sPathUser, "JalbeRaBackup.txt")
        If Not File.Exists(sInstall) Then Exit Sub
        Dim arr() As String = File.ReadAllLines(sInstall)
        If arr.Length = 0 Then Exit Sub
        Dim selectedInstall As String = ZenneliaGetActiveInstallation()
        Dim dbo As clsBackupObject

        For Each s As String In arr

            dbo = New clsBackupObject(s, "FLDISK.BIN")
            dbo.reference = True
            Dim bBackupName As Boolean = Not String.IsNullOrEmpty(dbo.BackupName)

            ' A line is added only when it yields a backup name, an active installation is known,
            ' and the entry's description differs from that installation regardless of case. This
            ' keeps the active installation from being offered as its own backup. " (Ref)" is
            ' appended only after that comparison.
            If bBackupName And Not String.IsNullOrEmpty(selectedInstall) Then
                'Install-Pfad muss unterschiedlich sein!!!
                If selectedInstall.ToLower <> dbo.description.ToLower Then
                    dbo.description = dbo.description & " (Ref)"
                    BackupAddItem(dbo)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Passing False puts the status label where the combo was and disables activate and remove.
    ''' Passing True shows the combo again and enables both.
    ''' </summary>
    Private Sub BackupSetStatus(ByVal status As Boolean)
        If status Then
            lbBackupStatus.Visible = False
            comboBackup.Visible = True
            cmdBackupActivate.Enabled = True
            cmdBackupRemove.Enabled = True
            comboBackup.Refresh()
        Else
            lbBackupStatus.Text = My.Resources.Backup_Installation_nicht_vorhanden
            comboBackup.Visible = False
            lbBackupStatus.Left = comboBackup.Left
            lbBackupStatus.Top = comboBackup.Top
            cmdBackupActivate.Enabled = False
            cmdBackupRemove.Enabled = False
        End If
    End Sub


    Private Sub cmdBackupActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupActivate.Click


        ' Activating the backup is left entirely to BackupActivate.
        BackupActivate()
    End Sub


End Class
