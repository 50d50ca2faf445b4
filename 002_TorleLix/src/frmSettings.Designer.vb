<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.txSettingsBasePath = New System.Windows.Forms.TextBox()
        Me.cmdSettingsBasePath = New System.Windows.Forms.Button()
        Me.PanelFRILOroot = New System.Windows.Forms.Panel()
        Me.lbFRILOroot = New System.Windows.Forms.Label()
        Me.PanelFRILOprg = New System.Windows.Forms.Panel()
        Me.PanelZENNELIAPersonal = New System.Windows.Forms.Panel()
        Me.txSettingsPersonalPath = New System.Windows.Forms.TextBox()
        Me.lbFRILOpersonal = New System.Windows.Forms.Label()
        Me.cmdSettingsPersonalPath = New System.Windows.Forms.Button()
        Me.FolderSearch = New System.Windows.Forms.FolderBrowserDialog()
        Me.C1StatusBar1 = New C1.Win.C1Ribbon.C1StatusBar()
        Me.cmdSettingsDefault = New C1.Win.C1Ribbon.RibbonButton()
        Me.RibbonSeparator2 = New C1.Win.C1Ribbon.RibbonSeparator()
        Me.cmdOK = New C1.Win.C1Ribbon.RibbonButton()
        Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator()
        Me.cmdCancel = New C1.Win.C1Ribbon.RibbonButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txSettingsTempPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSettingsTempPath = New System.Windows.Forms.Button()
        Me.PanelFRILOroot.SuspendLayout()
        Me.PanelFRILOprg.SuspendLayout()
        Me.PanelZENNELIAPersonal.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txSettingsBasePath
        '
        resources.ApplyResources(Me.txSettingsBasePath, "txSettingsBasePath")
        Me.txSettingsBasePath.Name = "txSettingsBasePath"
        '
        'cmdSettingsBasePath
        '
        resources.ApplyResources(Me.cmdSettingsBasePath, "cmdSettingsBasePath")
        Me.cmdSettingsBasePath.Name = "cmdSettingsBasePath"
        Me.cmdSettingsBasePath.UseVisualStyleBackColor = True
        '
        'PanelFRILOroot
        '
        Me.PanelFRILOroot.Controls.Add(Me.txSettingsBasePath)
        Me.PanelFRILOroot.Controls.Add(Me.lbFRILOroot)
        Me.PanelFRILOroot.Controls.Add(Me.cmdSettingsBasePath)
        resources.ApplyResources(Me.PanelFRILOroot, "PanelFRILOroot")
        Me.PanelFRILOroot.Name = "PanelFRILOroot"
        '
        'lbFRILOroot
        '
        resources.ApplyResources(Me.lbFRILOroot, "lbFRILOroot")
        Me.lbFRILOroot.Name = "lbFRILOroot"
        '
        'PanelFRILOprg
        '
        Me.PanelFRILOprg.Controls.Add(Me.PanelFRILOroot)
        resources.ApplyResources(Me.PanelFRILOprg, "PanelFRILOprg")
        Me.PanelFRILOprg.Name = "PanelFRILOprg"
        '
        'PanelZENNELIAPersonal
        '
        Me.PanelZENNELIAPersonal.Controls.Add(Me.txSettingsPersonalPath)
        Me.PanelZENNELIAPersonal.Controls.Add(Me.lbFRILOpersonal)
        Me.PanelZENNELIAPersonal.Controls.Add(Me.cmdSettingsPersonalPath)
        resources.ApplyResources(Me.PanelZENNELIAPersonal, "PanelZENNELIAPersonal")
        Me.PanelZENNELIAPersonal.Name = "PanelZENNELIAPersonal"
        '
        'txSettingsPersonalPath
        '
        resources.ApplyResources(Me.txSettingsPersonalPath, "txSettingsPersonalPath")
        Me.txSettingsPersonalPath.Name = "txSettingsPersonalPath"
        '
        'lbFRILOpersonal
        '
        resources.ApplyResources(Me.lbFRILOpersonal, "lbFRILOpersonal")
        Me.lbFRILOpersonal.Name = "lbFRILOpersonal"
        '
        'cmdSettingsPersonalPath
        '
        resources.ApplyResources(Me.cmdSettingsPersonalPath, "cmdSettingsPersonalPath")
        Me.cmdSettingsPersonalPath.Name = "cmdSettingsPersonalPath"
        Me.cmdSettingsPersonalPath.UseVisualStyleBackColor = True
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Name = "C1StatusBar1"
        Me.C1StatusBar1.RightPaneItems.Add(Me.cmdSettingsDefault)
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonSeparator2)
        Me.C1StatusBar1.RightPaneItems.Add(Me.cmdOK)
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonSeparator1)
        Me.C1StatusBar1.RightPaneItems.Add(Me.cmdCancel)
        '
        'cmdSettingsDefault
        '
        Me.cmdSettingsDefault.Name = "cmdSettingsDefault"
        resources.ApplyResources(Me.cmdSettingsDefault, "cmdSettingsDefault")
        '
        'RibbonSeparator2
        '
        Me.RibbonSeparator2.Name = "RibbonSeparator2"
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txSettingsTempPath)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmdSettingsTempPath)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'txSettingsTempPath
        '
        resources.ApplyResources(Me.txSettingsTempPath, "txSettingsTempPath")
        Me.txSettingsTempPath.Name = "txSettingsTempPath"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cmdSettingsTempPath
        '
        resources.ApplyResources(Me.cmdSettingsTempPath, "cmdSettingsTempPath")
        Me.cmdSettingsTempPath.Name = "cmdSettingsTempPath"
        Me.cmdSettingsTempPath.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.C1StatusBar1)
        Me.Controls.Add(Me.PanelZENNELIAPersonal)
        Me.Controls.Add(Me.PanelFRILOprg)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.PanelFRILOroot.ResumeLayout(False)
        Me.PanelFRILOroot.PerformLayout()
        Me.PanelFRILOprg.ResumeLayout(False)
        Me.PanelZENNELIAPersonal.ResumeLayout(False)
        Me.PanelZENNELIAPersonal.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txSettingsBasePath As System.Windows.Forms.TextBox
    Friend WithEvents cmdSettingsBasePath As System.Windows.Forms.Button
    Friend WithEvents PanelFRILOroot As System.Windows.Forms.Panel
    Friend WithEvents PanelFRILOprg As System.Windows.Forms.Panel
    Friend WithEvents PanelZENNELIAPersonal As System.Windows.Forms.Panel
    Friend WithEvents lbFRILOpersonal As System.Windows.Forms.Label
    Friend WithEvents txSettingsPersonalPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdSettingsPersonalPath As System.Windows.Forms.Button
    Friend WithEvents FolderSearch As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents C1StatusBar1 As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents cmdCancel As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents cmdOK As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txSettingsTempPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdSettingsTempPath As System.Windows.Forms.Button
    Friend WithEvents lbFRILOroot As System.Windows.Forms.Label
    Friend WithEvents cmdSettingsDefault As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator2 As C1.Win.C1Ribbon.RibbonSeparator
End Class
