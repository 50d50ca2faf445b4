<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgress))
    Me.pB = New System.Windows.Forms.ProgressBar
    Me.lbAction = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'pB
    '
    resources.ApplyResources(Me.pB, "pB")
    Me.pB.Name = "pB"
    '
    'lbAction
    '
    resources.ApplyResources(Me.lbAction, "lbAction")
    Me.lbAction.Name = "lbAction"
    '
    'frmProgress
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.AliceBlue
    Me.Controls.Add(Me.lbAction)
    Me.Controls.Add(Me.pB)
    Me.Name = "frmProgress"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents pB As System.Windows.Forms.ProgressBar
  Friend WithEvents lbAction As System.Windows.Forms.Label
End Class
