<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientInstall
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientInstall))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txProgramPath = New System.Windows.Forms.TextBox
        Me.txRootPath = New System.Windows.Forms.TextBox
        Me.cmdFolderRoot = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbRootData = New System.Windows.Forms.Label
        Me.messageBox = New System.Windows.Forms.ListBox
        Me.txUserPath = New System.Windows.Forms.TextBox
        Me.lbUserInfo = New System.Windows.Forms.Label
        Me.cmdFolderUser = New System.Windows.Forms.Button
        Me.txTempPath = New System.Windows.Forms.TextBox
        Me.lbTempInfo = New System.Windows.Forms.Label
        Me.cmdFolderTemp = New System.Windows.Forms.Button
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txProgramPath
        '
        resources.ApplyResources(Me.txProgramPath, "txProgramPath")
        Me.txProgramPath.Name = "txProgramPath"
        '
        'txRootPath
        '
        resources.ApplyResources(Me.txRootPath, "txRootPath")
        Me.txRootPath.Name = "txRootPath"
        '
        'cmdFolderRoot
        '
        resources.ApplyResources(Me.cmdFolderRoot, "cmdFolderRoot")
        Me.cmdFolderRoot.Name = "cmdFolderRoot"
        Me.cmdFolderRoot.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lbRootData
        '
        resources.ApplyResources(Me.lbRootData, "lbRootData")
        Me.lbRootData.Name = "lbRootData"
        '
        'messageBox
        '
        Me.messageBox.FormattingEnabled = True
        resources.ApplyResources(Me.messageBox, "messageBox")
        Me.messageBox.Name = "messageBox"
        '
        'txUserPath
        '
        resources.ApplyResources(Me.txUserPath, "txUserPath")
        Me.txUserPath.Name = "txUserPath"
        '
        'lbUserInfo
        '
        resources.ApplyResources(Me.lbUserInfo, "lbUserInfo")
        Me.lbUserInfo.Name = "lbUserInfo"
        '
        'cmdFolderUser
        '
        resources.ApplyResources(Me.cmdFolderUser, "cmdFolderUser")
        Me.cmdFolderUser.Name = "cmdFolderUser"
        Me.cmdFolderUser.UseVisualStyleBackColor = True
        '
        'txTempPath
        '
        resources.ApplyResources(Me.txTempPath, "txTempPath")
        Me.txTempPath.Name = "txTempPath"
        '
        'lbTempInfo
        '
        resources.ApplyResources(Me.lbTempInfo, "lbTempInfo")
        Me.lbTempInfo.Name = "lbTempInfo"
        '
        'cmdFolderTemp
        '
        resources.ApplyResources(Me.cmdFolderTemp, "cmdFolderTemp")
        Me.cmdFolderTemp.Name = "cmdFolderTemp"
        Me.cmdFolderTemp.UseVisualStyleBackColor = True
        '
        'FileDialog
        '
        Me.FileDialog.FileName = "OpenFileDialog1"
        '
        'frmClientInstall
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.txTempPath)
        Me.Controls.Add(Me.lbTempInfo)
        Me.Controls.Add(Me.cmdFolderTemp)
        Me.Controls.Add(Me.txUserPath)
        Me.Controls.Add(Me.lbUserInfo)
        Me.Controls.Add(Me.cmdFolderUser)
        Me.Controls.Add(Me.messageBox)
        Me.Controls.Add(Me.txRootPath)
        Me.Controls.Add(Me.txProgramPath)
        Me.Controls.Add(Me.lbRootData)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdFolderRoot)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Name = "frmClientInstall"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txProgramPath As System.Windows.Forms.TextBox
    Friend WithEvents txRootPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdFolderRoot As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbRootData As System.Windows.Forms.Label
    Friend WithEvents messageBox As System.Windows.Forms.ListBox
    Friend WithEvents txUserPath As System.Windows.Forms.TextBox
    Friend WithEvents lbUserInfo As System.Windows.Forms.Label
    Friend WithEvents cmdFolderUser As System.Windows.Forms.Button
    Friend WithEvents txTempPath As System.Windows.Forms.TextBox
    Friend WithEvents lbTempInfo As System.Windows.Forms.Label
    Friend WithEvents cmdFolderTemp As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
End Class
