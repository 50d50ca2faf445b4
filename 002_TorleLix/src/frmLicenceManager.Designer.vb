<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenceManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenceManager))
        Me.cmdLicenceSave = New System.Windows.Forms.Button
        Me.cmdLicenceActivate = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdLicenceDelete = New System.Windows.Forms.Button
        Me.fxLicenceActive = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.fxLicenceSaved = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.c1StatusBar = New C1.Win.C1Ribbon.C1StatusBar
        Me.lbInfo = New C1.Win.C1Ribbon.RibbonLabel
        Me.cmdExit = New C1.Win.C1Ribbon.RibbonButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbCoupledCopyFLZ2BIN = New System.Windows.Forms.RadioButton
        Me.rbSelectedOnly = New System.Windows.Forms.RadioButton
        Me.rbCoupledRestore = New System.Windows.Forms.RadioButton
        Me.chkNoConfirmOnDelete = New System.Windows.Forms.CheckBox
        Me.chkShowBIN = New System.Windows.Forms.CheckBox
        CType(Me.fxLicenceActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fxLicenceSaved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c1StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLicenceSave
        '
        resources.ApplyResources(Me.cmdLicenceSave, "cmdLicenceSave")
        Me.cmdLicenceSave.Name = "cmdLicenceSave"
        Me.cmdLicenceSave.UseVisualStyleBackColor = True
        '
        'cmdLicenceActivate
        '
        resources.ApplyResources(Me.cmdLicenceActivate, "cmdLicenceActivate")
        Me.cmdLicenceActivate.Name = "cmdLicenceActivate"
        Me.cmdLicenceActivate.UseVisualStyleBackColor = True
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
        'cmdLicenceDelete
        '
        resources.ApplyResources(Me.cmdLicenceDelete, "cmdLicenceDelete")
        Me.cmdLicenceDelete.Name = "cmdLicenceDelete"
        Me.cmdLicenceDelete.UseVisualStyleBackColor = True
        '
        'fxLicenceActive
        '
        Me.fxLicenceActive.AllowEditing = False
        Me.fxLicenceActive.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxLicenceActive.AutoClipboard = True
        Me.fxLicenceActive.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxLicenceActive, "fxLicenceActive")
        Me.fxLicenceActive.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fxLicenceActive.ExtendLastCol = True
        Me.fxLicenceActive.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxLicenceActive.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fxLicenceActive.Name = "fxLicenceActive"
        Me.fxLicenceActive.Rows.Count = 1
        Me.fxLicenceActive.Rows.DefaultSize = 16
        Me.fxLicenceActive.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fxLicenceActive.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fxLicenceActive.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fxLicenceActive.StyleInfo = resources.GetString("fxLicenceActive.StyleInfo")
        Me.fxLicenceActive.Tag = ""
        '
        'fxLicenceSaved
        '
        Me.fxLicenceSaved.AllowEditing = False
        Me.fxLicenceSaved.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxLicenceSaved.AutoClipboard = True
        Me.fxLicenceSaved.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxLicenceSaved, "fxLicenceSaved")
        Me.fxLicenceSaved.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fxLicenceSaved.ExtendLastCol = True
        Me.fxLicenceSaved.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxLicenceSaved.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.fxLicenceSaved.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fxLicenceSaved.Name = "fxLicenceSaved"
        Me.fxLicenceSaved.Rows.Count = 1
        Me.fxLicenceSaved.Rows.DefaultSize = 16
        Me.fxLicenceSaved.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fxLicenceSaved.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fxLicenceSaved.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fxLicenceSaved.StyleInfo = resources.GetString("fxLicenceSaved.StyleInfo")
        Me.fxLicenceSaved.Tag = ""
        '
        'c1StatusBar
        '
        Me.c1StatusBar.LeftPaneItems.Add(Me.lbInfo)
        Me.c1StatusBar.Name = "c1StatusBar"
        Me.c1StatusBar.RightPaneItems.Add(Me.cmdExit)
        '
        'lbInfo
        '
        Me.lbInfo.Name = "lbInfo"
        '
        'cmdExit
        '
        Me.cmdExit.Name = "cmdExit"
        resources.ApplyResources(Me.cmdExit, "cmdExit")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbCoupledCopyFLZ2BIN)
        Me.GroupBox1.Controls.Add(Me.rbSelectedOnly)
        Me.GroupBox1.Controls.Add(Me.rbCoupledRestore)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rbCoupledCopyFLZ2BIN
        '
        resources.ApplyResources(Me.rbCoupledCopyFLZ2BIN, "rbCoupledCopyFLZ2BIN")
        Me.rbCoupledCopyFLZ2BIN.Name = "rbCoupledCopyFLZ2BIN"
        Me.rbCoupledCopyFLZ2BIN.TabStop = True
        Me.rbCoupledCopyFLZ2BIN.UseVisualStyleBackColor = True
        '
        'rbSelectedOnly
        '
        resources.ApplyResources(Me.rbSelectedOnly, "rbSelectedOnly")
        Me.rbSelectedOnly.Name = "rbSelectedOnly"
        Me.rbSelectedOnly.TabStop = True
        Me.rbSelectedOnly.UseVisualStyleBackColor = True
        '
        'rbCoupledRestore
        '
        resources.ApplyResources(Me.rbCoupledRestore, "rbCoupledRestore")
        Me.rbCoupledRestore.Name = "rbCoupledRestore"
        Me.rbCoupledRestore.TabStop = True
        Me.rbCoupledRestore.UseVisualStyleBackColor = True
        '
        'chkNoConfirmOnDelete
        '
        resources.ApplyResources(Me.chkNoConfirmOnDelete, "chkNoConfirmOnDelete")
        Me.chkNoConfirmOnDelete.Name = "chkNoConfirmOnDelete"
        Me.chkNoConfirmOnDelete.UseVisualStyleBackColor = True
        '
        'chkShowBIN
        '
        resources.ApplyResources(Me.chkShowBIN, "chkShowBIN")
        Me.chkShowBIN.Name = "chkShowBIN"
        Me.chkShowBIN.UseVisualStyleBackColor = True
        '
        'frmLicenceManager
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.chkShowBIN)
        Me.Controls.Add(Me.chkNoConfirmOnDelete)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.c1StatusBar)
        Me.Controls.Add(Me.fxLicenceSaved)
        Me.Controls.Add(Me.fxLicenceActive)
        Me.Controls.Add(Me.cmdLicenceDelete)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdLicenceActivate)
        Me.Controls.Add(Me.cmdLicenceSave)
        Me.Name = "frmLicenceManager"
        CType(Me.fxLicenceActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fxLicenceSaved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c1StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdLicenceSave As System.Windows.Forms.Button
    Friend WithEvents cmdLicenceActivate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdLicenceDelete As System.Windows.Forms.Button
    Friend WithEvents fxLicenceActive As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents fxLicenceSaved As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents c1StatusBar As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lbInfo As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents cmdExit As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkNoConfirmOnDelete As System.Windows.Forms.CheckBox
    Friend WithEvents rbSelectedOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbCoupledRestore As System.Windows.Forms.RadioButton
    Friend WithEvents rbCoupledCopyFLZ2BIN As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowBIN As System.Windows.Forms.CheckBox
End Class
