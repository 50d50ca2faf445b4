<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class frmInstallAdaptation
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInstallAdaptation))
        Me.ListBoxInfo = New System.Windows.Forms.ListBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txBase = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txUser = New System.Windows.Forms.TextBox()
        Me.lbUser = New System.Windows.Forms.Label()
        Me.txTemp = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdSetTemp = New System.Windows.Forms.Button()
        Me.cmdSetBase = New System.Windows.Forms.Button()
        Me.cmdSetUser = New System.Windows.Forms.Button()
        Me.cmdSetExe = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txExe = New System.Windows.Forms.TextBox()
        Me.FolderSet = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmdWriteProtocol = New System.Windows.Forms.Button()
        Me.chkTestMode = New System.Windows.Forms.CheckBox()
        Me.cmdContinue = New System.Windows.Forms.Button()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ListBoxMessage = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListBoxInfo
        '
        Me.ListBoxInfo.BackColor = System.Drawing.Color.Ivory
        Me.ListBoxInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.ListBoxInfo, "ListBoxInfo")
        Me.ListBoxInfo.ForeColor = System.Drawing.Color.SteelBlue
        Me.ListBoxInfo.FormattingEnabled = True
        Me.ListBoxInfo.Name = "ListBoxInfo"
        Me.ListBoxInfo.SelectionMode = System.Windows.Forms.SelectionMode.None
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
        'txBase
        '
        Me.txBase.BackColor = System.Drawing.Color.Ivory
        Me.txBase.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.txBase, "txBase")
        Me.txBase.Name = "txBase"
        Me.txBase.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txUser
        '
        Me.txUser.BackColor = System.Drawing.Color.Ivory
        Me.txUser.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.txUser, "txUser")
        Me.txUser.Name = "txUser"
        Me.txUser.ReadOnly = True
        '
        'lbUser
        '
        resources.ApplyResources(Me.lbUser, "lbUser")
        Me.lbUser.Name = "lbUser"
        '
        'txTemp
        '
        Me.txTemp.BackColor = System.Drawing.Color.Ivory
        Me.txTemp.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.txTemp, "txTemp")
        Me.txTemp.Name = "txTemp"
        Me.txTemp.ReadOnly = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmdSetTemp
        '
        resources.ApplyResources(Me.cmdSetTemp, "cmdSetTemp")
        Me.cmdSetTemp.Name = "cmdSetTemp"
        Me.cmdSetTemp.UseVisualStyleBackColor = True
        '
        'cmdSetBase
        '
        resources.ApplyResources(Me.cmdSetBase, "cmdSetBase")
        Me.cmdSetBase.Name = "cmdSetBase"
        Me.cmdSetBase.UseVisualStyleBackColor = True
        '
        'cmdSetUser
        '
        resources.ApplyResources(Me.cmdSetUser, "cmdSetUser")
        Me.cmdSetUser.Name = "cmdSetUser"
        Me.cmdSetUser.UseVisualStyleBackColor = True
        '
        'cmdSetExe
        '
        resources.ApplyResources(Me.cmdSetExe, "cmdSetExe")
        Me.cmdSetExe.Name = "cmdSetExe"
        Me.cmdSetExe.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txExe
        '
        Me.txExe.BackColor = System.Drawing.Color.Ivory
        Me.txExe.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.txExe, "txExe")
        Me.txExe.Name = "txExe"
        Me.txExe.ReadOnly = True
        '
        'cmdWriteProtocol
        '
        resources.ApplyResources(Me.cmdWriteProtocol, "cmdWriteProtocol")
        Me.cmdWriteProtocol.Name = "cmdWriteProtocol"
        Me.cmdWriteProtocol.UseVisualStyleBackColor = True
        '
        'chkTestMode
        '
        resources.ApplyResources(Me.chkTestMode, "chkTestMode")
        Me.chkTestMode.Name = "chkTestMode"
        Me.chkTestMode.UseVisualStyleBackColor = True
        '
        'cmdContinue
        '
        resources.ApplyResources(Me.cmdContinue, "cmdContinue")
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.UseVisualStyleBackColor = True
        '
        'cmdRegister
        '
        resources.ApplyResources(Me.cmdRegister, "cmdRegister")
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'ListBoxMessage
        '
        Me.ListBoxMessage.BackColor = System.Drawing.Color.Ivory
        Me.ListBoxMessage.ForeColor = System.Drawing.Color.SteelBlue
        Me.ListBoxMessage.FormattingEnabled = True
        resources.ApplyResources(Me.ListBoxMessage, "ListBoxMessage")
        Me.ListBoxMessage.Name = "ListBoxMessage"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'frmInstallAdaptation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.ListBoxMessage)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.chkTestMode)
        Me.Controls.Add(Me.cmdWriteProtocol)
        Me.Controls.Add(Me.txExe)
        Me.Controls.Add(Me.txTemp)
        Me.Controls.Add(Me.txUser)
        Me.Controls.Add(Me.txBase)
        Me.Controls.Add(Me.cmdSetExe)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdSetUser)
        Me.Controls.Add(Me.cmdSetBase)
        Me.Controls.Add(Me.cmdSetTemp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbUser)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.ListBoxInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInstallAdaptation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBoxInfo As System.Windows.Forms.ListBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txBase As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txUser As System.Windows.Forms.TextBox
    Friend WithEvents lbUser As System.Windows.Forms.Label
    Friend WithEvents txTemp As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdSetTemp As System.Windows.Forms.Button
    Friend WithEvents cmdSetBase As System.Windows.Forms.Button
    Friend WithEvents cmdSetUser As System.Windows.Forms.Button
    Friend WithEvents cmdSetExe As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txExe As System.Windows.Forms.TextBox
    Friend WithEvents FolderSet As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdWriteProtocol As System.Windows.Forms.Button
    Friend WithEvents chkTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents cmdContinue As System.Windows.Forms.Button
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ListBoxMessage As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
