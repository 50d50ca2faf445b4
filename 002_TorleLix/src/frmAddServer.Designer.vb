<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddServer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddServer))
        Me.txServerName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txPassword = New System.Windows.Forms.TextBox()
        Me.txProjectPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUseAlias = New System.Windows.Forms.CheckBox()
        Me.lbAlias = New System.Windows.Forms.Label()
        Me.txAliasName = New System.Windows.Forms.TextBox()
        Me.cmdDBSearch = New System.Windows.Forms.Button()
        Me.cmdFolderSearch = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txProjectFolderPath = New System.Windows.Forms.TextBox()
        Me.FolderSearch = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmdInfoAlias = New System.Windows.Forms.Button()
        Me.chkLocalHost = New System.Windows.Forms.CheckBox()
        Me.PanelProject = New System.Windows.Forms.Panel()
        Me.PanelAlias = New System.Windows.Forms.Panel()
        Me.C1StatusBar1 = New C1.Win.C1Ribbon.C1StatusBar()
        Me.C1cmdOK = New C1.Win.C1Ribbon.RibbonButton()
        Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator()
        Me.C1cmdCancel = New C1.Win.C1Ribbon.RibbonButton()
        Me.chkTestModus = New System.Windows.Forms.CheckBox()
        Me.PanelProject.SuspendLayout()
        Me.PanelAlias.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txServerName
        '
        Me.txServerName.AccessibleDescription = Nothing
        Me.txServerName.AccessibleName = Nothing
        resources.ApplyResources(Me.txServerName, "txServerName")
        Me.txServerName.BackgroundImage = Nothing
        Me.txServerName.Font = Nothing
        Me.txServerName.Name = "txServerName"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'txUserName
        '
        Me.txUserName.AccessibleDescription = Nothing
        Me.txUserName.AccessibleName = Nothing
        resources.ApplyResources(Me.txUserName, "txUserName")
        Me.txUserName.BackgroundImage = Nothing
        Me.txUserName.Font = Nothing
        Me.txUserName.Name = "txUserName"
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.Name = "Label4"
        '
        'txPassword
        '
        Me.txPassword.AccessibleDescription = Nothing
        Me.txPassword.AccessibleName = Nothing
        resources.ApplyResources(Me.txPassword, "txPassword")
        Me.txPassword.BackgroundImage = Nothing
        Me.txPassword.Font = Nothing
        Me.txPassword.Name = "txPassword"
        '
        'txProjectPath
        '
        Me.txProjectPath.AccessibleDescription = Nothing
        Me.txProjectPath.AccessibleName = Nothing
        resources.ApplyResources(Me.txProjectPath, "txProjectPath")
        Me.txProjectPath.BackgroundImage = Nothing
        Me.txProjectPath.Font = Nothing
        Me.txProjectPath.Name = "txProjectPath"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'chkUseAlias
        '
        Me.chkUseAlias.AccessibleDescription = Nothing
        Me.chkUseAlias.AccessibleName = Nothing
        resources.ApplyResources(Me.chkUseAlias, "chkUseAlias")
        Me.chkUseAlias.BackgroundImage = Nothing
        Me.chkUseAlias.Font = Nothing
        Me.chkUseAlias.Name = "chkUseAlias"
        Me.chkUseAlias.UseVisualStyleBackColor = True
        '
        'lbAlias
        '
        Me.lbAlias.AccessibleDescription = Nothing
        Me.lbAlias.AccessibleName = Nothing
        resources.ApplyResources(Me.lbAlias, "lbAlias")
        Me.lbAlias.Font = Nothing
        Me.lbAlias.Name = "lbAlias"
        '
        'txAliasName
        '
        Me.txAliasName.AccessibleDescription = Nothing
        Me.txAliasName.AccessibleName = Nothing
        resources.ApplyResources(Me.txAliasName, "txAliasName")
        Me.txAliasName.BackgroundImage = Nothing
        Me.txAliasName.Font = Nothing
        Me.txAliasName.Name = "txAliasName"
        '
        'cmdDBSearch
        '
        Me.cmdDBSearch.AccessibleDescription = Nothing
        Me.cmdDBSearch.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdDBSearch, "cmdDBSearch")
        Me.cmdDBSearch.BackgroundImage = Nothing
        Me.cmdDBSearch.Font = Nothing
        Me.cmdDBSearch.Name = "cmdDBSearch"
        Me.cmdDBSearch.TabStop = False
        Me.cmdDBSearch.UseVisualStyleBackColor = True
        '
        'cmdFolderSearch
        '
        Me.cmdFolderSearch.AccessibleDescription = Nothing
        Me.cmdFolderSearch.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdFolderSearch, "cmdFolderSearch")
        Me.cmdFolderSearch.BackgroundImage = Nothing
        Me.cmdFolderSearch.Font = Nothing
        Me.cmdFolderSearch.Name = "cmdFolderSearch"
        Me.cmdFolderSearch.TabStop = False
        Me.cmdFolderSearch.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = Nothing
        Me.Label6.AccessibleName = Nothing
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Font = Nothing
        Me.Label6.Name = "Label6"
        '
        'txProjectFolderPath
        '
        Me.txProjectFolderPath.AccessibleDescription = Nothing
        Me.txProjectFolderPath.AccessibleName = Nothing
        resources.ApplyResources(Me.txProjectFolderPath, "txProjectFolderPath")
        Me.txProjectFolderPath.BackgroundImage = Nothing
        Me.txProjectFolderPath.Font = Nothing
        Me.txProjectFolderPath.Name = "txProjectFolderPath"
        '
        'FolderSearch
        '
        resources.ApplyResources(Me.FolderSearch, "FolderSearch")
        '
        'cmdInfoAlias
        '
        Me.cmdInfoAlias.AccessibleDescription = Nothing
        Me.cmdInfoAlias.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdInfoAlias, "cmdInfoAlias")
        Me.cmdInfoAlias.BackgroundImage = Nothing
        Me.cmdInfoAlias.Font = Nothing
        Me.cmdInfoAlias.Name = "cmdInfoAlias"
        Me.cmdInfoAlias.TabStop = False
        Me.cmdInfoAlias.UseVisualStyleBackColor = True
        '
        'chkLocalHost
        '
        Me.chkLocalHost.AccessibleDescription = Nothing
        Me.chkLocalHost.AccessibleName = Nothing
        resources.ApplyResources(Me.chkLocalHost, "chkLocalHost")
        Me.chkLocalHost.BackgroundImage = Nothing
        Me.chkLocalHost.Font = Nothing
        Me.chkLocalHost.Name = "chkLocalHost"
        Me.chkLocalHost.TabStop = False
        Me.chkLocalHost.UseVisualStyleBackColor = True
        '
        'PanelProject
        '
        Me.PanelProject.AccessibleDescription = Nothing
        Me.PanelProject.AccessibleName = Nothing
        resources.ApplyResources(Me.PanelProject, "PanelProject")
        Me.PanelProject.BackgroundImage = Nothing
        Me.PanelProject.Controls.Add(Me.txProjectFolderPath)
        Me.PanelProject.Controls.Add(Me.txProjectPath)
        Me.PanelProject.Controls.Add(Me.Label1)
        Me.PanelProject.Controls.Add(Me.cmdFolderSearch)
        Me.PanelProject.Controls.Add(Me.cmdDBSearch)
        Me.PanelProject.Controls.Add(Me.Label6)
        Me.PanelProject.Font = Nothing
        Me.PanelProject.Name = "PanelProject"
        '
        'PanelAlias
        '
        Me.PanelAlias.AccessibleDescription = Nothing
        Me.PanelAlias.AccessibleName = Nothing
        resources.ApplyResources(Me.PanelAlias, "PanelAlias")
        Me.PanelAlias.BackgroundImage = Nothing
        Me.PanelAlias.Controls.Add(Me.cmdInfoAlias)
        Me.PanelAlias.Controls.Add(Me.txAliasName)
        Me.PanelAlias.Controls.Add(Me.lbAlias)
        Me.PanelAlias.Font = Nothing
        Me.PanelAlias.Name = "PanelAlias"
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.AccessibleDescription = Nothing
        Me.C1StatusBar1.AccessibleName = Nothing
        resources.ApplyResources(Me.C1StatusBar1, "C1StatusBar1")
        Me.C1StatusBar1.Name = "C1StatusBar1"
        Me.C1StatusBar1.RightPaneItems.Add(Me.C1cmdOK)
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonSeparator1)
        Me.C1StatusBar1.RightPaneItems.Add(Me.C1cmdCancel)
        '
        'C1cmdOK
        '
        resources.ApplyResources(Me.C1cmdOK, "C1cmdOK")
        Me.C1cmdOK.ID = "C1cmdOK"
        '
        'RibbonSeparator1
        '
        resources.ApplyResources(Me.RibbonSeparator1, "RibbonSeparator1")
        Me.RibbonSeparator1.ID = "RibbonSeparator1"
        '
        'C1cmdCancel
        '
        resources.ApplyResources(Me.C1cmdCancel, "C1cmdCancel")
        Me.C1cmdCancel.ID = "C1cmdCancel"
        '
        'chkTestModus
        '
        Me.chkTestModus.AccessibleDescription = Nothing
        Me.chkTestModus.AccessibleName = Nothing
        resources.ApplyResources(Me.chkTestModus, "chkTestModus")
        Me.chkTestModus.BackgroundImage = Nothing
        Me.chkTestModus.Font = Nothing
        Me.chkTestModus.Name = "chkTestModus"
        Me.chkTestModus.UseVisualStyleBackColor = True
        '
        'frmAddServer
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.chkTestModus)
        Me.Controls.Add(Me.C1StatusBar1)
        Me.Controls.Add(Me.PanelAlias)
        Me.Controls.Add(Me.PanelProject)
        Me.Controls.Add(Me.chkLocalHost)
        Me.Controls.Add(Me.chkUseAlias)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txPassword)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txUserName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txServerName)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddServer"
        Me.PanelProject.ResumeLayout(False)
        Me.PanelProject.PerformLayout()
        Me.PanelAlias.ResumeLayout(False)
        Me.PanelAlias.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txPassword As System.Windows.Forms.TextBox
    Friend WithEvents txProjectPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUseAlias As System.Windows.Forms.CheckBox
    Friend WithEvents lbAlias As System.Windows.Forms.Label
    Friend WithEvents txAliasName As System.Windows.Forms.TextBox
    Friend WithEvents cmdDBSearch As System.Windows.Forms.Button
    Friend WithEvents cmdFolderSearch As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txProjectFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents FolderSearch As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdInfoAlias As System.Windows.Forms.Button
    Friend WithEvents chkLocalHost As System.Windows.Forms.CheckBox
    Friend WithEvents PanelProject As System.Windows.Forms.Panel
    Friend WithEvents PanelAlias As System.Windows.Forms.Panel
    Friend WithEvents C1StatusBar1 As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents C1cmdCancel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents C1cmdOK As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents chkTestModus As System.Windows.Forms.CheckBox
End Class
