Partial Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogFull))
        Me.FLDBListe = New System.Windows.Forms.OpenFileDialog()
        Me.popupProcess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.processClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.processKill = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusLine = New System.Windows.Forms.StatusStrip()
        Me.StatusTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.FolderSet = New System.Windows.Forms.FolderBrowserDialog()
        Me.C1Status = New C1.Win.C1Ribbon.C1StatusBar()
        Me.c1StatusTime = New C1.Win.C1Ribbon.RibbonLabel()
        Me.C1RemarkLeft = New C1.Win.C1Ribbon.RibbonLabel()
        Me.C1StatusProgressBar = New C1.Win.C1Ribbon.RibbonProgressBar()
        Me.c1StatusInfoRight = New C1.Win.C1Ribbon.RibbonLabel()
        Me.cmdExit = New C1.Win.C1Ribbon.RibbonButton()
        Me.C1Ribbon1 = New C1.Win.C1Ribbon.C1Ribbon()
        Me.RibbonApplicationMenu1 = New C1.Win.C1Ribbon.RibbonApplicationMenu()
        Me.AppMenuConfigHelp = New C1.Win.C1Ribbon.RibbonButton()
        Me.AppMenuHTMZenneliaService = New C1.Win.C1Ribbon.RibbonButton()
        Me.AppMenuHTMZenneliaHome = New C1.Win.C1Ribbon.RibbonButton()
        Me.AppMenuColorBlue = New C1.Win.C1Ribbon.RibbonButton()
        Me.AppMenuLayoutSilver = New C1.Win.C1Ribbon.RibbonButton()
        Me.RibbonConfigToolBar1 = New C1.Win.C1Ribbon.RibbonConfigToolBar()
        Me.RibbonQat1 = New C1.Win.C1Ribbon.RibbonQat()
        Me.popUpAssembly = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popupAssemblyRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.popupAssemblyRemoveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.PicMain = New System.Windows.Forms.PictureBox()
        Me.TimerBasicInstallation = New System.Windows.Forms.Timer(Me.components)
        Me.popupService = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.serviceStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.serviceStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerSeconds = New System.Windows.Forms.Timer(Me.components)
        Me.tabDatabaseServer = New C1.Win.C1Command.C1DockingTabPage()
        Me.messageFirebirdInstall = New System.Windows.Forms.ListBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdFBStatus = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdFBInstallPath = New System.Windows.Forms.Button()
        Me.txFBInstallPath = New System.Windows.Forms.TextBox()
        Me.grpFBService = New System.Windows.Forms.GroupBox()
        Me.rbFBServiceStop = New System.Windows.Forms.RadioButton()
        Me.rbFBServiceStart = New System.Windows.Forms.RadioButton()
        Me.grpFBServer = New System.Windows.Forms.GroupBox()
        Me.rbFBServerRemove = New System.Windows.Forms.RadioButton()
        Me.rbFBServerInstall = New System.Windows.Forms.RadioButton()
        Me.tabEnvironment = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpEinstellungenUser = New System.Windows.Forms.GroupBox()
        Me.fxRegistryCU = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.popupSetRegistry = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ppRegEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ppRegistryOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ppExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdDialogRegSettingsCU = New System.Windows.Forms.Button()
        Me.grpEinstellungenBasis = New System.Windows.Forms.GroupBox()
        Me.fxRegistryLM = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpProjectAdmin = New System.Windows.Forms.GroupBox()
        Me.rb901 = New System.Windows.Forms.RadioButton()
        Me.rb900 = New System.Windows.Forms.RadioButton()
        Me.rbNothing = New System.Windows.Forms.RadioButton()
        Me.rbDBx = New System.Windows.Forms.RadioButton()
        Me.tabSystem = New C1.Win.C1Command.C1DockingTabPage()
        Me.PanelGACInfo = New System.Windows.Forms.Panel()
        Me.txVarious7 = New System.Windows.Forms.TextBox()
        Me.lbVariousH7 = New System.Windows.Forms.Label()
        Me.txVarious5 = New System.Windows.Forms.TextBox()
        Me.lbVariousH5 = New System.Windows.Forms.Label()
        Me.txVarious6 = New System.Windows.Forms.TextBox()
        Me.txVarious4 = New System.Windows.Forms.TextBox()
        Me.txVarious3 = New System.Windows.Forms.TextBox()
        Me.txVarious2 = New System.Windows.Forms.TextBox()
        Me.txVarious1 = New System.Windows.Forms.TextBox()
        Me.lbVariousH6 = New System.Windows.Forms.Label()
        Me.lbVariousH4 = New System.Windows.Forms.Label()
        Me.lbVariousH3 = New System.Windows.Forms.Label()
        Me.lbVariousH2 = New System.Windows.Forms.Label()
        Me.lbVariousH1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbShowVariousAll = New System.Windows.Forms.RadioButton()
        Me.rbShowVariousFRILOonly = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbShowDisk = New System.Windows.Forms.RadioButton()
        Me.rdShowServices = New System.Windows.Forms.RadioButton()
        Me.rdShowProcesses = New System.Windows.Forms.RadioButton()
        Me.rdShowAssemblies = New System.Windows.Forms.RadioButton()
        Me.grpVarious = New System.Windows.Forms.GroupBox()
        Me.fxShowVarious = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tabPrograms = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpProgramme = New System.Windows.Forms.GroupBox()
        Me.fxProgramme = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.chkVersion = New System.Windows.Forms.CheckBox()
        Me.rbListPRG = New System.Windows.Forms.RadioButton()
        Me.rbListDLL = New System.Windows.Forms.RadioButton()
        Me.tabMaintenance = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpFunktionen = New System.Windows.Forms.GroupBox()
        Me.ListBoxFunctions = New System.Windows.Forms.ListBox()
        Me.grpDummy = New System.Windows.Forms.GroupBox()
        Me.ListBoxProzessorInfo = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.userInfo_Maintenance = New System.Windows.Forms.ListBox()
        Me.grpCFG = New System.Windows.Forms.GroupBox()
        Me.lbCheckCFGInfo = New System.Windows.Forms.Label()
        Me.cmdDeleteCFG = New System.Windows.Forms.Button()
        Me.chkListCFG = New System.Windows.Forms.CheckedListBox()
        Me.chkCFGRemoveAll = New System.Windows.Forms.CheckBox()
        Me.tabDataBaseSelection = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.userInfo_CurrentServer = New System.Windows.Forms.ListBox()
        Me.panelServerService = New System.Windows.Forms.GroupBox()
        Me.cmdAdminInfo = New System.Windows.Forms.Button()
        Me.ListServerService = New System.Windows.Forms.ListBox()
        Me.groupBoxDBServerSelect = New System.Windows.Forms.GroupBox()
        Me.PanelServerSettings = New System.Windows.Forms.Panel()
        Me.cmdServerPDFInfo = New System.Windows.Forms.Button()
        Me.cmdServerCheck = New System.Windows.Forms.Button()
        Me.cbServer = New System.Windows.Forms.ComboBox()
        Me.cmdServerEdit = New System.Windows.Forms.Button()
        Me.chkFirebirdCreateDelete = New System.Windows.Forms.CheckBox()
        Me.cmdServerNew = New System.Windows.Forms.Button()
        Me.cmdServerRemove = New System.Windows.Forms.Button()
        Me.lbServerSelection = New System.Windows.Forms.Label()
        Me.tbc = New C1.Win.C1Command.C1DockingTab()
        Me.tabStart = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpBackup = New System.Windows.Forms.GroupBox()
        Me.cmdBackupSearchMulti = New System.Windows.Forms.Button()
        Me.cmdBackupShowList = New System.Windows.Forms.Button()
        Me.lbBackupStatus = New System.Windows.Forms.Label()
        Me.cmdBackupSearchFolder = New System.Windows.Forms.Button()
        Me.comboBackup = New System.Windows.Forms.ComboBox()
        Me.cmdBackupRemove = New System.Windows.Forms.Button()
        Me.cmdBackupActivate = New System.Windows.Forms.Button()
        Me.ContextMenuBackup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ppBackupActivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ppBackupMergeToCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.userInfo_Standard = New System.Windows.Forms.ListBox()
        Me.grpAuswahlFunktionen = New System.Windows.Forms.GroupBox()
        Me.rbTabsAll = New System.Windows.Forms.RadioButton()
        Me.rbTabsStandard = New System.Windows.Forms.RadioButton()
        Me.PanelActiveInstallation = New System.Windows.Forms.GroupBox()
        Me.cmdGalnoRio = New System.Windows.Forms.Button()
        Me.userInfo_ActiveInstallation = New System.Windows.Forms.ListBox()
        Me.cmdFCC = New System.Windows.Forms.Button()
        Me.TimerExit = New System.Windows.Forms.Timer(Me.components)
        Me.grpBackupInit = New System.Windows.Forms.GroupBox()
        Me.cmdBackupVisible = New System.Windows.Forms.Button()
        Me.lbBackupVisible = New System.Windows.Forms.Label()
        Me.grpDiagnostic = New System.Windows.Forms.GroupBox()
        Me.cmdDiagnostic_ShowProtocol = New System.Windows.Forms.Button()
        Me.cmdDiagnostic_MailToZennelia = New System.Windows.Forms.Button()
        Me.cmdDiagnostic_Show = New System.Windows.Forms.Button()
        Me.TimerProgress = New System.Windows.Forms.Timer(Me.components)
        Me.popupProcess.SuspendLayout()
        CType(Me.C1Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popUpAssembly.SuspendLayout()
        CType(Me.PicMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupService.SuspendLayout()
        Me.tabDatabaseServer.SuspendLayout()
        Me.grpFBService.SuspendLayout()
        Me.grpFBServer.SuspendLayout()
        Me.tabEnvironment.SuspendLayout()
        Me.grpEinstellungenUser.SuspendLayout()
        CType(Me.fxRegistryCU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupSetRegistry.SuspendLayout()
        Me.grpEinstellungenBasis.SuspendLayout()
        CType(Me.fxRegistryLM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProjectAdmin.SuspendLayout()
        Me.tabSystem.SuspendLayout()
        Me.PanelGACInfo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpVarious.SuspendLayout()
        CType(Me.fxShowVarious, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrograms.SuspendLayout()
        Me.grpProgramme.SuspendLayout()
        CType(Me.fxProgramme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMaintenance.SuspendLayout()
        Me.grpFunktionen.SuspendLayout()
        Me.grpDummy.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpCFG.SuspendLayout()
        Me.tabDataBaseSelection.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.panelServerService.SuspendLayout()
        Me.groupBoxDBServerSelect.SuspendLayout()
        Me.PanelServerSettings.SuspendLayout()
        CType(Me.tbc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbc.SuspendLayout()
        Me.tabStart.SuspendLayout()
        Me.grpBackup.SuspendLayout()
        Me.ContextMenuBackup.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpAuswahlFunktionen.SuspendLayout()
        Me.PanelActiveInstallation.SuspendLayout()
        Me.grpBackupInit.SuspendLayout()
        Me.grpDiagnostic.SuspendLayout()
        Me.SuspendLayout()
        '
        'FLDBListe
        '
        Me.FLDBListe.FileName = "OpenFileDialog1"
        '
        'popupProcess
        '
        Me.popupProcess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.processClose, Me.processKill})
        Me.popupProcess.Name = "popupProcess"
        resources.ApplyResources(Me.popupProcess, "popupProcess")
        '
        'processClose
        '
        Me.processClose.Name = "processClose"
        resources.ApplyResources(Me.processClose, "processClose")
        '
        'processKill
        '
        Me.processKill.Name = "processKill"
        resources.ApplyResources(Me.processKill, "processKill")
        '
        'StatusLine
        '
        resources.ApplyResources(Me.StatusLine, "StatusLine")
        Me.StatusLine.Name = "StatusLine"
        Me.StatusLine.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusLine.SizingGrip = False
        '
        'StatusTime
        '
        Me.StatusTime.Name = "StatusTime"
        resources.ApplyResources(Me.StatusTime, "StatusTime")
        Me.StatusTime.Spring = True
        '
        'StatusInfo
        '
        Me.StatusInfo.Name = "StatusInfo"
        resources.ApplyResources(Me.StatusInfo, "StatusInfo")
        Me.StatusInfo.Spring = True
        '
        'StatusProgress
        '
        Me.StatusProgress.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.StatusProgress.Name = "StatusProgress"
        resources.ApplyResources(Me.StatusProgress, "StatusProgress")
        Me.StatusProgress.Step = 1
        Me.StatusProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'C1Status
        '
        Me.C1Status.LeftPaneItems.Add(Me.c1StatusTime)
        Me.C1Status.LeftPaneItems.Add(Me.C1RemarkLeft)
        Me.C1Status.LeftPaneItems.Add(Me.C1StatusProgressBar)
        Me.C1Status.LeftPaneItems.Add(Me.c1StatusInfoRight)
        Me.C1Status.Name = "C1Status"
        Me.C1Status.RightPaneItems.Add(Me.cmdExit)
        '
        'c1StatusTime
        '
        Me.c1StatusTime.Name = "c1StatusTime"
        resources.ApplyResources(Me.c1StatusTime, "c1StatusTime")
        '
        'C1RemarkLeft
        '
        Me.C1RemarkLeft.Name = "C1RemarkLeft"
        '
        'C1StatusProgressBar
        '
        Me.C1StatusProgressBar.Name = "C1StatusProgressBar"
        Me.C1StatusProgressBar.Visible = False
        '
        'c1StatusInfoRight
        '
        Me.c1StatusInfoRight.Name = "c1StatusInfoRight"
        Me.c1StatusInfoRight.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.Name = "cmdExit"
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        '
        'C1Ribbon1
        '
        Me.C1Ribbon1.ApplicationMenuHolder = Me.RibbonApplicationMenu1
        Me.C1Ribbon1.ConfigToolBarHolder = Me.RibbonConfigToolBar1
        Me.C1Ribbon1.Name = "C1Ribbon1"
        Me.C1Ribbon1.QatHolder = Me.RibbonQat1
        '
        'RibbonApplicationMenu1
        '
        resources.ApplyResources(Me.RibbonApplicationMenu1, "RibbonApplicationMenu1")
        Me.RibbonApplicationMenu1.LargeImage = My.Resources.Resources.Zennelia_Logo
        Me.RibbonApplicationMenu1.LeftPaneItems.Add(Me.AppMenuConfigHelp)
        Me.RibbonApplicationMenu1.LeftPaneItems.Add(Me.AppMenuHTMZenneliaService)
        Me.RibbonApplicationMenu1.LeftPaneItems.Add(Me.AppMenuHTMZenneliaHome)
        Me.RibbonApplicationMenu1.LeftPaneItems.Add(Me.AppMenuColorBlue)
        Me.RibbonApplicationMenu1.LeftPaneItems.Add(Me.AppMenuLayoutSilver)
        Me.RibbonApplicationMenu1.Name = "RibbonApplicationMenu1"
        '
        'AppMenuConfigHelp
        '
        Me.AppMenuConfigHelp.Name = "AppMenuConfigHelp"
        Me.AppMenuConfigHelp.SmallImage = My.Resources.Resources.book
        resources.ApplyResources(Me.AppMenuConfigHelp, "AppMenuConfigHelp")
        '
        'AppMenuHTMZenneliaService
        '
        Me.AppMenuHTMZenneliaService.Name = "AppMenuHTMZenneliaService"
        Me.AppMenuHTMZenneliaService.SmallImage = My.Resources.Resources.Internet
        resources.ApplyResources(Me.AppMenuHTMZenneliaService, "AppMenuHTMZenneliaService")
        '
        'AppMenuHTMZenneliaHome
        '
        Me.AppMenuHTMZenneliaHome.Name = "AppMenuHTMZenneliaHome"
        Me.AppMenuHTMZenneliaHome.SmallImage = My.Resources.Resources.Internet
        resources.ApplyResources(Me.AppMenuHTMZenneliaHome, "AppMenuHTMZenneliaHome")
        '
        'AppMenuColorBlue
        '
        Me.AppMenuColorBlue.Name = "AppMenuColorBlue"
        Me.AppMenuColorBlue.SmallImage = My.Resources.Resources.LayoutOfficeBlue
        resources.ApplyResources(Me.AppMenuColorBlue, "AppMenuColorBlue")
        '
        'AppMenuLayoutSilver
        '
        Me.AppMenuLayoutSilver.Name = "AppMenuLayoutSilver"
        Me.AppMenuLayoutSilver.SmallImage = My.Resources.Resources.LayoutOfficeSilver
        resources.ApplyResources(Me.AppMenuLayoutSilver, "AppMenuLayoutSilver")
        '
        'RibbonConfigToolBar1
        '
        Me.RibbonConfigToolBar1.Name = "RibbonConfigToolBar1"
        '
        'RibbonQat1
        '
        Me.RibbonQat1.Name = "RibbonQat1"
        Me.RibbonQat1.Visible = False
        '
        'popUpAssembly
        '
        Me.popUpAssembly.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popupAssemblyRemove, Me.popupAssemblyRemoveAll})
        Me.popUpAssembly.Name = "popUpAssembly"
        resources.ApplyResources(Me.popUpAssembly, "popUpAssembly")
        '
        'popupAssemblyRemove
        '
        Me.popupAssemblyRemove.Name = "popupAssemblyRemove"
        resources.ApplyResources(Me.popupAssemblyRemove, "popupAssemblyRemove")
        '
        'popupAssemblyRemoveAll
        '
        Me.popupAssemblyRemoveAll.Name = "popupAssemblyRemoveAll"
        resources.ApplyResources(Me.popupAssemblyRemoveAll, "popupAssemblyRemoveAll")
        '
        'PicMain
        '
        resources.ApplyResources(Me.PicMain, "PicMain")
        Me.PicMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicMain.Name = "PicMain"
        Me.PicMain.TabStop = False
        '
        'TimerBasicInstallation
        '
        Me.TimerBasicInstallation.Interval = 2500
        '
        'popupService
        '
        Me.popupService.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.serviceStart, Me.serviceStop})
        Me.popupService.Name = "popupService"
        resources.ApplyResources(Me.popupService, "popupService")
        '
        'serviceStart
        '
        Me.serviceStart.Name = "serviceStart"
        resources.ApplyResources(Me.serviceStart, "serviceStart")
        '
        'serviceStop
        '
        Me.serviceStop.Name = "serviceStop"
        resources.ApplyResources(Me.serviceStop, "serviceStop")
        '
        'TimerSeconds
        '
        Me.TimerSeconds.Interval = 200
        '
        'tabDatabaseServer
        '
        Me.tabDatabaseServer.Controls.Add(Me.messageFirebirdInstall)
        Me.tabDatabaseServer.Controls.Add(Me.Label10)
        Me.tabDatabaseServer.Controls.Add(Me.cmdFBStatus)
        Me.tabDatabaseServer.Controls.Add(Me.Label9)
        Me.tabDatabaseServer.Controls.Add(Me.cmdFBInstallPath)
        Me.tabDatabaseServer.Controls.Add(Me.txFBInstallPath)
        Me.tabDatabaseServer.Controls.Add(Me.grpFBService)
        Me.tabDatabaseServer.Controls.Add(Me.grpFBServer)
        resources.ApplyResources(Me.tabDatabaseServer, "tabDatabaseServer")
        Me.tabDatabaseServer.Name = "tabDatabaseServer"
        Me.tabDatabaseServer.Tag = "FL_DataBaseServer"
        '
        'messageFirebirdInstall
        '
        Me.messageFirebirdInstall.BackColor = System.Drawing.Color.Ivory
        Me.messageFirebirdInstall.ForeColor = System.Drawing.Color.SteelBlue
        Me.messageFirebirdInstall.FormattingEnabled = True
        resources.ApplyResources(Me.messageFirebirdInstall, "messageFirebirdInstall")
        Me.messageFirebirdInstall.Name = "messageFirebirdInstall"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Label10.Name = "Label10"
        '
        'cmdFBStatus
        '
        resources.ApplyResources(Me.cmdFBStatus, "cmdFBStatus")
        Me.cmdFBStatus.Name = "cmdFBStatus"
        Me.cmdFBStatus.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Label9.Name = "Label9"
        '
        'cmdFBInstallPath
        '
        Me.cmdFBInstallPath.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdFBInstallPath, "cmdFBInstallPath")
        Me.cmdFBInstallPath.Name = "cmdFBInstallPath"
        Me.cmdFBInstallPath.UseVisualStyleBackColor = True
        '
        'txFBInstallPath
        '
        Me.txFBInstallPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txFBInstallPath, "txFBInstallPath")
        Me.txFBInstallPath.Name = "txFBInstallPath"
        Me.txFBInstallPath.ReadOnly = True
        '
        'grpFBService
        '
        Me.grpFBService.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.grpFBService.Controls.Add(Me.rbFBServiceStop)
        Me.grpFBService.Controls.Add(Me.rbFBServiceStart)
        resources.ApplyResources(Me.grpFBService, "grpFBService")
        Me.grpFBService.Name = "grpFBService"
        Me.grpFBService.TabStop = False
        '
        'rbFBServiceStop
        '
        resources.ApplyResources(Me.rbFBServiceStop, "rbFBServiceStop")
        Me.rbFBServiceStop.Name = "rbFBServiceStop"
        Me.rbFBServiceStop.TabStop = True
        Me.rbFBServiceStop.UseVisualStyleBackColor = True
        '
        'rbFBServiceStart
        '
        resources.ApplyResources(Me.rbFBServiceStart, "rbFBServiceStart")
        Me.rbFBServiceStart.Name = "rbFBServiceStart"
        Me.rbFBServiceStart.TabStop = True
        Me.rbFBServiceStart.UseVisualStyleBackColor = True
        '
        'grpFBServer
        '
        Me.grpFBServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.grpFBServer.Controls.Add(Me.rbFBServerRemove)
        Me.grpFBServer.Controls.Add(Me.rbFBServerInstall)
        resources.ApplyResources(Me.grpFBServer, "grpFBServer")
        Me.grpFBServer.Name = "grpFBServer"
        Me.grpFBServer.TabStop = False
        '
        'rbFBServerRemove
        '
        resources.ApplyResources(Me.rbFBServerRemove, "rbFBServerRemove")
        Me.rbFBServerRemove.Name = "rbFBServerRemove"
        Me.rbFBServerRemove.TabStop = True
        Me.rbFBServerRemove.UseVisualStyleBackColor = True
        '
        'rbFBServerInstall
        '
        resources.ApplyResources(Me.rbFBServerInstall, "rbFBServerInstall")
        Me.rbFBServerInstall.Name = "rbFBServerInstall"
        Me.rbFBServerInstall.TabStop = True
        Me.rbFBServerInstall.UseVisualStyleBackColor = True
        '
        'tabEnvironment
        '
        Me.tabEnvironment.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabEnvironment.Controls.Add(Me.grpEinstellungenUser)
        Me.tabEnvironment.Controls.Add(Me.grpEinstellungenBasis)
        resources.ApplyResources(Me.tabEnvironment, "tabEnvironment")
        Me.tabEnvironment.Name = "tabEnvironment"
        Me.tabEnvironment.TabBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabEnvironment.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabEnvironment.Tag = "FL_Environment"
        '
        'grpEinstellungenUser
        '
        Me.grpEinstellungenUser.Controls.Add(Me.fxRegistryCU)
        Me.grpEinstellungenUser.Controls.Add(Me.cmdDialogRegSettingsCU)
        resources.ApplyResources(Me.grpEinstellungenUser, "grpEinstellungenUser")
        Me.grpEinstellungenUser.Name = "grpEinstellungenUser"
        Me.grpEinstellungenUser.TabStop = False
        '
        'fxRegistryCU
        '
        Me.fxRegistryCU.AllowEditing = False
        Me.fxRegistryCU.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxRegistryCU.AutoClipboard = True
        Me.fxRegistryCU.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxRegistryCU, "fxRegistryCU")
        Me.fxRegistryCU.ContextMenuStrip = Me.popupSetRegistry
        Me.fxRegistryCU.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxRegistryCU.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.fxRegistryCU.Name = "fxRegistryCU"
        Me.fxRegistryCU.Rows.Count = 1
        Me.fxRegistryCU.Rows.DefaultSize = 16
        Me.fxRegistryCU.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Both
        Me.fxRegistryCU.StyleInfo = resources.GetString("fxRegistryCU.StyleInfo")
        '
        'popupSetRegistry
        '
        Me.popupSetRegistry.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ppRegEdit, Me.ppRegistryOpen, Me.ppExplorer})
        Me.popupSetRegistry.Name = "popupSetRegistry"
        resources.ApplyResources(Me.popupSetRegistry, "popupSetRegistry")
        '
        'ppRegEdit
        '
        Me.ppRegEdit.Name = "ppRegEdit"
        resources.ApplyResources(Me.ppRegEdit, "ppRegEdit")
        '
        'ppRegistryOpen
        '
        Me.ppRegistryOpen.Name = "ppRegistryOpen"
        resources.ApplyResources(Me.ppRegistryOpen, "ppRegistryOpen")
        '
        'ppExplorer
        '
        Me.ppExplorer.Name = "ppExplorer"
        resources.ApplyResources(Me.ppExplorer, "ppExplorer")
        '
        'cmdDialogRegSettingsCU
        '
        resources.ApplyResources(Me.cmdDialogRegSettingsCU, "cmdDialogRegSettingsCU")
        Me.cmdDialogRegSettingsCU.Name = "cmdDialogRegSettingsCU"
        Me.cmdDialogRegSettingsCU.UseVisualStyleBackColor = True
        '
        'grpEinstellungenBasis
        '
        Me.grpEinstellungenBasis.Controls.Add(Me.fxRegistryLM)
        resources.ApplyResources(Me.grpEinstellungenBasis, "grpEinstellungenBasis")
        Me.grpEinstellungenBasis.Name = "grpEinstellungenBasis"
        Me.grpEinstellungenBasis.TabStop = False
        '
        'fxRegistryLM
        '
        Me.fxRegistryLM.AllowEditing = False
        Me.fxRegistryLM.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxRegistryLM.AutoClipboard = True
        Me.fxRegistryLM.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxRegistryLM, "fxRegistryLM")
        Me.fxRegistryLM.ContextMenuStrip = Me.popupSetRegistry
        Me.fxRegistryLM.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxRegistryLM.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.fxRegistryLM.Name = "fxRegistryLM"
        Me.fxRegistryLM.Rows.Count = 1
        Me.fxRegistryLM.Rows.DefaultSize = 16
        Me.fxRegistryLM.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Both
        Me.fxRegistryLM.StyleInfo = resources.GetString("fxRegistryLM.StyleInfo")
        '
        'grpProjectAdmin
        '
        Me.grpProjectAdmin.Controls.Add(Me.rb901)
        Me.grpProjectAdmin.Controls.Add(Me.rb900)
        Me.grpProjectAdmin.Controls.Add(Me.rbNothing)
        Me.grpProjectAdmin.Controls.Add(Me.rbDBx)
        resources.ApplyResources(Me.grpProjectAdmin, "grpProjectAdmin")
        Me.grpProjectAdmin.Name = "grpProjectAdmin"
        Me.grpProjectAdmin.TabStop = False
        '
        'rb901
        '
        resources.ApplyResources(Me.rb901, "rb901")
        Me.rb901.ForeColor = System.Drawing.Color.DarkBlue
        Me.rb901.Name = "rb901"
        Me.rb901.TabStop = True
        Me.rb901.UseVisualStyleBackColor = True
        '
        'rb900
        '
        resources.ApplyResources(Me.rb900, "rb900")
        Me.rb900.ForeColor = System.Drawing.Color.DarkBlue
        Me.rb900.Name = "rb900"
        Me.rb900.TabStop = True
        Me.rb900.UseVisualStyleBackColor = True
        '
        'rbNothing
        '
        resources.ApplyResources(Me.rbNothing, "rbNothing")
        Me.rbNothing.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbNothing.Name = "rbNothing"
        Me.rbNothing.TabStop = True
        Me.rbNothing.UseVisualStyleBackColor = True
        '
        'rbDBx
        '
        resources.ApplyResources(Me.rbDBx, "rbDBx")
        Me.rbDBx.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbDBx.Name = "rbDBx"
        Me.rbDBx.TabStop = True
        Me.rbDBx.UseVisualStyleBackColor = True
        '
        'tabSystem
        '
        Me.tabSystem.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabSystem.Controls.Add(Me.PanelGACInfo)
        Me.tabSystem.Controls.Add(Me.Panel2)
        Me.tabSystem.Controls.Add(Me.Panel1)
        Me.tabSystem.Controls.Add(Me.grpVarious)
        resources.ApplyResources(Me.tabSystem, "tabSystem")
        Me.tabSystem.Name = "tabSystem"
        Me.tabSystem.TabBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabSystem.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabSystem.Tag = "FL_System"
        '
        'PanelGACInfo
        '
        Me.PanelGACInfo.Controls.Add(Me.txVarious7)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH7)
        Me.PanelGACInfo.Controls.Add(Me.txVarious5)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH5)
        Me.PanelGACInfo.Controls.Add(Me.txVarious6)
        Me.PanelGACInfo.Controls.Add(Me.txVarious4)
        Me.PanelGACInfo.Controls.Add(Me.txVarious3)
        Me.PanelGACInfo.Controls.Add(Me.txVarious2)
        Me.PanelGACInfo.Controls.Add(Me.txVarious1)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH6)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH4)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH3)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH2)
        Me.PanelGACInfo.Controls.Add(Me.lbVariousH1)
        resources.ApplyResources(Me.PanelGACInfo, "PanelGACInfo")
        Me.PanelGACInfo.Name = "PanelGACInfo"
        '
        'txVarious7
        '
        Me.txVarious7.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious7, "txVarious7")
        Me.txVarious7.Name = "txVarious7"
        Me.txVarious7.ReadOnly = True
        '
        'lbVariousH7
        '
        Me.lbVariousH7.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH7, "lbVariousH7")
        Me.lbVariousH7.Name = "lbVariousH7"
        '
        'txVarious5
        '
        Me.txVarious5.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious5, "txVarious5")
        Me.txVarious5.Name = "txVarious5"
        Me.txVarious5.ReadOnly = True
        '
        'lbVariousH5
        '
        Me.lbVariousH5.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH5, "lbVariousH5")
        Me.lbVariousH5.Name = "lbVariousH5"
        '
        'txVarious6
        '
        Me.txVarious6.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious6, "txVarious6")
        Me.txVarious6.Name = "txVarious6"
        Me.txVarious6.ReadOnly = True
        '
        'txVarious4
        '
        Me.txVarious4.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious4, "txVarious4")
        Me.txVarious4.Name = "txVarious4"
        Me.txVarious4.ReadOnly = True
        '
        'txVarious3
        '
        Me.txVarious3.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious3, "txVarious3")
        Me.txVarious3.Name = "txVarious3"
        Me.txVarious3.ReadOnly = True
        '
        'txVarious2
        '
        Me.txVarious2.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious2, "txVarious2")
        Me.txVarious2.Name = "txVarious2"
        Me.txVarious2.ReadOnly = True
        '
        'txVarious1
        '
        Me.txVarious1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txVarious1, "txVarious1")
        Me.txVarious1.Name = "txVarious1"
        Me.txVarious1.ReadOnly = True
        '
        'lbVariousH6
        '
        Me.lbVariousH6.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH6, "lbVariousH6")
        Me.lbVariousH6.Name = "lbVariousH6"
        '
        'lbVariousH4
        '
        Me.lbVariousH4.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH4, "lbVariousH4")
        Me.lbVariousH4.Name = "lbVariousH4"
        '
        'lbVariousH3
        '
        Me.lbVariousH3.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH3, "lbVariousH3")
        Me.lbVariousH3.Name = "lbVariousH3"
        '
        'lbVariousH2
        '
        Me.lbVariousH2.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH2, "lbVariousH2")
        Me.lbVariousH2.Name = "lbVariousH2"
        '
        'lbVariousH1
        '
        Me.lbVariousH1.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.lbVariousH1, "lbVariousH1")
        Me.lbVariousH1.Name = "lbVariousH1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbShowVariousAll)
        Me.Panel2.Controls.Add(Me.rbShowVariousFRILOonly)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'rbShowVariousAll
        '
        resources.ApplyResources(Me.rbShowVariousAll, "rbShowVariousAll")
        Me.rbShowVariousAll.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbShowVariousAll.Name = "rbShowVariousAll"
        Me.rbShowVariousAll.UseVisualStyleBackColor = True
        '
        'rbShowVariousFRILOonly
        '
        resources.ApplyResources(Me.rbShowVariousFRILOonly, "rbShowVariousFRILOonly")
        Me.rbShowVariousFRILOonly.Checked = True
        Me.rbShowVariousFRILOonly.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbShowVariousFRILOonly.Name = "rbShowVariousFRILOonly"
        Me.rbShowVariousFRILOonly.TabStop = True
        Me.rbShowVariousFRILOonly.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbShowDisk)
        Me.Panel1.Controls.Add(Me.rdShowServices)
        Me.Panel1.Controls.Add(Me.rdShowProcesses)
        Me.Panel1.Controls.Add(Me.rdShowAssemblies)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'rbShowDisk
        '
        resources.ApplyResources(Me.rbShowDisk, "rbShowDisk")
        Me.rbShowDisk.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbShowDisk.Name = "rbShowDisk"
        Me.rbShowDisk.UseVisualStyleBackColor = True
        '
        'rdShowServices
        '
        resources.ApplyResources(Me.rdShowServices, "rdShowServices")
        Me.rdShowServices.ForeColor = System.Drawing.Color.DarkBlue
        Me.rdShowServices.Name = "rdShowServices"
        Me.rdShowServices.UseVisualStyleBackColor = True
        '
        'rdShowProcesses
        '
        resources.ApplyResources(Me.rdShowProcesses, "rdShowProcesses")
        Me.rdShowProcesses.ForeColor = System.Drawing.Color.DarkBlue
        Me.rdShowProcesses.Name = "rdShowProcesses"
        Me.rdShowProcesses.UseVisualStyleBackColor = True
        '
        'rdShowAssemblies
        '
        resources.ApplyResources(Me.rdShowAssemblies, "rdShowAssemblies")
        Me.rdShowAssemblies.Checked = True
        Me.rdShowAssemblies.ForeColor = System.Drawing.Color.DarkBlue
        Me.rdShowAssemblies.Name = "rdShowAssemblies"
        Me.rdShowAssemblies.TabStop = True
        Me.rdShowAssemblies.UseVisualStyleBackColor = True
        '
        'grpVarious
        '
        Me.grpVarious.Controls.Add(Me.fxShowVarious)
        Me.grpVarious.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.grpVarious, "grpVarious")
        Me.grpVarious.Name = "grpVarious"
        Me.grpVarious.TabStop = False
        '
        'fxShowVarious
        '
        Me.fxShowVarious.AllowEditing = False
        Me.fxShowVarious.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxShowVarious.AutoClipboard = True
        Me.fxShowVarious.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxShowVarious, "fxShowVarious")
        Me.fxShowVarious.ContextMenuStrip = Me.popupProcess
        Me.fxShowVarious.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxShowVarious.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.fxShowVarious.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fxShowVarious.Name = "fxShowVarious"
        Me.fxShowVarious.Rows.Count = 1
        Me.fxShowVarious.Rows.DefaultSize = 16
        Me.fxShowVarious.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fxShowVarious.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Both
        Me.fxShowVarious.StyleInfo = resources.GetString("fxShowVarious.StyleInfo")
        '
        'tabPrograms
        '
        Me.tabPrograms.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabPrograms.Controls.Add(Me.grpProgramme)
        resources.ApplyResources(Me.tabPrograms, "tabPrograms")
        Me.tabPrograms.Name = "tabPrograms"
        Me.tabPrograms.Tag = "FL_Programs"
        '
        'grpProgramme
        '
        Me.grpProgramme.Controls.Add(Me.fxProgramme)
        Me.grpProgramme.Controls.Add(Me.chkVersion)
        Me.grpProgramme.Controls.Add(Me.rbListPRG)
        Me.grpProgramme.Controls.Add(Me.rbListDLL)
        resources.ApplyResources(Me.grpProgramme, "grpProgramme")
        Me.grpProgramme.Name = "grpProgramme"
        Me.grpProgramme.TabStop = False
        '
        'fxProgramme
        '
        Me.fxProgramme.AllowEditing = False
        Me.fxProgramme.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxProgramme.AutoClipboard = True
        Me.fxProgramme.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxProgramme, "fxProgramme")
        Me.fxProgramme.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxProgramme.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.fxProgramme.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fxProgramme.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fxProgramme.Name = "fxProgramme"
        Me.fxProgramme.Rows.Count = 1
        Me.fxProgramme.Rows.DefaultSize = 16
        Me.fxProgramme.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fxProgramme.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Both
        Me.fxProgramme.StyleInfo = resources.GetString("fxProgramme.StyleInfo")
        '
        'chkVersion
        '
        resources.ApplyResources(Me.chkVersion, "chkVersion")
        Me.chkVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.UseVisualStyleBackColor = False
        '
        'rbListPRG
        '
        resources.ApplyResources(Me.rbListPRG, "rbListPRG")
        Me.rbListPRG.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.rbListPRG.Name = "rbListPRG"
        Me.rbListPRG.UseVisualStyleBackColor = False
        '
        'rbListDLL
        '
        resources.ApplyResources(Me.rbListDLL, "rbListDLL")
        Me.rbListDLL.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.rbListDLL.Name = "rbListDLL"
        Me.rbListDLL.UseVisualStyleBackColor = False
        '
        'tabMaintenance
        '
        Me.tabMaintenance.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabMaintenance.Controls.Add(Me.grpFunktionen)
        Me.tabMaintenance.Controls.Add(Me.grpDummy)
        Me.tabMaintenance.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.tabMaintenance, "tabMaintenance")
        Me.tabMaintenance.Name = "tabMaintenance"
        Me.tabMaintenance.Tag = "FL_Maintenance"
        '
        'grpFunktionen
        '
        Me.grpFunktionen.Controls.Add(Me.ListBoxFunctions)
        resources.ApplyResources(Me.grpFunktionen, "grpFunktionen")
        Me.grpFunktionen.Name = "grpFunktionen"
        Me.grpFunktionen.TabStop = False
        '
        'ListBoxFunctions
        '
        Me.ListBoxFunctions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxFunctions.FormattingEnabled = True
        resources.ApplyResources(Me.ListBoxFunctions, "ListBoxFunctions")
        Me.ListBoxFunctions.Name = "ListBoxFunctions"
        '
        'grpDummy
        '
        Me.grpDummy.Controls.Add(Me.ListBoxProzessorInfo)
        resources.ApplyResources(Me.grpDummy, "grpDummy")
        Me.grpDummy.Name = "grpDummy"
        Me.grpDummy.TabStop = False
        '
        'ListBoxProzessorInfo
        '
        Me.ListBoxProzessorInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxProzessorInfo.FormattingEnabled = True
        resources.ApplyResources(Me.ListBoxProzessorInfo, "ListBoxProzessorInfo")
        Me.ListBoxProzessorInfo.Name = "ListBoxProzessorInfo"
        Me.ListBoxProzessorInfo.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.userInfo_Maintenance)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'userInfo_Maintenance
        '
        Me.userInfo_Maintenance.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.userInfo_Maintenance.FormattingEnabled = True
        resources.ApplyResources(Me.userInfo_Maintenance, "userInfo_Maintenance")
        Me.userInfo_Maintenance.Name = "userInfo_Maintenance"
        '
        'grpCFG
        '
        Me.grpCFG.Controls.Add(Me.lbCheckCFGInfo)
        Me.grpCFG.Controls.Add(Me.cmdDeleteCFG)
        Me.grpCFG.Controls.Add(Me.chkListCFG)
        Me.grpCFG.Controls.Add(Me.chkCFGRemoveAll)
        Me.grpCFG.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.grpCFG, "grpCFG")
        Me.grpCFG.Name = "grpCFG"
        Me.grpCFG.TabStop = False
        '
        'lbCheckCFGInfo
        '
        resources.ApplyResources(Me.lbCheckCFGInfo, "lbCheckCFGInfo")
        Me.lbCheckCFGInfo.Name = "lbCheckCFGInfo"
        '
        'cmdDeleteCFG
        '
        resources.ApplyResources(Me.cmdDeleteCFG, "cmdDeleteCFG")
        Me.cmdDeleteCFG.Name = "cmdDeleteCFG"
        Me.cmdDeleteCFG.UseVisualStyleBackColor = True
        '
        'chkListCFG
        '
        Me.chkListCFG.BackColor = System.Drawing.Color.Ivory
        Me.chkListCFG.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chkListCFG.CheckOnClick = True
        Me.chkListCFG.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkListCFG.FormattingEnabled = True
        resources.ApplyResources(Me.chkListCFG, "chkListCFG")
        Me.chkListCFG.Name = "chkListCFG"
        '
        'chkCFGRemoveAll
        '
        resources.ApplyResources(Me.chkCFGRemoveAll, "chkCFGRemoveAll")
        Me.chkCFGRemoveAll.Name = "chkCFGRemoveAll"
        Me.chkCFGRemoveAll.UseVisualStyleBackColor = True
        '
        'tabDataBaseSelection
        '
        Me.tabDataBaseSelection.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tabDataBaseSelection.Controls.Add(Me.GroupBox4)
        Me.tabDataBaseSelection.Controls.Add(Me.panelServerService)
        Me.tabDataBaseSelection.Controls.Add(Me.groupBoxDBServerSelect)
        Me.tabDataBaseSelection.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.tabDataBaseSelection, "tabDataBaseSelection")
        Me.tabDataBaseSelection.Name = "tabDataBaseSelection"
        Me.tabDataBaseSelection.Tag = "FL_DatabaseSelection"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.userInfo_CurrentServer)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'userInfo_CurrentServer
        '
        Me.userInfo_CurrentServer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.userInfo_CurrentServer.FormattingEnabled = True
        resources.ApplyResources(Me.userInfo_CurrentServer, "userInfo_CurrentServer")
        Me.userInfo_CurrentServer.Name = "userInfo_CurrentServer"
        Me.userInfo_CurrentServer.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'panelServerService
        '
        Me.panelServerService.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.panelServerService.Controls.Add(Me.cmdAdminInfo)
        Me.panelServerService.Controls.Add(Me.ListServerService)
        Me.panelServerService.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.panelServerService, "panelServerService")
        Me.panelServerService.Name = "panelServerService"
        Me.panelServerService.TabStop = False
        '
        'cmdAdminInfo
        '
        Me.cmdAdminInfo.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdAdminInfo, "cmdAdminInfo")
        Me.cmdAdminInfo.Name = "cmdAdminInfo"
        Me.cmdAdminInfo.UseVisualStyleBackColor = True
        '
        'ListServerService
        '
        Me.ListServerService.BackColor = System.Drawing.Color.Ivory
        Me.ListServerService.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListServerService.ForeColor = System.Drawing.Color.SteelBlue
        Me.ListServerService.FormattingEnabled = True
        resources.ApplyResources(Me.ListServerService, "ListServerService")
        Me.ListServerService.Name = "ListServerService"
        Me.ListServerService.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'groupBoxDBServerSelect
        '
        Me.groupBoxDBServerSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.groupBoxDBServerSelect.Controls.Add(Me.PanelServerSettings)
        Me.groupBoxDBServerSelect.ForeColor = System.Drawing.Color.Indigo
        resources.ApplyResources(Me.groupBoxDBServerSelect, "groupBoxDBServerSelect")
        Me.groupBoxDBServerSelect.Name = "groupBoxDBServerSelect"
        Me.groupBoxDBServerSelect.TabStop = False
        '
        'PanelServerSettings
        '
        Me.PanelServerSettings.Controls.Add(Me.cmdServerPDFInfo)
        Me.PanelServerSettings.Controls.Add(Me.cmdServerCheck)
        Me.PanelServerSettings.Controls.Add(Me.cbServer)
        Me.PanelServerSettings.Controls.Add(Me.cmdServerEdit)
        Me.PanelServerSettings.Controls.Add(Me.chkFirebirdCreateDelete)
        Me.PanelServerSettings.Controls.Add(Me.cmdServerNew)
        Me.PanelServerSettings.Controls.Add(Me.cmdServerRemove)
        Me.PanelServerSettings.Controls.Add(Me.lbServerSelection)
        resources.ApplyResources(Me.PanelServerSettings, "PanelServerSettings")
        Me.PanelServerSettings.Name = "PanelServerSettings"
        '
        'cmdServerPDFInfo
        '
        resources.ApplyResources(Me.cmdServerPDFInfo, "cmdServerPDFInfo")
        Me.cmdServerPDFInfo.Name = "cmdServerPDFInfo"
        Me.cmdServerPDFInfo.UseVisualStyleBackColor = True
        '
        'cmdServerCheck
        '
        Me.cmdServerCheck.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdServerCheck, "cmdServerCheck")
        Me.cmdServerCheck.Name = "cmdServerCheck"
        Me.cmdServerCheck.UseVisualStyleBackColor = True
        '
        'cbServer
        '
        Me.cbServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbServer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbServer.BackColor = System.Drawing.Color.Ivory
        Me.cbServer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbServer.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbServer.FormattingEnabled = True
        resources.ApplyResources(Me.cbServer, "cbServer")
        Me.cbServer.Name = "cbServer"
        '
        'cmdServerEdit
        '
        resources.ApplyResources(Me.cmdServerEdit, "cmdServerEdit")
        Me.cmdServerEdit.Name = "cmdServerEdit"
        Me.cmdServerEdit.UseVisualStyleBackColor = True
        '
        'chkFirebirdCreateDelete
        '
        resources.ApplyResources(Me.chkFirebirdCreateDelete, "chkFirebirdCreateDelete")
        Me.chkFirebirdCreateDelete.Name = "chkFirebirdCreateDelete"
        Me.chkFirebirdCreateDelete.UseVisualStyleBackColor = True
        '
        'cmdServerNew
        '
        resources.ApplyResources(Me.cmdServerNew, "cmdServerNew")
        Me.cmdServerNew.Name = "cmdServerNew"
        Me.cmdServerNew.UseVisualStyleBackColor = True
        '
        'cmdServerRemove
        '
        resources.ApplyResources(Me.cmdServerRemove, "cmdServerRemove")
        Me.cmdServerRemove.Name = "cmdServerRemove"
        Me.cmdServerRemove.UseVisualStyleBackColor = True
        '
        'lbServerSelection
        '
        resources.ApplyResources(Me.lbServerSelection, "lbServerSelection")
        Me.lbServerSelection.Name = "lbServerSelection"
        '
        'tbc
        '
        Me.tbc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbc.Controls.Add(Me.tabStart)
        Me.tbc.Controls.Add(Me.tabDataBaseSelection)
        Me.tbc.Controls.Add(Me.tabMaintenance)
        Me.tbc.Controls.Add(Me.tabPrograms)
        Me.tbc.Controls.Add(Me.tabSystem)
        Me.tbc.Controls.Add(Me.tabEnvironment)
        Me.tbc.Controls.Add(Me.tabDatabaseServer)
        resources.ApplyResources(Me.tbc, "tbc")
        Me.tbc.Indent = 15
        Me.tbc.Name = "tbc"
        Me.tbc.Padding = New System.Drawing.Point(4, 2)
        Me.tbc.SelectedIndex = 6
        Me.tbc.ShowSingleTab = False
        Me.tbc.ShowToolTips = True
        Me.tbc.TabAreaSpacing = 0
        Me.tbc.TabLayout = C1.Win.C1Command.ButtonLayoutEnum.LayoutHorizontal
        Me.tbc.TabLook = C1.Win.C1Command.ButtonLookFlags.Text
        Me.tbc.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FillLength
        Me.tbc.TabsSpacing = 5
        Me.tbc.TabStyle = C1.Win.C1Command.TabStyleEnum.OneNote
        Me.tbc.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Blue
        Me.tbc.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Blue
        '
        'tabStart
        '
        Me.tabStart.Controls.Add(Me.grpBackup)
        Me.tabStart.Controls.Add(Me.GroupBox3)
        Me.tabStart.Controls.Add(Me.grpAuswahlFunktionen)
        Me.tabStart.Controls.Add(Me.PanelActiveInstallation)
        resources.ApplyResources(Me.tabStart, "tabStart")
        Me.tabStart.Name = "tabStart"
        Me.tabStart.Tag = "STA;PRO"
        '
        'grpBackup
        '
        Me.grpBackup.Controls.Add(Me.cmdBackupSearchMulti)
        Me.grpBackup.Controls.Add(Me.cmdBackupShowList)
        Me.grpBackup.Controls.Add(Me.lbBackupStatus)
        Me.grpBackup.Controls.Add(Me.cmdBackupSearchFolder)
        Me.grpBackup.Controls.Add(Me.comboBackup)
        Me.grpBackup.Controls.Add(Me.cmdBackupRemove)
        Me.grpBackup.Controls.Add(Me.cmdBackupActivate)
        Me.grpBackup.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.grpBackup, "grpBackup")
        Me.grpBackup.Name = "grpBackup"
        Me.grpBackup.TabStop = False
        '
        'cmdBackupSearchMulti
        '
        Me.cmdBackupSearchMulti.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdBackupSearchMulti, "cmdBackupSearchMulti")
        Me.cmdBackupSearchMulti.Name = "cmdBackupSearchMulti"
        Me.cmdBackupSearchMulti.UseVisualStyleBackColor = True
        '
        'cmdBackupShowList
        '
        Me.cmdBackupShowList.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdBackupShowList, "cmdBackupShowList")
        Me.cmdBackupShowList.Name = "cmdBackupShowList"
        Me.cmdBackupShowList.UseVisualStyleBackColor = True
        '
        'lbBackupStatus
        '
        resources.ApplyResources(Me.lbBackupStatus, "lbBackupStatus")
        Me.lbBackupStatus.Name = "lbBackupStatus"
        '
        'cmdBackupSearchFolder
        '
        Me.cmdBackupSearchFolder.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdBackupSearchFolder, "cmdBackupSearchFolder")
        Me.cmdBackupSearchFolder.Name = "cmdBackupSearchFolder"
        Me.cmdBackupSearchFolder.UseVisualStyleBackColor = True
        '
        'comboBackup
        '
        Me.comboBackup.BackColor = System.Drawing.Color.Ivory
        Me.comboBackup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBackup.FormattingEnabled = True
        resources.ApplyResources(Me.comboBackup, "comboBackup")
        Me.comboBackup.Name = "comboBackup"
        '
        'cmdBackupRemove
        '
        Me.cmdBackupRemove.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdBackupRemove, "cmdBackupRemove")
        Me.cmdBackupRemove.Name = "cmdBackupRemove"
        Me.cmdBackupRemove.UseVisualStyleBackColor = True
        '
        'cmdBackupActivate
        '
        Me.cmdBackupActivate.ContextMenuStrip = Me.ContextMenuBackup
        Me.cmdBackupActivate.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdBackupActivate, "cmdBackupActivate")
        Me.cmdBackupActivate.Name = "cmdBackupActivate"
        Me.cmdBackupActivate.UseVisualStyleBackColor = True
        '
        'ContextMenuBackup
        '
        Me.ContextMenuBackup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ppBackupActivate, Me.ppBackupMergeToCurrent})
        Me.ContextMenuBackup.Name = "ContextMenuBackup"
        resources.ApplyResources(Me.ContextMenuBackup, "ContextMenuBackup")
        '
        'ppBackupActivate
        '
        Me.ppBackupActivate.Name = "ppBackupActivate"
        resources.ApplyResources(Me.ppBackupActivate, "ppBackupActivate")
        '
        'ppBackupMergeToCurrent
        '
        Me.ppBackupMergeToCurrent.Name = "ppBackupMergeToCurrent"
        resources.ApplyResources(Me.ppBackupMergeToCurrent, "ppBackupMergeToCurrent")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.userInfo_Standard)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'userInfo_Standard
        '
        Me.userInfo_Standard.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.userInfo_Standard.FormattingEnabled = True
        resources.ApplyResources(Me.userInfo_Standard, "userInfo_Standard")
        Me.userInfo_Standard.Name = "userInfo_Standard"
        Me.userInfo_Standard.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'grpAuswahlFunktionen
        '
        Me.grpAuswahlFunktionen.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.grpAuswahlFunktionen.Controls.Add(Me.rbTabsAll)
        Me.grpAuswahlFunktionen.Controls.Add(Me.rbTabsStandard)
        Me.grpAuswahlFunktionen.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.grpAuswahlFunktionen, "grpAuswahlFunktionen")
        Me.grpAuswahlFunktionen.Name = "grpAuswahlFunktionen"
        Me.grpAuswahlFunktionen.TabStop = False
        '
        'rbTabsAll
        '
        resources.ApplyResources(Me.rbTabsAll, "rbTabsAll")
        Me.rbTabsAll.Name = "rbTabsAll"
        Me.rbTabsAll.TabStop = True
        Me.rbTabsAll.UseVisualStyleBackColor = True
        '
        'rbTabsStandard
        '
        resources.ApplyResources(Me.rbTabsStandard, "rbTabsStandard")
        Me.rbTabsStandard.Name = "rbTabsStandard"
        Me.rbTabsStandard.TabStop = True
        Me.rbTabsStandard.UseVisualStyleBackColor = True
        '
        'PanelActiveInstallation
        '
        Me.PanelActiveInstallation.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PanelActiveInstallation.Controls.Add(Me.cmdGalnoRio)
        Me.PanelActiveInstallation.Controls.Add(Me.userInfo_ActiveInstallation)
        Me.PanelActiveInstallation.Controls.Add(Me.cmdFCC)
        Me.PanelActiveInstallation.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.PanelActiveInstallation, "PanelActiveInstallation")
        Me.PanelActiveInstallation.Name = "PanelActiveInstallation"
        Me.PanelActiveInstallation.TabStop = False
        '
        'cmdGalnoRio
        '
        resources.ApplyResources(Me.cmdGalnoRio, "cmdGalnoRio")
        Me.cmdGalnoRio.Name = "cmdGalnoRio"
        Me.cmdGalnoRio.UseVisualStyleBackColor = True
        '
        'userInfo_ActiveInstallation
        '
        Me.userInfo_ActiveInstallation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.userInfo_ActiveInstallation.FormattingEnabled = True
        resources.ApplyResources(Me.userInfo_ActiveInstallation, "userInfo_ActiveInstallation")
        Me.userInfo_ActiveInstallation.Name = "userInfo_ActiveInstallation"
        Me.userInfo_ActiveInstallation.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'cmdFCC
        '
        Me.cmdFCC.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.cmdFCC.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.cmdFCC, "cmdFCC")
        Me.cmdFCC.Name = "cmdFCC"
        Me.cmdFCC.UseVisualStyleBackColor = True
        '
        'grpBackupInit
        '
        Me.grpBackupInit.Controls.Add(Me.cmdBackupVisible)
        Me.grpBackupInit.Controls.Add(Me.lbBackupVisible)
        Me.grpBackupInit.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.grpBackupInit, "grpBackupInit")
        Me.grpBackupInit.Name = "grpBackupInit"
        Me.grpBackupInit.TabStop = False
        '
        'cmdBackupVisible
        '
        resources.ApplyResources(Me.cmdBackupVisible, "cmdBackupVisible")
        Me.cmdBackupVisible.Name = "cmdBackupVisible"
        Me.cmdBackupVisible.UseVisualStyleBackColor = True
        '
        'lbBackupVisible
        '
        resources.ApplyResources(Me.lbBackupVisible, "lbBackupVisible")
        Me.lbBackupVisible.Name = "lbBackupVisible"
        '
        'grpDiagnostic
        '
        Me.grpDiagnostic.Controls.Add(Me.cmdDiagnostic_ShowProtocol)
        Me.grpDiagnostic.Controls.Add(Me.cmdDiagnostic_MailToZennelia)
        Me.grpDiagnostic.Controls.Add(Me.cmdDiagnostic_Show)
        resources.ApplyResources(Me.grpDiagnostic, "grpDiagnostic")
        Me.grpDiagnostic.Name = "grpDiagnostic"
        Me.grpDiagnostic.TabStop = False
        '
        'cmdDiagnostic_ShowProtocol
        '
        resources.ApplyResources(Me.cmdDiagnostic_ShowProtocol, "cmdDiagnostic_ShowProtocol")
        Me.cmdDiagnostic_ShowProtocol.Name = "cmdDiagnostic_ShowProtocol"
        Me.cmdDiagnostic_ShowProtocol.UseVisualStyleBackColor = True
        '
        'cmdDiagnostic_MailToZennelia
        '
        resources.ApplyResources(Me.cmdDiagnostic_MailToZennelia, "cmdDiagnostic_MailToZennelia")
        Me.cmdDiagnostic_MailToZennelia.Name = "cmdDiagnostic_MailToZennelia"
        Me.cmdDiagnostic_MailToZennelia.UseVisualStyleBackColor = True
        '
        'cmdDiagnostic_Show
        '
        resources.ApplyResources(Me.cmdDiagnostic_Show, "cmdDiagnostic_Show")
        Me.cmdDiagnostic_Show.Name = "cmdDiagnostic_Show"
        Me.cmdDiagnostic_Show.UseVisualStyleBackColor = True
        '
        'frmDialogFull
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.grpProjectAdmin)
        Me.Controls.Add(Me.grpCFG)
        Me.Controls.Add(Me.C1Status)
        Me.Controls.Add(Me.C1Ribbon1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tbc)
        Me.Controls.Add(Me.PicMain)
        Me.Controls.Add(Me.grpBackupInit)
        Me.Controls.Add(Me.grpDiagnostic)
        Me.Controls.Add(Me.StatusLine)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmDialogFull"
        Me.popupProcess.ResumeLayout(False)
        CType(Me.C1Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popUpAssembly.ResumeLayout(False)
        CType(Me.PicMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupService.ResumeLayout(False)
        Me.tabDatabaseServer.ResumeLayout(False)
        Me.tabDatabaseServer.PerformLayout()
        Me.grpFBService.ResumeLayout(False)
        Me.grpFBService.PerformLayout()
        Me.grpFBServer.ResumeLayout(False)
        Me.grpFBServer.PerformLayout()
        Me.tabEnvironment.ResumeLayout(False)
        Me.grpEinstellungenUser.ResumeLayout(False)
        CType(Me.fxRegistryCU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupSetRegistry.ResumeLayout(False)
        Me.grpEinstellungenBasis.ResumeLayout(False)
        CType(Me.fxRegistryLM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProjectAdmin.ResumeLayout(False)
        Me.grpProjectAdmin.PerformLayout()
        Me.tabSystem.ResumeLayout(False)
        Me.PanelGACInfo.ResumeLayout(False)
        Me.PanelGACInfo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpVarious.ResumeLayout(False)
        CType(Me.fxShowVarious, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrograms.ResumeLayout(False)
        Me.grpProgramme.ResumeLayout(False)
        Me.grpProgramme.PerformLayout()
        CType(Me.fxProgramme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMaintenance.ResumeLayout(False)
        Me.grpFunktionen.ResumeLayout(False)
        Me.grpDummy.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpCFG.ResumeLayout(False)
        Me.grpCFG.PerformLayout()
        Me.tabDataBaseSelection.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.panelServerService.ResumeLayout(False)
        Me.groupBoxDBServerSelect.ResumeLayout(False)
        Me.PanelServerSettings.ResumeLayout(False)
        Me.PanelServerSettings.PerformLayout()
        CType(Me.tbc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbc.ResumeLayout(False)
        Me.tabStart.ResumeLayout(False)
        Me.grpBackup.ResumeLayout(False)
        Me.grpBackup.PerformLayout()
        Me.ContextMenuBackup.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.grpAuswahlFunktionen.ResumeLayout(False)
        Me.grpAuswahlFunktionen.PerformLayout()
        Me.PanelActiveInstallation.ResumeLayout(False)
        Me.grpBackupInit.ResumeLayout(False)
        Me.grpBackupInit.PerformLayout()
        Me.grpDiagnostic.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
