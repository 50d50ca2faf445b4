<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogServer
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogServer))
        Me.infoInstallServer = New System.Windows.Forms.ListBox
        Me.txNameDB = New System.Windows.Forms.TextBox
        Me.txPathDB = New System.Windows.Forms.TextBox
        Me.cmdFolderData = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txPathServerProgram = New System.Windows.Forms.TextBox
        Me.cmdFolderProgram = New System.Windows.Forms.Button
        Me.txAliasDB = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbServerServiceStop = New System.Windows.Forms.RadioButton
        Me.rbServerServiceStart = New System.Windows.Forms.RadioButton
        Me.rbServerUnInstall = New System.Windows.Forms.RadioButton
        Me.rbServerInstall = New System.Windows.Forms.RadioButton
        Me.cmdInstallServer = New System.Windows.Forms.Button
        Me.cmdServerStatus = New System.Windows.Forms.Button
        Me.C1Status = New C1.Win.C1Ribbon.C1StatusBar
        Me.c1StatusTime = New C1.Win.C1Ribbon.RibbonLabel
        Me.C1StatusProgressBar = New C1.Win.C1Ribbon.RibbonProgressBar
        Me.c1StatusInfo = New C1.Win.C1Ribbon.RibbonLabel
        Me.cmdClose = New C1.Win.C1Ribbon.RibbonButton
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.FolderSelect = New System.Windows.Forms.FolderBrowserDialog
        Me.cmdAliasShow = New System.Windows.Forms.Button
        Me.cmdAliasSave = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.C1Status, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'infoInstallServer
        '
        Me.infoInstallServer.BackColor = System.Drawing.Color.Ivory
        Me.infoInstallServer.ForeColor = System.Drawing.Color.DarkBlue
        Me.infoInstallServer.FormattingEnabled = True
        resources.ApplyResources(Me.infoInstallServer, "infoInstallServer")
        Me.infoInstallServer.Name = "infoInstallServer"
        '
        'txNameDB
        '
        Me.txNameDB.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.txNameDB, "txNameDB")
        Me.txNameDB.Name = "txNameDB"
        '
        'txPathDB
        '
        Me.txPathDB.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.txPathDB, "txPathDB")
        Me.txPathDB.Name = "txPathDB"
        '
        'cmdFolderData
        '
        resources.ApplyResources(Me.cmdFolderData, "cmdFolderData")
        Me.cmdFolderData.Name = "cmdFolderData"
        Me.cmdFolderData.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txPathServerProgram
        '
        Me.txPathServerProgram.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.txPathServerProgram, "txPathServerProgram")
        Me.txPathServerProgram.Name = "txPathServerProgram"
        '
        'cmdFolderProgram
        '
        resources.ApplyResources(Me.cmdFolderProgram, "cmdFolderProgram")
        Me.cmdFolderProgram.Name = "cmdFolderProgram"
        Me.cmdFolderProgram.UseVisualStyleBackColor = True
        '
        'txAliasDB
        '
        Me.txAliasDB.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.txAliasDB, "txAliasDB")
        Me.txAliasDB.Name = "txAliasDB"
        Me.txAliasDB.ReadOnly = True
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbServerServiceStop)
        Me.GroupBox1.Controls.Add(Me.rbServerServiceStart)
        Me.GroupBox1.Controls.Add(Me.rbServerUnInstall)
        Me.GroupBox1.Controls.Add(Me.rbServerInstall)
        Me.GroupBox1.Controls.Add(Me.cmdInstallServer)
        Me.GroupBox1.Controls.Add(Me.cmdServerStatus)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rbServerServiceStop
        '
        resources.ApplyResources(Me.rbServerServiceStop, "rbServerServiceStop")
        Me.rbServerServiceStop.Name = "rbServerServiceStop"
        Me.rbServerServiceStop.TabStop = True
        Me.rbServerServiceStop.UseVisualStyleBackColor = True
        '
        'rbServerServiceStart
        '
        resources.ApplyResources(Me.rbServerServiceStart, "rbServerServiceStart")
        Me.rbServerServiceStart.Name = "rbServerServiceStart"
        Me.rbServerServiceStart.TabStop = True
        Me.rbServerServiceStart.UseVisualStyleBackColor = True
        '
        'rbServerUnInstall
        '
        resources.ApplyResources(Me.rbServerUnInstall, "rbServerUnInstall")
        Me.rbServerUnInstall.Name = "rbServerUnInstall"
        Me.rbServerUnInstall.TabStop = True
        Me.rbServerUnInstall.UseVisualStyleBackColor = True
        '
        'rbServerInstall
        '
        resources.ApplyResources(Me.rbServerInstall, "rbServerInstall")
        Me.rbServerInstall.Name = "rbServerInstall"
        Me.rbServerInstall.TabStop = True
        Me.rbServerInstall.UseVisualStyleBackColor = True
        '
        'cmdInstallServer
        '
        resources.ApplyResources(Me.cmdInstallServer, "cmdInstallServer")
        Me.cmdInstallServer.Name = "cmdInstallServer"
        Me.cmdInstallServer.UseVisualStyleBackColor = True
        '
        'cmdServerStatus
        '
        resources.ApplyResources(Me.cmdServerStatus, "cmdServerStatus")
        Me.cmdServerStatus.Name = "cmdServerStatus"
        Me.cmdServerStatus.UseVisualStyleBackColor = True
        '
        'C1Status
        '
        Me.C1Status.LeftPaneItems.Add(Me.c1StatusTime)
        Me.C1Status.LeftPaneItems.Add(Me.C1StatusProgressBar)
        Me.C1Status.LeftPaneItems.Add(Me.c1StatusInfo)
        Me.C1Status.Name = "C1Status"
        Me.C1Status.RightPaneItems.Add(Me.cmdClose)
        '
        'c1StatusTime
        '
        Me.c1StatusTime.ID = "c1StatusTime"
        resources.ApplyResources(Me.c1StatusTime, "c1StatusTime")
        '
        'C1StatusProgressBar
        '
        Me.C1StatusProgressBar.ID = "C1StatusProgressBar"
        Me.C1StatusProgressBar.Visible = False
        '
        'c1StatusInfo
        '
        Me.c1StatusInfo.ID = "c1StatusInfo"
        resources.ApplyResources(Me.c1StatusInfo, "c1StatusInfo")
        Me.c1StatusInfo.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.ID = "cmdClose"
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        '
        'TimerStatus
        '
        Me.TimerStatus.Enabled = True
        Me.TimerStatus.Interval = 1000
        '
        'cmdAliasShow
        '
        resources.ApplyResources(Me.cmdAliasShow, "cmdAliasShow")
        Me.cmdAliasShow.Name = "cmdAliasShow"
        Me.cmdAliasShow.UseVisualStyleBackColor = True
        '
        'cmdAliasSave
        '
        resources.ApplyResources(Me.cmdAliasSave, "cmdAliasSave")
        Me.cmdAliasSave.Name = "cmdAliasSave"
        Me.cmdAliasSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdAliasSave)
        Me.GroupBox2.Controls.Add(Me.cmdAliasShow)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txAliasDB)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'frmDialogServer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txPathServerProgram)
        Me.Controls.Add(Me.txNameDB)
        Me.Controls.Add(Me.txPathDB)
        Me.Controls.Add(Me.C1Status)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdFolderProgram)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdFolderData)
        Me.Controls.Add(Me.infoInstallServer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmDialogServer"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.C1Status, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents infoInstallServer As System.Windows.Forms.ListBox
    Friend WithEvents txNameDB As System.Windows.Forms.TextBox
    Friend WithEvents txPathDB As System.Windows.Forms.TextBox
    Friend WithEvents cmdFolderData As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txPathServerProgram As System.Windows.Forms.TextBox
    Friend WithEvents cmdFolderProgram As System.Windows.Forms.Button
    Friend WithEvents txAliasDB As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbServerServiceStart As System.Windows.Forms.RadioButton
    Friend WithEvents rbServerUnInstall As System.Windows.Forms.RadioButton
    Friend WithEvents rbServerInstall As System.Windows.Forms.RadioButton
    Friend WithEvents rbServerServiceStop As System.Windows.Forms.RadioButton
    Friend WithEvents cmdInstallServer As System.Windows.Forms.Button
    Friend WithEvents cmdServerStatus As System.Windows.Forms.Button
    Friend WithEvents C1Status As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents c1StatusTime As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents C1StatusProgressBar As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents c1StatusInfo As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents cmdClose As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents FolderSelect As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdAliasShow As System.Windows.Forms.Button
    Friend WithEvents cmdAliasSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
