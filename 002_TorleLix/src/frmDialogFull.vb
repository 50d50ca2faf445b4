' Declares part of a ribbon-style dialog form. The constructor builds its controls, and Dispose
' releases the designer's component container before the base form cleans up. The fields hold the
' designer's controls, one instance of each sub-dialog, and the form's working state. Controls
' declared WithEvents can have event handlers attached to them through Handles clauses.
Imports FL.Setup.Globals
Imports C1.Win.C1FlexGrid
Imports FirebirdSql.Data.FirebirdClient
Imports FL.Tools.scriptTransact
Imports FL.Tools.clsDatenbankTools
Imports FL.Tools.classes.FL1
Imports FL.Tools.classes.FL2
Imports FL.Tools.misc
Imports FL.Tools.translation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    ''' <summary>
    ''' Field initializers run before this body, including the sub-dialog instances and lists below,
    ''' so they are already set when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Windows Form Designer generated code "

    'Windows Form überschreibt die Dispose-Methode, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose; during finalization disposing is
        ' False, and only the base cleanup runs.
        If disposing Then
            ' components can be Nothing, so this check prevents a null reference when there is
            ' nothing to release.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is set, so the form's own resources are
        ' always released, after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents userInfo_CurrentServer As ListBox
    Friend WithEvents txVarious5 As TextBox
    Friend WithEvents lbVariousH5 As Label
    Friend WithEvents rbShowDisk As RadioButton
    Friend WithEvents TimerExit As Timer
    Friend WithEvents txVarious7 As TextBox
    Friend WithEvents lbVariousH7 As Label
    Friend WithEvents lbCheckCFGInfo As Label
    Friend WithEvents cmdGalnoRio As Button
    Friend WithEvents C1RemarkLeft As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents grpBackup As GroupBox
    Friend WithEvents cmdBackupSearchMulti As Button
    Friend WithEvents cmdBackupShowList As Button
    Friend WithEvents lbBackupStatus As Label
    Friend WithEvents cmdBackupSearchFolder As Button
    Friend WithEvents comboBackup As ComboBox
    Friend WithEvents cmdBackupRemove As Button
    Friend WithEvents cmdBackupActivate As Button
    Friend WithEvents grpEinstellungenUser As GroupBox
    Friend WithEvents fxRegistryCU As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdDialogRegSettingsCU As Button
    Friend WithEvents popupSetRegistry As ContextMenuStrip
    Friend WithEvents ppRegEdit As ToolStripMenuItem
    Friend WithEvents ppRegistryOpen As ToolStripMenuItem
    Friend WithEvents ppExplorer As ToolStripMenuItem
    Friend WithEvents ContextMenuBackup As ContextMenuStrip
    Friend WithEvents ppBackupActivate As ToolStripMenuItem
    Friend WithEvents ppBackupMergeToCurrent As ToolStripMenuItem
    Friend WithEvents ListBoxFunctions As ListBox
    Friend WithEvents grpBackupInit As GroupBox
    Friend WithEvents cmdBackupVisible As Button
    Friend WithEvents lbBackupVisible As Label
    Friend WithEvents grpFunktionen As GroupBox
    Friend WithEvents grpDummy As GroupBox
    Friend WithEvents userInfo_Maintenance As ListBox
    Friend WithEvents ListBoxProzessorInfo As ListBox
    Friend WithEvents grpDiagnostic As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDiagnostic_ShowProtocol As System.Windows.Forms.Button
    Friend WithEvents cmdDiagnostic_MailToZennelia As System.Windows.Forms.Button
    Friend WithEvents cmdDiagnostic_Show As System.Windows.Forms.Button
    Friend WithEvents TimerProgress As System.Windows.Forms.Timer


    'Eigene Subformulare
#End Region

    ''' <summary>
    ''' Each sub-dialog is built together with this form, so all nine exist even if none is ever
    ''' shown.
    ''' </summary>
    Private m_frmAddServer As New frmAddServer()
    Private m_frmSQLScript As New frmSQLScript()
    Private m_frmTextString As New frmTextString()
    Private m_frmDeInstall As New frmDeInstall()
    Private m_frmMessage As New frmMessage()
    Private m_frmSaveRestore As New frmSaveRestore()
    Private m_frmLicenceManager As New frmLicenceManager()
    Private m_frmLicenceInstall As New frmLicenceInstall()
    Private m_frmClientInstall As New frmClientInstall()

    Private m_ImmediateClose As Boolean = False
    Private mDragObject As String = Nothing
    Private m_ExitWithOutSave As Boolean = False
    Private m_FBassembly As System.Reflection.Assembly
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so items can be added or enumerated without a
    ''' null check.
    ''' </summary>
    Private serverList As New List(Of ServerInfo)()
    ''' <summary>
    ''' Starts True, unlike the form's other Boolean flags, which all start False.
    ''' </summary>
    Private mCheckZenneliaNet As Boolean = True
    Private _variousContent As GlobalDefinition.eVariousContent
    Private _variousStatusLoad As Boolean
    Private _firebirdInstall As clsFirebird
    ''' <summary>
    ''' Stays Nothing until a thread is assigned, so a Nothing check tells whether one has been
    ''' stored.
    ''' </summary>
    Private _currentthread As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Also starts as an empty list, so it is never Nothing before first use.
    ''' </summary>
    Private _transportFileList As New List(Of clsFileSaveObject)()
    Private _selectedRegistryGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Private _MouseModifierActive As Boolean = False

    ''' <summary>
    ''' The two constants below it match the standard short names of the Windows registry roots,
    ''' HKEY_LOCAL_MACHINE and HKEY_CURRENT_USER.
    ''' </summary>
    Private Const _oneSpace As String = " "
    Private Const _HKLM As String = "HKLM"
    Private Const _HKCU As String = "HKCU"

End Class
