' Starts the configuration dialog and keeps its installation status current. The load handler
' checks the environment, registry and paths, then opens the global log file and holds it open for
' the whole session; a failure there ends the process. CheckStatus reads the database DLLs in the
' program folder and sets m_dbStatus and m_InstallStatus. SetStatus, the tab filtering and the
' radio buttons all read those two fields, so CheckStatus must run before them. m_statusLoad is
' True during load and during SetStatus, while many controls change together. On closing, the log
' writer is closed and the server list is saved unless m_ExitWithOutSave is set.
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports Microsoft

Partial Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm


    ''' <summary>
    ''' The order matters: paths must exist before GetUserPath and the log file are used, and
    ''' CheckStatus must set m_dbStatus before the tab tags are chosen. If SetAllPathValues fails,
    ''' the handler stops early and leaves m_statusLoad True; frmMain_Activated then ends the
    ''' process.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim i As Int32
        ' FLAG zur Verhinderung von Events
        m_statusLoad = True
        '
        ' Check der Umgebungsvariablen
        '
        CheckZENNELIAEnvironment()
        '
        ' Pfaderkennung mithilfe der Registrierung
        '
        CheckRegistry()
        '
        ' Pfade verfügbar machen
        '
        CheckPathExist()
        '
        ' Alle Pfade setzen
        '
        If SetAllPathValues() = False Then
            ' frmMain_Activated reads this flag and calls Environment.Exit(0), so a dialog that is
            ' only half set up never stays open.
            m_ImmediateClose = True
            Exit Sub
        End If
        '
        ' Pfad der User Information setzten
        '
        Dim sUserPath As String
        sUserPath = GetUserPath(True)
        Dim sUserFile As String
        Dim sUserFileFull As String
        sUserFile = "ZenneliaConfigGlobal.Log"
        '
        ' Gibt es die User Info?
        '
        If Not Directory.Exists(sUserPath) Then
            ' A missing user folder is fatal. The "%s" in the resource text is replaced by the
            ' folder path, and the process ends with exit code -1.
            Dim Info As String
            Info = My.Resources.FolderUserDoesNotExist
            MsgBox(Info.Replace("%s", GetUserPath(True)))
            System.Environment.Exit(-1)
        End If
        '
        ' Globales Protokoll wird initialisiert
        '
        sUserFileFull = Path.Combine(sUserPath, sUserFile)
        Try
            ' Every start empties the global log. If the file cannot be opened and locked and it
            ' already exists, another running instance is assumed to hold it.
            ' The lock is what a second instance meets where open files are shared (Mono).
            Dim protocolStream As New FileStream(sUserFileFull, FileMode.OpenOrCreate, FileAccess.Write, FileShare.Read)
            protocolStream.Lock(0, 1)
            ' The file is truncated only after the lock succeeds. A second instance that fails to
            ' open or lock therefore jumps to the catch before it can empty the first instance's
            ' log.
            protocolStream.SetLength(0)
            ' The writer takes over the locked stream; closing _globalProtocol in
            ' frmMain_FormClosing closes the stream and releases the lock.
            _globalProtocol = New StreamWriter(protocolStream)
            _globalProtocolFile = sUserFileFull
        Catch ioex As Exception
            ' While the file exists, any exception here is reported as an already running
            ' instance. "<%lf>" in the resource text becomes a line break before "%s" is replaced
            ' with the file path.
            If File.Exists(sUserFileFull) Then
                Dim Info As String
                Info = My.Resources.ZenneliaConfigAlreadyActive
                Info = Info.Replace("<%lf>", vbNewLine)
                MsgBox(Info.Replace("%s", sUserFileFull))
                System.Environment.Exit(-1)
            Else
                MsgBox(ioex.Message)
                System.Environment.Exit(-1)
            End If
        End Try
        '
        ' Layoutinitialisierung
        '
        Application.EnableVisualStyles()
        m_VisualLayout = mC_Layout_Office2007Blue
        SetLayoutFullDialog()
        '
        ' Admin Check
        '
        CheckAdminStatus()
        '
        ' Bisherige Fehlerdatei loeschen
        '

        Try
            ' Deleting the old error log can fail, for example when the file is in use; the start
            ' goes on either way. Ctrl+L opens the same file through GetLogFileName.
            File.Delete(GetLogFileName())
        Catch
            ' Keine Fehlermeldung erforderlich.
        End Try


        ' The header is the resource title plus the config version, and it also becomes the window
        ' caption.
        m_PublicHeader = My.Resources.ZenneliaKonfiguration + " " + GetConfigVersion()
        grpBackup.Visible = True
        m_BackupActive = True

        Me.Text = m_PublicHeader

        TimerStatus.Enabled = True
        TimerStatus.Interval = 1000
        TimerStatus.Start()
        '
        ' Checking servicestatus
        '
        CheckStatus()
        '
        ' analyse tabpages and count them
        '
        Dim tp As C1.Win.C1Command.C1DockingTabPage
        Dim pName As String
        ' CheckStatus has just refreshed m_dbStatus, which decides below whether the two database
        ' pages are kept. The counters record how many pages each view code holds.
        mTabCountALL = 0
        mTabCountPRO = 0
        mTabCountSTA = 0
        ' Each page name is compared in lower case, and its Tag gets semicolon-separated view
        ' codes STA, PRO and ALL. When CheckFCC is true and m_dbStatus is mC_dbfirebird, all seven
        ' named pages are kept: ALL=7, PRO=6, STA=4. Otherwise the two database pages get an empty
        ' tag: ALL=5, PRO=4, STA=3.
        For Each tp In tbc.TabPages
            pName = tp.Name.ToString.ToLower
            Select Case pName
                Case "tabStart".ToLower
                    tp.Tag = "STA;PRO;ALL"
                    mTabCountALL += 1 : mTabCountPRO += 1 : mTabCountSTA += 1
                Case "tabDataBaseSelection".ToLower
                    If CheckFCC() And m_dbStatus = mC_dbfirebird Then
                        tp.Tag = "STA;PRO;ALL"
                        mTabCountALL += 1 : mTabCountPRO += 1 : mTabCountSTA += 1
                    Else
                        tp.Tag = ""
                    End If
                Case "tabMaintenance".ToLower
                    tp.Tag = "STA;PRO;ALL"
                    mTabCountALL += 1 : mTabCountPRO += 1 : mTabCountSTA += 1
                Case "tabPrograms".ToLower
                    tp.Tag = "PRO;ALL"
                    mTabCountALL += 1 : mTabCountPRO += 1
                Case "tabSystem".ToLower
                    tp.Tag = "PRO;ALL"
                    mTabCountALL += 1 : mTabCountPRO += 1
                Case "tabEnvironment".ToLower
                    tp.Tag = "STA;PRO;ALL"
                    mTabCountALL += 1 : mTabCountPRO += 1 : mTabCountSTA += 1
                Case "tabDataBaseServer".ToLower
                    ' Only NETServer, package FCC.SERVER service is a control center server
                    If CheckFCC() And m_dbStatus = mC_dbfirebird Then
                        tp.Tag = "ALL"
                        mTabCountALL += 1
                    Else
                        tp.Tag = ""
                    End If
            End Select
        Next
        '
        ' Remove the not used tabs
        '
        For i = tbc.TabPages.Count - 1 To 0 Step -1
            ' The loop runs backwards so that RemoveAt does not shift pages that have not been
            ' checked yet. Only pages whose Tag is empty are removed.
            If tbc.TabPages(i).Tag.ToString.Length = 0 Then
                tbc.TabPages.RemoveAt(i)
            End If
        Next
        '
        ' set _m_mytabpages
        '
        Dim irc As Integer = tbc.TabPages.Count
        ' m_MyTabPages keeps the remaining pages in their current order. SetTabPages can then
        ' re-add pages after taking them out of tbc.
        ReDim m_MyTabPages(irc - 1) ' only automatic selected tabs
        For i = 0 To irc - 1 ' only automatic selected tabs
            m_MyTabPages(i) = tbc.TabPages(i)
            m_MyTabPages(i).Visible = True
        Next
        tbc.TabSizeMode = CType(1, C1.Win.C1Command.TabSizeModeEnum)
        '
        ' Listen will be incorrect
        '
        m_ListeProgramme = False
        '
        ' Serverinformationen ermitteln
        '
        Dim tService As New ServerInfo(False)
        ' If the registry has no server name, defaults are written back with SetRegistry, so later
        ' starts find a stored entry. The server is then checked, added and selected by its
        ' publicName.
        tService.GetRegistry()

        If tService.name Is Nothing Then
            tService.SetDataDefaults()
            tService.SetLocalServerDefaults()
            tService.SetRegistry()
        End If
        CheckPublicName(tService)
        AddServerObject(tService)
        '
        ' Liste neu einlesen
        '
        InitServerList()
        cbServer.SelectedItem = tService.publicName
        m_CurrentServer = tService
        '
        ' Closing initialization
        '
        ProgressClose()
        '
        ' Set dialog controls
        '
        InitDLLNotRegister()
        BackupSelectionInit()
        BackupInitLayout()
        AddToolTips()
        '
        ' reset load flag
        ' 
        m_statusLoad = False
        ' m_statusLoad has just been reset, so this second CheckStatus and SetStatus run as a
        ' normal update. SetStatus sets the flag again while it works.
        CheckStatus()
        SetStatus()
        ' DBSetSelection only sets Checked. Setting Checked in code does not raise Click, so the
        ' confirmation in rbDBx_Click does not appear during load.
        DBSetSelection()

        SetInfoText()
        SetPanelActiveInstallation()

        tbc.TabPages(0).Show()

        rbTabsStandard.PerformClick()
        ' tbc.TabPages(1) is whichever page came second after filtering and after the standard
        ' view was applied.
        If (m_Firebird_Status = mC_Firebird_Not_Available) And m_dbStatus = mC_dbfirebird Then
            ' Wechsel in den FCC Tab, sobald der Scanvorgang abgeschlossen ist
            cmdFCC.Enabled = False
            tbc.TabPages(1).Show()

        End If
    End Sub

    ''' <summary>
    ''' Page 0 always stays. The other pages are removed and re-added from m_MyTabPages when their
    ''' upper-cased Tag contains auswahl as a substring. With "STA", only pages tagged with STA
    ''' return. tabDataBaseSelection is left out after rbDBx_Click retags it "PRO;ALL". An empty
    ''' auswahl matches every page with a non-empty tag.
    ''' </summary>
    Private Sub SetTabPages(ByVal auswahl As String)
        Dim i As Int32
        Dim auswahl1 As String

        tbc.TabPages.RemoveRange(1, tbc.TabPages.Count - 1)
        ' Programm Tabpage insert
        For i = 1 To m_MyTabPages.Length - 1
            auswahl1 = m_MyTabPages(i).Tag.ToString.ToUpper
            If auswahl1.Length > 0 Then
                If auswahl1.Contains(auswahl) Then
                    tbc.TabPages.Add(m_MyTabPages(i))

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' This handler finishes a load that was stopped by SetAllPathValues, because the load handler
    ''' itself can only return.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If m_ImmediateClose = True Then
            System.Environment.Exit(0)
        End If

    End Sub

    ''' <summary>
    ''' The log writer is closed first, which releases the file. The server list is saved only when
    ''' m_ExitWithOutSave is False.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '
        ' close globalprotocol file
        '
        _globalProtocol.Close()
        '
        ' Save server information
        '
        If m_ExitWithOutSave = False Then
            SaveServerList()
        End If

    End Sub


    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        ' Modifiers must equal Control exactly, so a key such as Ctrl+Shift+L does not match.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.L Then
            ShowWindowsDataWithApplication(GetLogFileName())
            Return
        End If
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.Q Then
            Dim dialog As New frmSQLScript
            dialog.ShowDialog()
            Return
        End If
        ' The writer is closed so its buffered text reaches the file before it is shown. It is
        ' then reopened in append mode (True), so later entries are added after the existing text.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.G Then
            '
            ' close the global protocol file in case, that he is open
            '
            _globalProtocol.Close()
            '
            ' open notepad
            '
            ShowDataWithNotepad(_globalProtocolFile)
            '
            ' reopen globalprotocolfile
            '
            _globalProtocol = New StreamWriter(_globalProtocolFile, True)
        End If

    End Sub

    Private Sub AddToolTips()
        Dim myToolTip As System.Windows.Forms.ToolTip
        myToolTip = New System.Windows.Forms.ToolTip()
        ' The tip stays visible for 10000 ms and appears after 1000 ms. ShowAlways lets it show
        ' even when the form is not active.
        myToolTip.AutoPopDelay = 10000
        myToolTip.ToolTipTitle = "Server"
        myToolTip.InitialDelay = 1000
        myToolTip.IsBalloon = False
        myToolTip.ShowAlways = True
        '
        ' Add ToolTip to the textbox.
        '
        myToolTip.SetToolTip(Me.cmdServerCheck, My.Resources.TP_CheckServer)
        Dim newText As String = My.Resources.TP_CheckServerDummyDatabase
        myToolTip.SetToolTip(Me.chkFirebirdCreateDelete, newText)
        '
        ' Installation
        '
        Dim itooltip As System.Windows.Forms.ToolTip
        itooltip = New System.Windows.Forms.ToolTip()
        itooltip.AutoPopDelay = 10000
        itooltip.ToolTipTitle = My.Resources.TP_Installation
        itooltip.InitialDelay = 800
        itooltip.IsBalloon = False
        itooltip.ShowAlways = True
        '
        ' ServerControls
        '
        Dim stooltip As System.Windows.Forms.ToolTip
        stooltip = New System.Windows.Forms.ToolTip()
        stooltip.AutoPopDelay = 3000
        stooltip.InitialDelay = 800
        stooltip.IsBalloon = False
        stooltip.ShowAlways = True
        stooltip.ToolTipTitle = My.Resources.TP_Einstellungen
        newText = ""
        newText = newText & My.Resources.TP_Installation_Auswahl & vbNewLine
        newText = newText & My.Resources.TP_Installation_Auswahl_001 & vbNewLine
        newText = newText & My.Resources.TP_Installation_Auswahl_002


    End Sub

    Private Sub InitServerList()
        '
        ' Liste neu einlesen
        '
        ReadServerList()

    End Sub

    '
    ' Aktive Installation anzeigen
    '
    Private Sub SetPanelActiveInstallation()
        Dim s As String
        Dim ergStr As String = My.Resources.AktiveInstallation
        Dim count As Int32
        Dim info As String = ""
        Dim bInfo As Boolean = False
        '
        ' *************************************************************
        '
        ' komplette Usereinstellung anzeigen wenn sichtbar
        '
        If Not m_BackupActive Then
            ' The panel is filled only while the backup group is active, and the load handler sets
            ' m_BackupActive to True.
            Return
        End If
        '
        ' Aktive Installation anzeigen
        '
        userInfo_ActiveInstallation.Items.Clear()
        count = ActiveInstallationFileCount()
        s = ZenneliaGetActiveInstallation()
        Dim instNumber As String

        instNumber = ZenneliaGetInstalledInstallation()
        '
        ' Aktive Installation wird ermittelt
        '
        Select Case s
            ' VB compares a string with Nothing as if Nothing were "", so an empty
            ' active-installation string also takes this branch.
            Case Nothing
                info = My.Resources.AktiveInstallation_001
            Case "0"
                ' When the active value is "0", the message depends on how many
                ' active-installation files exist; more than 10 chooses AktiveInstallation_002.
                If count > 10 Then
                    info = My.Resources.AktiveInstallation_002
                Else
                    info = My.Resources.AktiveInstallation_003
                End If
            Case Else
                ' A number is shown in angle brackets and tagged (I) when it matches the installed
                ' installation, and (B) when it does not. For example, "3" and "3" give "<3> (I)".
                If s = instNumber Then
                    info = "<" + instNumber + "> " + "(I)"
                    bInfo = True
                Else
                    info = "<" + s + "> " + "(B)"
                    bInfo = True
                End If
        End Select
        userInfo_ActiveInstallation.Items.Add(info)
        If bInfo Then
            Dim anz As String()
            anz = Directory.GetFiles(m_PathProgram)
            ' A program folder with fewer than 10 files counts as empty, and two extra lines
            ' suggest reinstalling.
            If anz.Length < 10 Then
                userInfo_ActiveInstallation.Items.Add(My.Resources.UserInfo_LeeresProgrammverzeichnis)
                userInfo_ActiveInstallation.Items.Add(My.Resources.UserInfo_NeuInstallieren)


            End If
        End If

        SetCurrentInstallationInfo()


    End Sub

    Private Sub SetNoInstallation(ByVal flag As Boolean)

        ' With no installation, the dialog switches to tab index 1, runs the maintenance setup and
        ' stores 1 in tbc.Tag. Server selection, cmdFCC and grpCFG are locked until an
        ' installation is found.
        If flag Then
            StatusInfo.Text = My.Resources.UserInfo_NeuInstallieren
            tbc.SelectedIndex = 1
            TBC_Maintenance_Init()
            tbc.Tag = 1
        Else
            tbc.Tag = ""
        End If
        StatusInfo.Visible = flag
        StatusTime.Visible = Not flag
        groupBoxDBServerSelect.Enabled = Not flag
        cmdFCC.Enabled = Not flag
        grpCFG.Enabled = Not flag

    End Sub

    ''' <summary>
    ''' PerformClick runs the radio buttons' Click handlers, so choosing rbDBx here shows its
    ''' confirmation. DBSetSelection below only sets Checked. A status of -1 matches no case and
    ''' changes nothing.
    ''' </summary>
    Private Sub DBClickSelection()
        Select Case m_dbStatus
            Case mc_dbNothing
                rbNothing.PerformClick()
            Case mC_dbStandard
                rb900.PerformClick()
            Case mC_dbManager
                rb901.PerformClick()
            Case mC_dbfirebird
                rbDBx.PerformClick()
        End Select
    End Sub

    Private Sub DBSetSelection()
        Select Case m_dbStatus
            Case mc_dbNothing
                rbNothing.Checked = True
            Case mC_dbStandard
                rb900.Checked = True
            Case mC_dbManager
                rb901.Checked = True
            Case mC_dbfirebird
                rbDBx.Checked = True
        End Select
    End Sub

    '
    ' the demoprojects was created and removed on a windows clean system
    '
    Private Function SetDemoProjects() As Boolean
        ' Creates m_PathBaseLM when it is missing and shows a message if that fails. The function
        ' returns False in every case.
        Dim bResult As Boolean = False

        If Not Directory.Exists(m_PathBaseLM) Then
            Try
                Directory.CreateDirectory(m_PathBaseLM)
            Catch ex As Exception
                Dim Info As String
                Info = My.Resources.UserInfo_Verzeichnis_nicht_erstellbar
                Info = Info.Replace("%s", m_PathBaseLM)
                MsgBox(Info)
            End Try
        End If


        Return bResult
    End Function
    ' Status Überprüfen ...
    Public Sub CheckStatus()
        ' FLDB900.DLL decides whether there is an installation at all. m_dbStatus starts at -1 and
        ' stays there when no rule below applies, which leads to mC_Install_Status_Undefined.
        Dim fiDB900 As FileInfo
        Dim fiDB901 As FileInfo
        Dim fiDBx As FileInfo
        '
        ' Ist C/S installiert?
        '
        If m_PathProgram = "" Then
            m_InstallStatus = mC_Install_Status_NoInstallation
            SetNoInstallation(True)
            Return
        End If
        '
        ' verschiedene Parameter abchecken
        '
        fiDB900 = New FileInfo(Addpath(m_PathProgram, "FLDB900.DLL"))
        fiDBx = New FileInfo(Addpath(m_PathProgram, "FLDB9X.DLL"))
        fiDB901 = New FileInfo(Addpath(m_PathProgram, "FLDB901.DLL"))
        ' Starting from -1 means a value left over from an earlier call cannot survive the new
        ' classification.
        m_dbStatus = -1
        ' no database installaion available
        If Not fiDB900.Exists Then
            m_dbStatus = mc_dbNothing
            m_InstallStatus = mC_Install_Status_NoInstallation
            SetNoInstallation(True)
            Return
        Else
            SetNoInstallation(False)
        End If
        '
        ' 901 kann nicht installiert sein
        ' DBx kann nicht installiert sein
        '
        If Not fiDB901.Exists Then
            ' rb901 and rbDBx are only disabled or hidden in this method. rbDBx is the only one
            ' that is enabled again here, and only when FLDB9X.DLL exists and CheckFCC is true.
            rb901.Enabled = False
        End If
        If Not fiDBx.Exists Then
            rbDBx.Enabled = False
        Else
            If CheckFCC() Then
                rbDBx.Enabled = True
            Else
                rbDBx.Visible = False
            End If

        End If
        ' An FLDB900.DLL larger than mc_db900minLength means a 900 setup. If FLDB901.DLL exists
        ' and has exactly the same length, the setup counts as manager; otherwise it is standard.
        ' A smaller FLDB900 together with FLDB9X.DLL counts as the mC_dbfirebird setup.
        If fiDB900.Length > mc_db900minLength Then
            ' 900 Installation
            If fiDB901.Exists Then
                ' 901 Installation, use filesize for checking
                If fiDB900.Length = fiDB901.Length Then
                    m_dbStatus = mC_dbManager
                Else
                    m_dbStatus = mC_dbStandard
                End If
            Else
                m_dbStatus = mC_dbStandard
            End If


        ElseIf fiDBx.Exists Then
            m_dbStatus = mC_dbfirebird
        End If
        ' Only three conditions possible
        If m_dbStatus < 0 Then
            ' error status
            m_InstallStatus = mC_Install_Status_Undefined
        Else
            ' standard or database select
            m_InstallStatus = mC_Install_Status_OK
        End If

    End Sub

    ''' <summary>
    ''' SetStatus relies on the fields set by CheckStatus. When there is no installation, only the
    ''' panel visibility is updated. m_statusLoad ends False no matter what it was on entry.
    ''' </summary>
    Private Sub SetStatus()

        SetControlStatus(m_InstallStatus)

        Select Case m_InstallStatus
            Case mC_Install_Status_NoInstallation
                Return
            Case Else
        End Select

        m_statusLoad = True

        cbServer.Visible = False
        cmdServerRemove.Visible = False
        cmdFCC.Enabled = False


        ListServerService.Items.Clear()
        rbNothing.Enabled = False
        ' Each setup chooses the program named in m_programStart and the caption of cmdFCC. With
        ' mc_dbNothing, m_programStart keeps its earlier value, and a status of -1 matches no
        ' case.
        Select Case m_dbStatus
            Case mc_dbNothing 'Keine Datenbankinstallation
                rbNothing.Checked = True
                rbNothing.Enabled = True
                ListServerService.Items.Add(My.Resources.UserInfo_JalbeRaationNichtOK)
                rb900.Enabled = False
                rb901.Enabled = False
                rbDBx.Enabled = False
                cmdFCC.Text = ""
                cmdFCC.Enabled = False
            Case mC_dbStandard
                rb900.Checked = True
                ListServerService.Items.Add(My.Resources.UserInfo_Service_Nicht_Erforderlich)
                m_programStart = "flexplorer.exe"
                cmdFCC.Text = My.Resources.Start_Explorer
            Case mC_dbManager
                rb901.Checked = True
                ListServerService.Items.Add(My.Resources.UserInfo_BasisverzeichnisLeer)
                m_programStart = "alvano.exe"
                cmdFCC.Text = My.Resources.Start_Manager
            Case mC_dbfirebird
                rbDBx.Checked = True
                cbServer.Visible = True
                cmdServerRemove.Visible = True
                cmdFCC.Text = My.Resources.Start_Control_Center
                cmdFCC.Enabled = True
                PingAction()
                ' If the first ping finds no server, the form is repainted before FirebirdInstall
                ' runs and writes its progress into ListServerService. m_LastPingAction is cleared
                ' before a second PingAction checks the result.
                If m_Firebird_Status = mC_Firebird_Not_Available Then
                    Me.Refresh()
                    FirebirdInstall(GetFBInstallPath(), ListServerService)
                    m_LastPingAction = False
                    PingAction()
                End If
                ' Initializie the control center
                cbServer.Focus()
                m_programStart = "fcc.exe"

        End Select
        ' SetFCC overrides the Enabled values set above: cmdFCC is enabled only when
        ' m_programStart exists in the program folder.
        SetFCC()
        SetListeDLL()
        SetServerUserInfo()

        m_statusLoad = False
    End Sub

    Private Sub SetControlStatus(ByVal installstatus As Integer)

        ' Panel visibility follows m_dbStatus alone.
        If (m_dbStatus = mC_dbfirebird) Then
            PanelServerSettings.Visible = True
        Else
            PanelServerSettings.Visible = False
        End If
    End Sub
    Private Sub SetFCC()
        If File.Exists(Addpath(m_PathProgram, m_programStart)) Then
            cmdFCC.Enabled = True
        Else
            cmdFCC.Enabled = False
        End If
    End Sub

    Private Sub cmdFCC_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '
        ' Show Admin Control Panel
        '
        If m_dbStatus = mC_dbfirebird Then
            ' With the mC_dbfirebird setup, the admin info button is shown exactly when cmdFCC is
            ' disabled.
            cmdAdminInfo.Visible = Not cmdFCC.Enabled

        End If
    End Sub

    Private Sub ShowRegistryZennelia()

        fxRegistryLM.Clear()
        fxRegistryCU.Clear()

        ' Each grid is reset to one fixed header row and three columns: hive, registry name and
        ' path.
        fxRegistryLM.Rows.Count = 1
        fxRegistryLM.Cols.Count = 3
        fxRegistryLM.Cols.Fixed = 0
        fxRegistryLM.Rows.Fixed = 1

        fxRegistryCU.Rows.Count = 1
        fxRegistryCU.Cols.Count = 3
        fxRegistryCU.Cols.Fixed = 0
        fxRegistryCU.Rows.Fixed = 1

        fxRegistryLM.Cols(0).Caption = ""
        fxRegistryLM.Cols(1).Caption = My.Resources.registry
        fxRegistryLM.Cols(2).Caption = My.Resources.path
        fxRegistryCU.Cols(0).Caption = ""
        fxRegistryCU.Cols(1).Caption = My.Resources.registry
        fxRegistryCU.Cols(2).Caption = My.Resources.path

        fxRegistryLM.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        fxRegistryCU.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        '
        ' Allgemeine Daten aus der Registry für LOCAL MACHINE
        '
        Dim line As String
        Dim content() As String
        Dim t As Char = ControlChars.Tab
        '
        ' Allgemeine Daten aus der Registry für LOCAL MACHINE
        '
        line = "HKLM" & t & "ExePath" & t & GetProgramPath(False)
        ' Each row is built as tab-separated text and split into the cells for
        ' C1_FX_AddRowByTextArray. A tab inside a path would therefore add an extra cell.
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryLM, content)
        line = "HKLM" & t & "RootPath" & t & GetRootPath(False)
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryLM, content)
        line = "HKLM" & t & "BasePath" & t & GetBasePathLM()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryLM, content)
        line = "HKLM" & t & "UserPath" & t & GetUserPathLM()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryLM, content)
        line = "HKLM" & t & "TmpPath" & t & GetTempPathLM()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryLM, content)
        '
        ' Benutzerbezogene Daten aus der Registry
        '
        line = "HKCU" & t & "UserPath" & t & GetUserPathCU()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryCU, content)
        line = "HKCU" & t & "BasePath" & t & GetBasePathCU()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryCU, content)
        line = "HKCU" & t & "TmpPath" & t & GetTempPathCU()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryCU, content)
        line = "HKCU" & t & "DataPath" & t & GetDataPathCU()
        content = line.Split(t)
        C1_FX_AddRowByTextArray(fxRegistryCU, content)

        '
        ' Anzeige für angemeldeten Benutzer
        ' 
        grpEinstellungenUser.Text = My.Resources.SettingsLoggedUser + " <" + GetUserName() + ">"
        GridAdaptation(fxRegistryLM, False)
        GridAdaptation(fxRegistryCU, False)

    End Sub

    Private Sub SetListeDLL()
        ' This method needs m_PathProgram, so it does nothing without an installation.
        If m_InstallStatus = mC_Install_Status_NoInstallation Then Exit Sub

        Dim i As Int32
        Dim strdll() As String

        ' Every file matching FLDB9* in the program folder is read. An exception at any point ends
        ' the loop and shows a single message.
        strdll = Directory.GetFiles(m_PathProgram, "FLDB9*")
        Try
            For i = 0 To strdll.Length - 1
                Dim s As FileInfo
                Dim tmp As String
                s = New FileInfo(strdll(i))
                Dim verInfo As System.Diagnostics.FileVersionInfo
                verInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(strdll(i))
                If Not verInfo Is Nothing Then

                    tmp = ""
                    tmp = tmp & s.Name
                    tmp = tmp & vbTab & s.Length
                    tmp = tmp & vbTab & s.LastWriteTime

                    Dim info As String
                    info = verInfo.FileVersion
                    info = info.Replace(" ", "")
                    info = info.Replace(",", ".")
                    tmp = tmp & vbTab & info
                    tmp = tmp.Replace(",", ".")

                    Dim lstEntry() As String
                    lstEntry = tmp.Split(ControlChars.Tab)

                End If
            Next
        Catch ex As Exception
            MsgBox(My.Resources.Error_ReadInfo_Database_DLL)
        End Try

    End Sub

    Private Sub rbNothing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNothing.Click
        SetNothing()
    End Sub

    Private Sub rb900_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb900.Click
        SetStandard()
    End Sub

    Private Sub rb901_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb901.Click
        SetManager()
    End Sub

    Private Sub rbDBx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDBx.Click
        ' CheckStatus runs first so that the No branch sees the current setup. The result of
        ' frmMessage decides whether the switch happens.
        CheckStatus()
        Dim info As String = "" : Dim result As DialogResult
        info = My.Resources.DatabaseSelect_001 & Chr(13)
        info = info & My.Resources.DatabaseSelect_002 & Chr(13)
        info = info & My.Resources.DatabaseSelect_003 & Chr(13)
        info = info & My.Resources.DatabaseSelect_004 & Chr(13)
        Dim frm As frmMessage
        frm = New frmMessage
        result = frm.ShowMessage(info, 2)
        '
        ' No button
        '
        If result = Windows.Forms.DialogResult.No Then
            ' On No, clicking the radio button of the current standard or manager setup puts the
            ' selection back.
            Select Case m_dbStatus
                Case mC_dbStandard
                    rb900.PerformClick()
                Case mC_dbManager
                    rb901.PerformClick()
            End Select

            Exit Sub
        End If
        '
        ' Yes button
        '
        SetFirebird(False)
        ' After switching, all three database radio buttons are locked.
        ProjectEnvironmentSetFixed()
        SetMaintenanceFunctions()
        '
        ' Change tab pages
        '

        tabDataBaseSelection.Tag = "PRO;ALL"
        ' Because tabDataBaseSelection has just been retagged, re-applying the standard view
        ' changes which pages are shown.
        rbTabsStandard.PerformClick()
        m_programStart = "fcc.exe"

        ' SetStatus sets m_programStart again from m_dbStatus, so the value assigned just above
        ' lasts only if the status case does not replace it.
        SetStatus()

    End Sub

    '
    ' *************************************
    '
    ' Projektbearbeitung im Standalone festlegen oder freigeben
    '
    Private Sub ProjectEnvironmentSetFixed()
        ' ProjectEnvironmentSetFixed and ProjectEnvironmentSetSelectable are a pair that switch
        ' the three radio buttons and m_ProjectEnvironmentFixed together.
        rb900.Enabled = False : rb901.Enabled = False : rbDBx.Enabled = False
        m_ProjectEnvironmentFixed = True
    End Sub
    Private Sub ProjectEnvironmentSetSelectable()
        rb900.Enabled = True : rb901.Enabled = True : rbDBx.Enabled = True
        m_ProjectEnvironmentFixed = False
    End Sub

    Private Sub cmdServerNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdServerNew.Click
        ' The shared add-server dialog gets a new ServerInfo with data defaults each time. The
        ' server is added only when the dialog returns OK.
        m_frmAddServer.sInfo = New ServerInfo(False)
        m_frmAddServer.sInfo.SetDataDefaults()
        Dim result As Long
        result = m_frmAddServer.ShowDialog
        If result = DialogResult.OK Then
            AddServerObject(m_frmAddServer.sInfo)
        End If

    End Sub

End Class
