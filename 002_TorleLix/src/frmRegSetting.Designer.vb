<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegSetting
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
    Me.C1StatusBar = New C1.Win.C1Ribbon.C1StatusBar
    Me.cmdOK = New C1.Win.C1Ribbon.RibbonButton
    Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator
    Me.cmdCancel = New C1.Win.C1Ribbon.RibbonButton
    Me.txKeyValue = New System.Windows.Forms.TextBox
    Me.cmdGetFolderName = New System.Windows.Forms.Button
    Me.lbRegKeyName = New System.Windows.Forms.Label
    Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
    CType(Me.C1StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'C1StatusBar
    '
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
    Me.cmdOK.Text = "   OK   "
    '
    'RibbonSeparator1
    '
    Me.RibbonSeparator1.Name = "RibbonSeparator1"
    '
    'cmdCancel
    '
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Text = "Abbruch"
    '
    'txKeyValue
    '
    Me.txKeyValue.Location = New System.Drawing.Point(12, 41)
    Me.txKeyValue.Name = "txKeyValue"
    Me.txKeyValue.Size = New System.Drawing.Size(368, 20)
    Me.txKeyValue.TabIndex = 1
    '
    'cmdGetFolderName
    '
    Me.cmdGetFolderName.Location = New System.Drawing.Point(386, 40)
    Me.cmdGetFolderName.Name = "cmdGetFolderName"
    Me.cmdGetFolderName.Size = New System.Drawing.Size(32, 21)
    Me.cmdGetFolderName.TabIndex = 2
    Me.cmdGetFolderName.Text = "..."
    Me.cmdGetFolderName.UseVisualStyleBackColor = True
    '
    'lbRegKeyName
    '
    Me.lbRegKeyName.Location = New System.Drawing.Point(12, 19)
    Me.lbRegKeyName.Name = "lbRegKeyName"
    Me.lbRegKeyName.Size = New System.Drawing.Size(412, 19)
    Me.lbRegKeyName.TabIndex = 3
    Me.lbRegKeyName.Text = "Label1"
    '
    'frmRegSetting
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundColor = System.Drawing.Color.AliceBlue
    Me.ClientSize = New System.Drawing.Size(426, 107)
    Me.Controls.Add(Me.lbRegKeyName)
    Me.Controls.Add(Me.cmdGetFolderName)
    Me.Controls.Add(Me.txKeyValue)
    Me.Controls.Add(Me.C1StatusBar)
    Me.Name = "frmRegSetting"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Neuer Pfad für Registry Eintrag setzen"
    CType(Me.C1StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents C1StatusBar As C1.Win.C1Ribbon.C1StatusBar
  Friend WithEvents cmdOK As C1.Win.C1Ribbon.RibbonButton
  Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
  Friend WithEvents cmdCancel As C1.Win.C1Ribbon.RibbonButton
  Friend WithEvents txKeyValue As System.Windows.Forms.TextBox
  Friend WithEvents cmdGetFolderName As System.Windows.Forms.Button
  Friend WithEvents lbRegKeyName As System.Windows.Forms.Label
  Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
End Class
