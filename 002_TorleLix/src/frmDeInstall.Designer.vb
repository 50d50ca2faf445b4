<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeInstall
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeInstall))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbRemarkPart = New System.Windows.Forms.Label
        Me.rbDeInstall_Part = New System.Windows.Forms.RadioButton
        Me.rbDeInstall_Full = New System.Windows.Forms.RadioButton
        Me.chkDeInstallOptions = New System.Windows.Forms.CheckedListBox
        Me.deInstallStatus = New C1.Win.C1Ribbon.C1StatusBar
        Me.pgRemark = New C1.Win.C1Ribbon.RibbonLabel
        Me.pgProgress = New C1.Win.C1Ribbon.RibbonProgressBar
        Me.pgInfo = New C1.Win.C1Ribbon.RibbonLabel
        Me.C1cmdOK = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.C1cmdCancel = New C1.Win.C1Ribbon.RibbonButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.messageUninstall = New System.Windows.Forms.ListBox
        Me.TimerSeconds = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbProgramPath = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.deInstallStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbRemarkPart)
        Me.GroupBox1.Controls.Add(Me.rbDeInstall_Part)
        Me.GroupBox1.Controls.Add(Me.rbDeInstall_Full)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lbRemarkPart
        '
        resources.ApplyResources(Me.lbRemarkPart, "lbRemarkPart")
        Me.lbRemarkPart.Name = "lbRemarkPart"
        '
        'rbDeInstall_Part
        '
        resources.ApplyResources(Me.rbDeInstall_Part, "rbDeInstall_Part")
        Me.rbDeInstall_Part.Name = "rbDeInstall_Part"
        Me.rbDeInstall_Part.UseVisualStyleBackColor = True
        '
        'rbDeInstall_Full
        '
        resources.ApplyResources(Me.rbDeInstall_Full, "rbDeInstall_Full")
        Me.rbDeInstall_Full.Checked = True
        Me.rbDeInstall_Full.Name = "rbDeInstall_Full"
        Me.rbDeInstall_Full.TabStop = True
        Me.rbDeInstall_Full.UseVisualStyleBackColor = True
        '
        'chkDeInstallOptions
        '
        Me.chkDeInstallOptions.BackColor = System.Drawing.Color.AliceBlue
        Me.chkDeInstallOptions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chkDeInstallOptions.ForeColor = System.Drawing.Color.SteelBlue
        Me.chkDeInstallOptions.FormattingEnabled = True
        resources.ApplyResources(Me.chkDeInstallOptions, "chkDeInstallOptions")
        Me.chkDeInstallOptions.Name = "chkDeInstallOptions"
        '
        'deInstallStatus
        '
        Me.deInstallStatus.LeftPaneItems.Add(Me.pgRemark)
        Me.deInstallStatus.LeftPaneItems.Add(Me.pgProgress)
        Me.deInstallStatus.LeftPaneItems.Add(Me.pgInfo)
        Me.deInstallStatus.Name = "deInstallStatus"
        Me.deInstallStatus.RightPaneItems.Add(Me.C1cmdOK)
        Me.deInstallStatus.RightPaneItems.Add(Me.RibbonSeparator1)
        Me.deInstallStatus.RightPaneItems.Add(Me.C1cmdCancel)
        '
        'pgRemark
        '
        Me.pgRemark.Name = "pgRemark"
        resources.ApplyResources(Me.pgRemark, "pgRemark")
        Me.pgRemark.Visible = False
        '
        'pgProgress
        '
        Me.pgProgress.Name = "pgProgress"
        Me.pgProgress.Visible = False
        '
        'pgInfo
        '
        Me.pgInfo.Name = "pgInfo"
        resources.ApplyResources(Me.pgInfo, "pgInfo")
        Me.pgInfo.Visible = False
        '
        'C1cmdOK
        '
        Me.C1cmdOK.Name = "C1cmdOK"
        resources.ApplyResources(Me.C1cmdOK, "C1cmdOK")
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.Name = "RibbonSeparator1"
        '
        'C1cmdCancel
        '
        Me.C1cmdCancel.Name = "C1cmdCancel"
        resources.ApplyResources(Me.C1cmdCancel, "C1cmdCancel")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.messageUninstall)
        Me.GroupBox2.Controls.Add(Me.chkDeInstallOptions)
        Me.GroupBox2.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'messageUninstall
        '
        Me.messageUninstall.BackColor = System.Drawing.Color.Ivory
        Me.messageUninstall.FormattingEnabled = True
        resources.ApplyResources(Me.messageUninstall, "messageUninstall")
        Me.messageUninstall.Name = "messageUninstall"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lbProgramPath
        '
        resources.ApplyResources(Me.lbProgramPath, "lbProgramPath")
        Me.lbProgramPath.Name = "lbProgramPath"
        '
        'frmDeInstall
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.lbProgramPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.deInstallStatus)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.SteelBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeInstall"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.deInstallStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDeInstall_Part As System.Windows.Forms.RadioButton
    Friend WithEvents rbDeInstall_Full As System.Windows.Forms.RadioButton
    Friend WithEvents chkDeInstallOptions As System.Windows.Forms.CheckedListBox
    Friend WithEvents deInstallStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents pgProgress As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents C1cmdOK As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents C1cmdCancel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents messageUninstall As System.Windows.Forms.ListBox
    Friend WithEvents TimerSeconds As System.Windows.Forms.Timer
    Friend WithEvents pgInfo As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents pgRemark As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents lbRemarkPart As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbProgramPath As System.Windows.Forms.Label
End Class
