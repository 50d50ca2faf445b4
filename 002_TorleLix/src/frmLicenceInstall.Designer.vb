<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenceInstall
    Inherits C1.Win.C1Ribbon.C1RibbonForm

#Region " Windows-Formular-Designer generierter Code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenceInstall))
        Me.fxLicence = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.txCustomNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txUpdateExpires = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txCustomSSV = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.c1StatusBar = New C1.Win.C1Ribbon.C1StatusBar
        Me.lbInfo = New C1.Win.C1Ribbon.RibbonLabel
        Me.cmdExit = New C1.Win.C1Ribbon.RibbonButton
        Me.txCustomLicenceCount = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkAllLicence = New System.Windows.Forms.CheckBox
        CType(Me.fxLicence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c1StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fxLicence
        '
        Me.fxLicence.AllowEditing = False
        Me.fxLicence.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxLicence.AutoClipboard = True
        Me.fxLicence.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.fxLicence, "fxLicence")
        Me.fxLicence.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fxLicence.ExtendLastCol = True
        Me.fxLicence.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxLicence.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveDown
        Me.fxLicence.Name = "fxLicence"
        Me.fxLicence.Rows.Count = 1
        Me.fxLicence.Rows.DefaultSize = 16
        Me.fxLicence.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fxLicence.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.CellRange
        Me.fxLicence.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.All
        Me.fxLicence.StyleInfo = resources.GetString("fxLicence.StyleInfo")
        '
        'txCustomNumber
        '
        resources.ApplyResources(Me.txCustomNumber, "txCustomNumber")
        Me.txCustomNumber.Name = "txCustomNumber"
        Me.txCustomNumber.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txUpdateExpires
        '
        resources.ApplyResources(Me.txUpdateExpires, "txUpdateExpires")
        Me.txUpdateExpires.Name = "txUpdateExpires"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txCustomSSV
        '
        resources.ApplyResources(Me.txCustomSSV, "txCustomSSV")
        Me.txCustomSSV.Name = "txCustomSSV"
        Me.txCustomSSV.ReadOnly = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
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
        'txCustomLicenceCount
        '
        resources.ApplyResources(Me.txCustomLicenceCount, "txCustomLicenceCount")
        Me.txCustomLicenceCount.Name = "txCustomLicenceCount"
        Me.txCustomLicenceCount.ReadOnly = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAllLicence)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkAllLicence
        '
        resources.ApplyResources(Me.chkAllLicence, "chkAllLicence")
        Me.chkAllLicence.Checked = True
        Me.chkAllLicence.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllLicence.Name = "chkAllLicence"
        Me.chkAllLicence.UseVisualStyleBackColor = True
        '
        'frmLicenceInstall
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txCustomLicenceCount)
        Me.Controls.Add(Me.txCustomSSV)
        Me.Controls.Add(Me.txUpdateExpires)
        Me.Controls.Add(Me.txCustomNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.c1StatusBar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.fxLicence)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicenceInstall"
        CType(Me.fxLicence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c1StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fxLicence As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txCustomNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txUpdateExpires As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txCustomSSV As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c1StatusBar As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lbInfo As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents cmdExit As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents txCustomLicenceCount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllLicence As System.Windows.Forms.CheckBox

#End Region

End Class
