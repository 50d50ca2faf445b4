<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveRestore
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveRestore))
        Me.groupBoxVolume = New System.Windows.Forms.GroupBox
        Me.ComboTransportSelectionDrive = New System.Windows.Forms.ComboBox
        Me.GroupBoxInfo = New System.Windows.Forms.GroupBox
        Me.CheckedListSettingsSelection = New System.Windows.Forms.CheckedListBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.rbSettingsFromMedium = New System.Windows.Forms.RadioButton
        Me.rbSettingsToMedium = New System.Windows.Forms.RadioButton
        Me.rbSettingsFromStick = New System.Windows.Forms.RadioButton
        Me.rbSettingsToStick = New System.Windows.Forms.RadioButton
        Me.FolderSet = New System.Windows.Forms.FolderBrowserDialog
        Me.c1StatusBar = New C1.Win.C1Ribbon.C1StatusBar
        Me.lbInfo = New C1.Win.C1Ribbon.RibbonLabel
        Me.cmdSaveRestore = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.cmdExit = New C1.Win.C1Ribbon.RibbonButton
        Me.groupBoxPath = New System.Windows.Forms.GroupBox
        Me.txTransportPath = New System.Windows.Forms.TextBox
        Me.cmdTransportPath = New System.Windows.Forms.Button
        Me.chkOverwrite = New System.Windows.Forms.CheckBox
        Me.listboxResult = New System.Windows.Forms.ListBox
        Me.groupBoxVolume.SuspendLayout()
        Me.GroupBoxInfo.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.c1StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBoxPath.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBoxVolume
        '
        Me.groupBoxVolume.Controls.Add(Me.ComboTransportSelectionDrive)
        Me.groupBoxVolume.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.groupBoxVolume, "groupBoxVolume")
        Me.groupBoxVolume.Name = "groupBoxVolume"
        Me.groupBoxVolume.TabStop = False
        '
        'ComboTransportSelectionDrive
        '
        Me.ComboTransportSelectionDrive.BackColor = System.Drawing.SystemColors.Window
        Me.ComboTransportSelectionDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboTransportSelectionDrive, "ComboTransportSelectionDrive")
        Me.ComboTransportSelectionDrive.Name = "ComboTransportSelectionDrive"
        '
        'GroupBoxInfo
        '
        Me.GroupBoxInfo.Controls.Add(Me.CheckedListSettingsSelection)
        Me.GroupBoxInfo.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.GroupBoxInfo, "GroupBoxInfo")
        Me.GroupBoxInfo.Name = "GroupBoxInfo"
        Me.GroupBoxInfo.TabStop = False
        '
        'CheckedListSettingsSelection
        '
        Me.CheckedListSettingsSelection.BackColor = System.Drawing.Color.Ivory
        Me.CheckedListSettingsSelection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CheckedListSettingsSelection.CheckOnClick = True
        Me.CheckedListSettingsSelection.ForeColor = System.Drawing.Color.SteelBlue
        Me.CheckedListSettingsSelection.FormattingEnabled = True
        resources.ApplyResources(Me.CheckedListSettingsSelection, "CheckedListSettingsSelection")
        Me.CheckedListSettingsSelection.Name = "CheckedListSettingsSelection"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.rbSettingsFromMedium)
        Me.GroupBox7.Controls.Add(Me.rbSettingsToMedium)
        Me.GroupBox7.Controls.Add(Me.rbSettingsFromStick)
        Me.GroupBox7.Controls.Add(Me.rbSettingsToStick)
        Me.GroupBox7.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'rbSettingsFromMedium
        '
        resources.ApplyResources(Me.rbSettingsFromMedium, "rbSettingsFromMedium")
        Me.rbSettingsFromMedium.Name = "rbSettingsFromMedium"
        Me.rbSettingsFromMedium.TabStop = True
        Me.rbSettingsFromMedium.UseVisualStyleBackColor = True
        '
        'rbSettingsToMedium
        '
        resources.ApplyResources(Me.rbSettingsToMedium, "rbSettingsToMedium")
        Me.rbSettingsToMedium.Name = "rbSettingsToMedium"
        Me.rbSettingsToMedium.TabStop = True
        Me.rbSettingsToMedium.UseVisualStyleBackColor = True
        '
        'rbSettingsFromStick
        '
        resources.ApplyResources(Me.rbSettingsFromStick, "rbSettingsFromStick")
        Me.rbSettingsFromStick.Name = "rbSettingsFromStick"
        Me.rbSettingsFromStick.TabStop = True
        Me.rbSettingsFromStick.UseVisualStyleBackColor = True
        '
        'rbSettingsToStick
        '
        resources.ApplyResources(Me.rbSettingsToStick, "rbSettingsToStick")
        Me.rbSettingsToStick.Name = "rbSettingsToStick"
        Me.rbSettingsToStick.TabStop = True
        Me.rbSettingsToStick.UseVisualStyleBackColor = True
        '
        'c1StatusBar
        '
        Me.c1StatusBar.LeftPaneItems.Add(Me.lbInfo)
        Me.c1StatusBar.Name = "c1StatusBar"
        Me.c1StatusBar.RightPaneItems.Add(Me.cmdSaveRestore)
        Me.c1StatusBar.RightPaneItems.Add(Me.RibbonSeparator1)
        Me.c1StatusBar.RightPaneItems.Add(Me.cmdExit)
        '
        'lbInfo
        '
        Me.lbInfo.Name = "lbInfo"
        '
        'cmdSaveRestore
        '
        Me.cmdSaveRestore.Name = "cmdSaveRestore"
        resources.ApplyResources(Me.cmdSaveRestore, "cmdSaveRestore")
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.Name = "RibbonSeparator1"
        '
        'cmdExit
        '
        Me.cmdExit.Name = "cmdExit"
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        '
        'groupBoxPath
        '
        Me.groupBoxPath.Controls.Add(Me.txTransportPath)
        Me.groupBoxPath.Controls.Add(Me.cmdTransportPath)
        Me.groupBoxPath.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.groupBoxPath, "groupBoxPath")
        Me.groupBoxPath.Name = "groupBoxPath"
        Me.groupBoxPath.TabStop = False
        '
        'txTransportPath
        '
        resources.ApplyResources(Me.txTransportPath, "txTransportPath")
        Me.txTransportPath.Name = "txTransportPath"
        Me.txTransportPath.ReadOnly = True
        '
        'cmdTransportPath
        '
        resources.ApplyResources(Me.cmdTransportPath, "cmdTransportPath")
        Me.cmdTransportPath.Name = "cmdTransportPath"
        Me.cmdTransportPath.UseVisualStyleBackColor = True
        '
        'chkOverwrite
        '
        resources.ApplyResources(Me.chkOverwrite, "chkOverwrite")
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.UseVisualStyleBackColor = True
        '
        'listboxResult
        '
        Me.listboxResult.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listboxResult.ForeColor = System.Drawing.Color.SteelBlue
        Me.listboxResult.FormattingEnabled = True
        resources.ApplyResources(Me.listboxResult, "listboxResult")
        Me.listboxResult.Name = "listboxResult"
        '
        'frmSaveRestore
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.listboxResult)
        Me.Controls.Add(Me.chkOverwrite)
        Me.Controls.Add(Me.groupBoxVolume)
        Me.Controls.Add(Me.groupBoxPath)
        Me.Controls.Add(Me.c1StatusBar)
        Me.Controls.Add(Me.GroupBoxInfo)
        Me.Controls.Add(Me.GroupBox7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSaveRestore"
        Me.groupBoxVolume.ResumeLayout(False)
        Me.GroupBoxInfo.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.c1StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBoxPath.ResumeLayout(False)
        Me.groupBoxPath.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents groupBoxVolume As System.Windows.Forms.GroupBox
    Friend WithEvents ComboTransportSelectionDrive As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxInfo As System.Windows.Forms.GroupBox
    Friend WithEvents CheckedListSettingsSelection As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSettingsFromMedium As System.Windows.Forms.RadioButton
    Friend WithEvents rbSettingsToMedium As System.Windows.Forms.RadioButton
    Friend WithEvents rbSettingsFromStick As System.Windows.Forms.RadioButton
    Friend WithEvents rbSettingsToStick As System.Windows.Forms.RadioButton
    Friend WithEvents FolderSet As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents c1StatusBar As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lbInfo As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents cmdExit As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents cmdSaveRestore As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents groupBoxPath As System.Windows.Forms.GroupBox
    Friend WithEvents txTransportPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdTransportPath As System.Windows.Forms.Button
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents listboxResult As System.Windows.Forms.ListBox
End Class
