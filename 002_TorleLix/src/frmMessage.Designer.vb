<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'C1RibbonForm overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
    Me.C1StatusBar = New C1.Win.C1Ribbon.C1StatusBar
    Me.cmdOK = New C1.Win.C1Ribbon.RibbonButton
    Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator
    Me.cmdCancel = New C1.Win.C1Ribbon.RibbonButton
    Me.ListBox1 = New System.Windows.Forms.ListBox
    CType(Me.C1StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'C1StatusBar
    '
    resources.ApplyResources(Me.C1StatusBar, "C1StatusBar")
    Me.C1StatusBar.Name = "C1StatusBar"
    '
    '
    '
    Me.C1StatusBar.RightPaneItems.Add(Me.cmdOK)
    Me.C1StatusBar.RightPaneItems.Add(Me.RibbonSeparator1)
    Me.C1StatusBar.RightPaneItems.Add(Me.cmdCancel)
    '
    'cmdOK
    '
    Me.cmdOK.Name = "cmdOK"
    resources.ApplyResources(Me.cmdOK, "cmdOK")
    '
    'RibbonSeparator1
    '
    Me.RibbonSeparator1.Name = "RibbonSeparator1"
    '
    'cmdCancel
    '
    Me.cmdCancel.Name = "cmdCancel"
    resources.ApplyResources(Me.cmdCancel, "cmdCancel")
    '
    'ListBox1
    '
    Me.ListBox1.BackColor = System.Drawing.Color.AliceBlue
    Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
    resources.ApplyResources(Me.ListBox1, "ListBox1")
    Me.ListBox1.ForeColor = System.Drawing.Color.SteelBlue
    Me.ListBox1.FormattingEnabled = True
    Me.ListBox1.Name = "ListBox1"
    Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.None
    Me.ListBox1.TabStop = False
    Me.ListBox1.UseTabStops = False
    '
    'frmMessage
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundColor = System.Drawing.Color.AliceBlue
    Me.ControlBox = False
    Me.Controls.Add(Me.ListBox1)
    Me.Controls.Add(Me.C1StatusBar)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmMessage"
    Me.ShowInTaskbar = False
    Me.TopMost = True
    CType(Me.C1StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents C1StatusBar As C1.Win.C1Ribbon.C1StatusBar
  Friend WithEvents cmdOK As C1.Win.C1Ribbon.RibbonButton
  Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
  Friend WithEvents cmdCancel As C1.Win.C1Ribbon.RibbonButton
  Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

End Class
