Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TorleLix.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AdditionRemarks() As String
            Get
                Return ResourceManager.GetString("AdditionRemarks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AdminRequired() As String
            Get
                Return ResourceManager.GetString("AdminRequired", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AktiveInstallation() As String
            Get
                Return ResourceManager.GetString("AktiveInstallation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AktiveInstallation_001() As String
            Get
                Return ResourceManager.GetString("AktiveInstallation_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AktiveInstallation_002() As String
            Get
                Return ResourceManager.GetString("AktiveInstallation_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AktiveInstallation_003() As String
            Get
                Return ResourceManager.GetString("AktiveInstallation_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AktualisiertAuf() As String
            Get
                Return ResourceManager.GetString("AktualisiertAuf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AnswerNo() As String
            Get
                Return ResourceManager.GetString("AnswerNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AnswerYes() As String
            Get
                Return ResourceManager.GetString("AnswerYes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblyCacheRead() As String
            Get
                Return ResourceManager.GetString("AssemblyCacheRead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblyDelete() As String
            Get
                Return ResourceManager.GetString("AssemblyDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblyDeleteVersion() As String
            Get
                Return ResourceManager.GetString("AssemblyDeleteVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblyLoaded() As String
            Get
                Return ResourceManager.GetString("AssemblyLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblyRemoved() As String
            Get
                Return ResourceManager.GetString("AssemblyRemoved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Back() As String
            Get
                Return ResourceManager.GetString("Back", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Installation_001() As String
            Get
                Return ResourceManager.GetString("Backup_Installation_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Installation_002() As String
            Get
                Return ResourceManager.GetString("Backup_Installation_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Installation_003() As String
            Get
                Return ResourceManager.GetString("Backup_Installation_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Installation_aktivieren() As String
            Get
                Return ResourceManager.GetString("Backup_Installation_aktivieren", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Installation_Delete() As String
            Get
                Return ResourceManager.GetString("Backup_Installation_Delete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Installation_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("Backup_Installation_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_nichts_gefunden() As String
            Get
                Return ResourceManager.GetString("Backup_nichts_gefunden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Backup_Selected_Not_Found() As String
            Get
                Return ResourceManager.GetString("Backup_Selected_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupCreateSuccess() As String
            Get
                Return ResourceManager.GetString("BackupCreateSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupDelete_001() As String
            Get
                Return ResourceManager.GetString("BackupDelete_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupDelete_002() As String
            Get
                Return ResourceManager.GetString("BackupDelete_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupDelete_003() As String
            Get
                Return ResourceManager.GetString("BackupDelete_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupExists() As String
            Get
                Return ResourceManager.GetString("BackupExists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupFailedProgramFolderEmpty() As String
            Get
                Return ResourceManager.GetString("BackupFailedProgramFolderEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupInstallationAvailable() As String
            Get
                Return ResourceManager.GetString("BackupInstallationAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupMergedToCurrent() As String
            Get
                Return ResourceManager.GetString("BackupMergedToCurrent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BackupNameAskFor() As String
            Get
                Return ResourceManager.GetString("BackupNameAskFor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_ASM_Error() As String
            Get
                Return ResourceManager.GetString("Basic_ASM_Error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_ASM_Register() As String
            Get
                Return ResourceManager.GetString("Basic_ASM_Register", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_ASM_Utility_Not_Found() As String
            Get
                Return ResourceManager.GetString("Basic_ASM_Utility_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_Component_To_GAC() As String
            Get
                Return ResourceManager.GetString("Basic_Component_To_GAC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_Database_Be_Installed() As String
            Get
                Return ResourceManager.GetString("Basic_Database_Be_Installed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_Demo_Be_Installed() As String
            Get
                Return ResourceManager.GetString("Basic_Demo_Be_Installed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_GAC_Error_During_Load() As String
            Get
                Return ResourceManager.GetString("Basic_GAC_Error_During_Load", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_GAC_load() As String
            Get
                Return ResourceManager.GetString("Basic_GAC_load", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_GAC_Loaded() As String
            Get
                Return ResourceManager.GetString("Basic_GAC_Loaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic_Installation_Finished() As String
            Get
                Return ResourceManager.GetString("Basic_Installation_Finished", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basislizenz() As String
            Get
                Return ResourceManager.GetString("Basislizenz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property book() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("book", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckInstalledDisks() As String
            Get
                Return ResourceManager.GetString("CheckInstalledDisks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ClientInstallationError() As String
            Get
                Return ResourceManager.GetString("ClientInstallationError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ClientInstallationSuccessfull() As String
            Get
                Return ResourceManager.GetString("ClientInstallationSuccessfull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property combo_Client_Installation() As String
            Get
                Return ResourceManager.GetString("combo_Client_Installation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Demo_Installieren() As String
            Get
                Return ResourceManager.GetString("Combo_Demo_Installieren", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Explorer_Basis() As String
            Get
                Return ResourceManager.GetString("Combo_Explorer_Basis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Explorer_Daten() As String
            Get
                Return ResourceManager.GetString("Combo_Explorer_Daten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Explorer_Installation() As String
            Get
                Return ResourceManager.GetString("Combo_Explorer_Installation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Explorer_Programm() As String
            Get
                Return ResourceManager.GetString("Combo_Explorer_Programm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Explorer_Root() As String
            Get
                Return ResourceManager.GetString("Combo_Explorer_Root", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Explorer_User() As String
            Get
                Return ResourceManager.GetString("Combo_Explorer_User", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_GAC_Load_All() As String
            Get
                Return ResourceManager.GetString("Combo_GAC_Load_All", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Neu_Registrieren() As String
            Get
                Return ResourceManager.GetString("Combo_Neu_Registrieren", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Save_Restore() As String
            Get
                Return ResourceManager.GetString("Combo_Save_Restore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_Show_Logs() As String
            Get
                Return ResourceManager.GetString("Combo_Show_Logs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Combo_ShowInstalledSoftware() As String
            Get
                Return ResourceManager.GetString("Combo_ShowInstalledSoftware", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ComponentRegister() As String
            Get
                Return ResourceManager.GetString("ComponentRegister", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ComponentRegistryOff() As String
            Get
                Return ResourceManager.GetString("ComponentRegistryOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Computer_001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Computer_001", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Computer_002() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Computer_002", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ConfigMustHaveProgramPath() As String
            Get
                Return ResourceManager.GetString("ConfigMustHaveProgramPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfigToBeUsedOnlyWithZenneliaNext() As String
            Get
                Return ResourceManager.GetString("ConfigToBeUsedOnlyWithZenneliaNext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ContentOfGlobalAssemblyCache() As String
            Get
                Return ResourceManager.GetString("ContentOfGlobalAssemblyCache", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ContentsOfLicenceFileFLDISKBIN() As String
            Get
                Return ResourceManager.GetString("ContentsOfLicenceFileFLDISKBIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property current() As String
            Get
                Return ResourceManager.GetString("current", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurrentDataPathTooLong() As String
            Get
                Return ResourceManager.GetString("CurrentDataPathTooLong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSelect_001() As String
            Get
                Return ResourceManager.GetString("DatabaseSelect_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSelect_002() As String
            Get
                Return ResourceManager.GetString("DatabaseSelect_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSelect_003() As String
            Get
                Return ResourceManager.GetString("DatabaseSelect_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSelect_004() As String
            Get
                Return ResourceManager.GetString("DatabaseSelect_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSQL_001() As String
            Get
                Return ResourceManager.GetString("DatabaseSQL_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSQL_002() As String
            Get
                Return ResourceManager.GetString("DatabaseSQL_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSQL_003() As String
            Get
                Return ResourceManager.GetString("DatabaseSQL_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseSQL_004() As String
            Get
                Return ResourceManager.GetString("DatabaseSQL_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Alias() As String
            Get
                Return ResourceManager.GetString("dbCheck_Alias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Alias_Name() As String
            Get
                Return ResourceManager.GetString("dbCheck_Alias_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Call_Admin() As String
            Get
                Return ResourceManager.GetString("dbCheck_Call_Admin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Admin_Call() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Admin_Call", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Available() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Available", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Create() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Create", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_CreateDelete() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_CreateDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Default_Copy() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Default_Copy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Default_Copy_Failed() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Default_Copy_Failed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Exists() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Exists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Failed() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Failed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Be_Installed() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Be_Installed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Check_Error() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Check_Error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Installation_From() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Installation_From", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Installed_But_Not_Active() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Installed_But_Not_Active", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Not_Checked() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Not_Checked", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Not_Installed_From_Zennelia() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Not_Installed_From_Zennelia", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Port() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Port", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Port_On_Server_Found() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Port_On_Server_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Server_Not_Found() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Server_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Service_Not_Found() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Service_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Firebird_Start_Manually() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Firebird_Start_Manually", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Name_Of_Service() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Name_Of_Service", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_No_Servername() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_No_Servername", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_No_ServerObject() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_No_ServerObject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_NoCheck() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_NoCheck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_Not_Exist() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_Not_Exist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbCheck_Database_User_PW() As String
            Get
                Return ResourceManager.GetString("dbCheck_Database_User_PW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbZenneliaCheck_001() As String
            Get
                Return ResourceManager.GetString("dbZenneliaCheck_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_001() As String
            Get
                Return ResourceManager.GetString("dbSelect_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_002() As String
            Get
                Return ResourceManager.GetString("dbSelect_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_003() As String
            Get
                Return ResourceManager.GetString("dbSelect_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_004() As String
            Get
                Return ResourceManager.GetString("dbSelect_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_005() As String
            Get
                Return ResourceManager.GetString("dbSelect_005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_006() As String
            Get
                Return ResourceManager.GetString("dbSelect_006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbSelect_DB900_Failed() As String
            Get
                Return ResourceManager.GetString("dbSelect_DB900_Failed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeInstallFinished() As String
            Get
                Return ResourceManager.GetString("DeInstallFinished", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteFiles() As String
            Get
                Return ResourceManager.GetString("DeleteFiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property deleteFolder() As String
            Get
                Return ResourceManager.GetString("deleteFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property deleteRegisteredComponente() As String
            Get
                Return ResourceManager.GetString("deleteRegisteredComponente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DemoProjectInstalled() As String
            Get
                Return ResourceManager.GetString("DemoProjectInstalled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DemoProjectsLoaded() As String
            Get
                Return ResourceManager.GetString("DemoProjectsLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Diagnose() As String
            Get
                Return ResourceManager.GetString("Diagnose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiagnosticCustomComputer() As String
            Get
                Return ResourceManager.GetString("DiagnosticCustomComputer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiagnosticForCustom() As String
            Get
                Return ResourceManager.GetString("DiagnosticForCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DieNeueLizenzWurdeErfolgreichInstalliert() As String
            Get
                Return ResourceManager.GetString("DieNeueLizenzWurdeErfolgreichInstalliert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Disk_C_D_Not_Found() As String
            Get
                Return ResourceManager.GetString("Disk_C_D_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Disks() As String
            Get
                Return ResourceManager.GetString("Disks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiskView_000() As String
            Get
                Return ResourceManager.GetString("DiskView_000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiskView_001() As String
            Get
                Return ResourceManager.GetString("DiskView_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiskView_002() As String
            Get
                Return ResourceManager.GetString("DiskView_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiskView_003() As String
            Get
                Return ResourceManager.GetString("DiskView_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiskView_Header() As String
            Get
                Return ResourceManager.GetString("DiskView_Header", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Docu_Not_Found_Insert_Disc() As String
            Get
                Return ResourceManager.GetString("Docu_Not_Found_Insert_Disc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dok_FCC_Netzwerk_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("Dok_FCC_Netzwerk_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dok_FCC_Nicht_Vorhanden() As String
            Get
                Return ResourceManager.GetString("Dok_FCC_Nicht_Vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Einstellungen_CFG() As String
            Get
                Return ResourceManager.GetString("Einstellungen_CFG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Einstellungen_ComputerInfo() As String
            Get
                Return ResourceManager.GetString("Einstellungen_ComputerInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Einstellungen_Projektverwaltung() As String
            Get
                Return ResourceManager.GetString("Einstellungen_Projektverwaltung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnvironmentVariables() As String
            Get
                Return ResourceManager.GetString("EnvironmentVariables", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ergaenzt() As String
            Get
                Return ResourceManager.GetString("Ergaenzt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_Directory_Move() As String
            Get
                Return ResourceManager.GetString("Error_Directory_Move", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_FCC_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("Error_FCC_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_File_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("Error_File_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_Installation_nicht_startbar() As String
            Get
                Return ResourceManager.GetString("Error_Installation_nicht_startbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_keine_Zennelia_Projekte() As String
            Get
                Return ResourceManager.GetString("Error_keine_Zennelia_Projekte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_Letzter_Servereintrag() As String
            Get
                Return ResourceManager.GetString("Error_Letzter_Servereintrag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_Programm_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("Error_Programm_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_Prozess_nicht_startbar() As String
            Get
                Return ResourceManager.GetString("Error_Prozess_nicht_startbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_ReadInfo_Database_DLL() As String
            Get
                Return ResourceManager.GetString("Error_ReadInfo_Database_DLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorCreatingLinks() As String
            Get
                Return ResourceManager.GetString("ErrorCreatingLinks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorOpenLicenceFile() As String
            Get
                Return ResourceManager.GetString("ErrorOpenLicenceFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSettingRegistryBase() As String
            Get
                Return ResourceManager.GetString("ErrorSettingRegistryBase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSettingRegistryData() As String
            Get
                Return ResourceManager.GetString("ErrorSettingRegistryData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSettingRegistryProgramPath() As String
            Get
                Return ResourceManager.GetString("ErrorSettingRegistryProgramPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSettingRegistryRoot() As String
            Get
                Return ResourceManager.GetString("ErrorSettingRegistryRoot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSettingRegistryTemp() As String
            Get
                Return ResourceManager.GetString("ErrorSettingRegistryTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSettingRegistryUser() As String
            Get
                Return ResourceManager.GetString("ErrorSettingRegistryUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrrrSettingRegValue() As String
            Get
                Return ResourceManager.GetString("ErrrrSettingRegValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExternalDisk() As String
            Get
                Return ResourceManager.GetString("ExternalDisk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExternalLicenceSet() As String
            Get
                Return ResourceManager.GetString("ExternalLicenceSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FalscherLizenztyp() As String
            Get
                Return ResourceManager.GetString("FalscherLizenztyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Copy_Data() As String
            Get
                Return ResourceManager.GetString("FBInstall_Copy_Data", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Data_Not_Complete() As String
            Get
                Return ResourceManager.GetString("FBInstall_Data_Not_Complete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Data_Not_Found() As String
            Get
                Return ResourceManager.GetString("FBInstall_Data_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Zennelia_User_Created() As String
            Get
                Return ResourceManager.GetString("FBInstall_Zennelia_User_Created", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Zennelia_User_Exists() As String
            Get
                Return ResourceManager.GetString("FBInstall_Zennelia_User_Exists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Zennelia_User_Not_Checked() As String
            Get
                Return ResourceManager.GetString("FBInstall_Zennelia_User_Not_Checked", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Zennelia_User_Not_Found() As String
            Get
                Return ResourceManager.GetString("FBInstall_Zennelia_User_Not_Found", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Server_Check_Not_Possible() As String
            Get
                Return ResourceManager.GetString("FBInstall_Server_Check_Not_Possible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Server_Restart() As String
            Get
                Return ResourceManager.GetString("FBInstall_Server_Restart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Server_Restart_Failed() As String
            Get
                Return ResourceManager.GetString("FBInstall_Server_Restart_Failed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Server_Running() As String
            Get
                Return ResourceManager.GetString("FBInstall_Server_Running", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FBInstall_Server_Running_Status_Stopped() As String
            Get
                Return ResourceManager.GetString("FBInstall_Server_Running_Status_Stopped", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Fernsehturm_002() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fernsehturm_002", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property File_Datum() As String
            Get
                Return ResourceManager.GetString("File_Datum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File_internal_Version() As String
            Get
                Return ResourceManager.GetString("File_internal_Version", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File_Name() As String
            Get
                Return ResourceManager.GetString("File_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File_Programme() As String
            Get
                Return ResourceManager.GetString("File_Programme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File_Size() As String
            Get
                Return ResourceManager.GetString("File_Size", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property File_Version() As String
            Get
                Return ResourceManager.GetString("File_Version", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileAttributesNoDifference() As String
            Get
                Return ResourceManager.GetString("FileAttributesNoDifference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FixedDisk() As String
            Get
                Return ResourceManager.GetString("FixedDisk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FolderCannotBeCreated() As String
            Get
                Return ResourceManager.GetString("FolderCannotBeCreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FolderDoesNotExist() As String
            Get
                Return ResourceManager.GetString("FolderDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FolderUserDoesNotExist() As String
            Get
                Return ResourceManager.GetString("FolderUserDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Frage_Installation_starten() As String
            Get
                Return ResourceManager.GetString("Frage_Installation_starten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Frage_Servereintrag_Delete() As String
            Get
                Return ResourceManager.GetString("Frage_Servereintrag_Delete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Zennelia_Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zennelia_Logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaConfigAlreadyActive() As String
            Get
                Return ResourceManager.GetString("ZenneliaConfigAlreadyActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZENNELIADatenbankIstVorhanden() As String
            Get
                Return ResourceManager.GetString("ZENNELIADatenbankIstVorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaDeInstallationVersion() As String
            Get
                Return ResourceManager.GetString("ZenneliaDeInstallationVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaEintrag() As String
            Get
                Return ResourceManager.GetString("ZenneliaEintrag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaKonfiguration() As String
            Get
                Return ResourceManager.GetString("ZenneliaKonfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaLicenceManager() As String
            Get
                Return ResourceManager.GetString("ZenneliaLicenceManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZENNELIAManagerProjekte() As String
            Get
                Return ResourceManager.GetString("ZENNELIAManagerProjekte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaProcessActive() As String
            Get
                Return ResourceManager.GetString("ZenneliaProcessActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaProcessesActive() As String
            Get
                Return ResourceManager.GetString("ZenneliaProcessesActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaProgramNotFound() As String
            Get
                Return ResourceManager.GetString("ZenneliaProgramNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaProgramStartFailed() As String
            Get
                Return ResourceManager.GetString("ZenneliaProgramStartFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaUser_002() As String
            Get
                Return ResourceManager.GetString("ZenneliaUser_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZenneliaUser_003() As String
            Get
                Return ResourceManager.GetString("ZenneliaUser_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FrioUser_001() As String
            Get
                Return ResourceManager.GetString("FrioUser_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property fullscrn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fullscrn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GAC_Remove_All() As String
            Get
                Return ResourceManager.GetString("GAC_Remove_All", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GAC_Remove_Zennelia() As String
            Get
                Return ResourceManager.GetString("GAC_Remove_Zennelia", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Gefunden() As String
            Get
                Return ResourceManager.GetString("Gefunden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_EditRegistry001() As String
            Get
                Return ResourceManager.GetString("Info_EditRegistry001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_EditRegistry002() As String
            Get
                Return ResourceManager.GetString("Info_EditRegistry002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_EditRegistry003() As String
            Get
                Return ResourceManager.GetString("Info_EditRegistry003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_001() As String
            Get
                Return ResourceManager.GetString("Info_T1_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_002() As String
            Get
                Return ResourceManager.GetString("Info_T1_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_003() As String
            Get
                Return ResourceManager.GetString("Info_T1_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_004() As String
            Get
                Return ResourceManager.GetString("Info_T1_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_005() As String
            Get
                Return ResourceManager.GetString("Info_T1_005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_006() As String
            Get
                Return ResourceManager.GetString("Info_T1_006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_007() As String
            Get
                Return ResourceManager.GetString("Info_T1_007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T1_008() As String
            Get
                Return ResourceManager.GetString("Info_T1_008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T2_001() As String
            Get
                Return ResourceManager.GetString("Info_T2_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T2_002() As String
            Get
                Return ResourceManager.GetString("Info_T2_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T2_003() As String
            Get
                Return ResourceManager.GetString("Info_T2_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Info_T2_004() As String
            Get
                Return ResourceManager.GetString("Info_T2_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoEditRegistry() As String
            Get
                Return ResourceManager.GetString("InfoEditRegistry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Information_Root_Data() As String
            Get
                Return ResourceManager.GetString("Information_Root_Data", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstallationNameAskForInput() As String
            Get
                Return ResourceManager.GetString("InstallationNameAskForInput", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstallationNameSetFromUser() As String
            Get
                Return ResourceManager.GetString("InstallationNameSetFromUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstallationNotPossibleWithoutProgramPath() As String
            Get
                Return ResourceManager.GetString("InstallationNotPossibleWithoutProgramPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstalledLibrariesDLL() As String
            Get
                Return ResourceManager.GetString("InstalledLibrariesDLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstalledLibrariesOCX() As String
            Get
                Return ResourceManager.GetString("InstalledLibrariesOCX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstalledPrograms() As String
            Get
                Return ResourceManager.GetString("InstalledPrograms", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InstalledServiceFunctions() As String
            Get
                Return ResourceManager.GetString("InstalledServiceFunctions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property installiert_am() As String
            Get
                Return ResourceManager.GetString("installiert_am", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Internet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Internet", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Internet1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Internet1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property KeineZENNELIAProjekteGefunden() As String
            Get
                Return ResourceManager.GetString("KeineZENNELIAProjekteGefunden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayoutOfficeBlue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LayoutOfficeBlue", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LayoutOfficeSilver() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LayoutOfficeSilver", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Licence_Active() As String
            Get
                Return ResourceManager.GetString("Licence_Active", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Base() As String
            Get
                Return ResourceManager.GetString("Licence_Base", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Controller() As String
            Get
                Return ResourceManager.GetString("Licence_Controller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Count_in_File() As String
            Get
                Return ResourceManager.GetString("Licence_Count_in_File", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Date() As String
            Get
                Return ResourceManager.GetString("Licence_Date", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Description() As String
            Get
                Return ResourceManager.GetString("Licence_Description", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Key() As String
            Get
                Return ResourceManager.GetString("Licence_Key", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Media() As String
            Get
                Return ResourceManager.GetString("Licence_Media", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property licence_shortName() As String
            Get
                Return ResourceManager.GetString("licence_shortName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_Version() As String
            Get
                Return ResourceManager.GetString("Licence_Version", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_VersionPurchased() As String
            Get
                Return ResourceManager.GetString("Licence_VersionPurchased", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Licence_YearPurchased() As String
            Get
                Return ResourceManager.GetString("Licence_YearPurchased", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceConfirmDelete() As String
            Get
                Return ResourceManager.GetString("LicenceConfirmDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceCreated() As String
            Get
                Return ResourceManager.GetString("LicenceCreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceCustomNumber() As String
            Get
                Return ResourceManager.GetString("LicenceCustomNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceDate() As String
            Get
                Return ResourceManager.GetString("LicenceDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceExternalDifferentNumber() As String
            Get
                Return ResourceManager.GetString("LicenceExternalDifferentNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceManager() As String
            Get
                Return ResourceManager.GetString("LicenceManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceMessageZenneliaEnviromentFailed() As String
            Get
                Return ResourceManager.GetString("LicenceMessageZenneliaEnviromentFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceMessageLicenceFor() As String
            Get
                Return ResourceManager.GetString("LicenceMessageLicenceFor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceNumbersDifferent() As String
            Get
                Return ResourceManager.GetString("LicenceNumbersDifferent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceSize() As String
            Get
                Return ResourceManager.GetString("LicenceSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceSSV() As String
            Get
                Return ResourceManager.GetString("LicenceSSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceType() As String
            Get
                Return ResourceManager.GetString("LicenceType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LicenceUpdateSuccessful() As String
            Get
                Return ResourceManager.GetString("LicenceUpdateSuccessful", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListOfZenneliaProcesses() As String
            Get
                Return ResourceManager.GetString("ListOfZenneliaProcesses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LizenzAblaufdatum() As String
            Get
                Return ResourceManager.GetString("LizenzAblaufdatum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LogFilesNotFound() As String
            Get
                Return ResourceManager.GetString("LogFilesNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property loggedOnAs() As String
            Get
                Return ResourceManager.GetString("loggedOnAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Lokaler_Computer() As String
            Get
                Return ResourceManager.GetString("Lokaler_Computer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MasterData_001() As String
            Get
                Return ResourceManager.GetString("MasterData_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MasterData_002() As String
            Get
                Return ResourceManager.GetString("MasterData_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MessageEnableLinkedConnection() As String
            Get
                Return ResourceManager.GetString("MessageEnableLinkedConnection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MitVersion() As String
            Get
                Return ResourceManager.GetString("MitVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NameLocalHostNotAllowed() As String
            Get
                Return ResourceManager.GetString("NameLocalHostNotAllowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Network() As String
            Get
                Return ResourceManager.GetString("Network", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NeueLizenzdateiImBackupVerzeichnisErstellt() As String
            Get
                Return ResourceManager.GetString("NeueLizenzdateiImBackupVerzeichnisErstellt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NeuGesetztAuf() As String
            Get
                Return ResourceManager.GetString("NeuGesetztAuf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoAdminRights() As String
            Get
                Return ResourceManager.GetString("NoAdminRights", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoProgramStart() As String
            Get
                Return ResourceManager.GetString("NoProgramStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoProperInstallationFound() As String
            Get
                Return ResourceManager.GetString("NoProperInstallationFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property path() As String
            Get
                Return ResourceManager.GetString("path", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PathDoesNotExist() As String
            Get
                Return ResourceManager.GetString("PathDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PathErrorCopyBaseLicence() As String
            Get
                Return ResourceManager.GetString("PathErrorCopyBaseLicence", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PathErrorCopyRunTimeLicence() As String
            Get
                Return ResourceManager.GetString("PathErrorCopyRunTimeLicence", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PathTempTooLong() As String
            Get
                Return ResourceManager.GetString("PathTempTooLong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PersonalData() As String
            Get
                Return ResourceManager.GetString("PersonalData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PersonalData_001() As String
            Get
                Return ResourceManager.GetString("PersonalData_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PersonalData_002() As String
            Get
                Return ResourceManager.GetString("PersonalData_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PersonalUserFolder() As String
            Get
                Return ResourceManager.GetString("PersonalUserFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ping_001() As String
            Get
                Return ResourceManager.GetString("Ping_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ping_002() As String
            Get
                Return ResourceManager.GetString("Ping_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ping_003() As String
            Get
                Return ResourceManager.GetString("Ping_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessClose() As String
            Get
                Return ResourceManager.GetString("ProcessClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property processes() As String
            Get
                Return ResourceManager.GetString("processes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessNameKill() As String
            Get
                Return ResourceManager.GetString("ProcessNameKill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessNameKill2() As String
            Get
                Return ResourceManager.GetString("ProcessNameKill2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessNotStopped() As String
            Get
                Return ResourceManager.GetString("ProcessNotStopped", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessStopped() As String
            Get
                Return ResourceManager.GetString("ProcessStopped", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessView_000() As String
            Get
                Return ResourceManager.GetString("ProcessView_000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessView_001() As String
            Get
                Return ResourceManager.GetString("ProcessView_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessView_002() As String
            Get
                Return ResourceManager.GetString("ProcessView_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessView_003() As String
            Get
                Return ResourceManager.GetString("ProcessView_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgramFolder() As String
            Get
                Return ResourceManager.GetString("ProgramFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgramFolder_001() As String
            Get
                Return ResourceManager.GetString("ProgramFolder_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgramFolder_002() As String
            Get
                Return ResourceManager.GetString("ProgramFolder_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgramFolder_003() As String
            Get
                Return ResourceManager.GetString("ProgramFolder_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgramFolderOpenFailed() As String
            Get
                Return ResourceManager.GetString("ProgramFolderOpenFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Programs() As String
            Get
                Return ResourceManager.GetString("Programs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property projectDB() As String
            Get
                Return ResourceManager.GetString("projectDB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Quelle() As String
            Get
                Return ResourceManager.GetString("Quelle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_Basis() As String
            Get
                Return ResourceManager.GetString("Reg_Basis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_Daten() As String
            Get
                Return ResourceManager.GetString("Reg_Daten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_Programme() As String
            Get
                Return ResourceManager.GetString("Reg_Programme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_Root() As String
            Get
                Return ResourceManager.GetString("Reg_Root", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_Temp() As String
            Get
                Return ResourceManager.GetString("Reg_Temp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_User() As String
            Get
                Return ResourceManager.GetString("Reg_User", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reg_User_Root() As String
            Get
                Return ResourceManager.GetString("Reg_User_Root", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RegisterAssembly() As String
            Get
                Return ResourceManager.GetString("RegisterAssembly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RegisterRemoveAssembly() As String
            Get
                Return ResourceManager.GetString("RegisterRemoveAssembly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property registry() As String
            Get
                Return ResourceManager.GetString("registry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoceDatabaseServer() As String
            Get
                Return ResourceManager.GetString("RemoceDatabaseServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoceServiceFolder() As String
            Get
                Return ResourceManager.GetString("RemoceServiceFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveBackupInstallations() As String
            Get
                Return ResourceManager.GetString("RemoveBackupInstallations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveCFGALL() As String
            Get
                Return ResourceManager.GetString("RemoveCFGALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveCFGItem() As String
            Get
                Return ResourceManager.GetString("RemoveCFGItem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveZenneliaComponentsFromGAC() As String
            Get
                Return ResourceManager.GetString("RemoveZenneliaComponentsFromGAC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveInstallFolder() As String
            Get
                Return ResourceManager.GetString("RemoveInstallFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemovePathFromRegistry() As String
            Get
                Return ResourceManager.GetString("RemovePathFromRegistry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveProgramCFG() As String
            Get
                Return ResourceManager.GetString("RemoveProgramCFG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemovePrograms() As String
            Get
                Return ResourceManager.GetString("RemovePrograms", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveRegisterComponents() As String
            Get
                Return ResourceManager.GetString("RemoveRegisterComponents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveSelectedCFG() As String
            Get
                Return ResourceManager.GetString("RemoveSelectedCFG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveSymbolsDesktop() As String
            Get
                Return ResourceManager.GetString("RemoveSymbolsDesktop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RootFolderProgramsNotFound() As String
            Get
                Return ResourceManager.GetString("RootFolderProgramsNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RunTimeLicenceNotFound() As String
            Get
                Return ResourceManager.GetString("RunTimeLicenceNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RuntimeLizenz() As String
            Get
                Return ResourceManager.GetString("RuntimeLizenz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Schreiber_001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Schreiber_001", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ServceStopped() As String
            Get
                Return ResourceManager.GetString("ServceStopped", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServceUnknown() As String
            Get
                Return ResourceManager.GetString("ServceUnknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Alias_Info() As String
            Get
                Return ResourceManager.GetString("Server_Alias_Info", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Alias_Written_To_File() As String
            Get
                Return ResourceManager.GetString("Server_Alias_Written_To_File", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Disk_Fixed_Required() As String
            Get
                Return ResourceManager.GetString("Server_Disk_Fixed_Required", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Error_During_Write_Of_Alias() As String
            Get
                Return ResourceManager.GetString("Server_Error_During_Write_Of_Alias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Firebird_Installation_Not_Available() As String
            Get
                Return ResourceManager.GetString("Server_Firebird_Installation_Not_Available", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Firebird_Not_Installed() As String
            Get
                Return ResourceManager.GetString("Server_Firebird_Not_Installed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Firebird_Uninstall_001() As String
            Get
                Return ResourceManager.GetString("Server_Firebird_Uninstall_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Firebird_Uninstall_002() As String
            Get
                Return ResourceManager.GetString("Server_Firebird_Uninstall_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Firebird_Uninstall_003() As String
            Get
                Return ResourceManager.GetString("Server_Firebird_Uninstall_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Fixed_Disk_Required() As String
            Get
                Return ResourceManager.GetString("Server_Fixed_Disk_Required", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Zennelia_User_Not_Available() As String
            Get
                Return ResourceManager.GetString("Server_Zennelia_User_Not_Available", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Net_Disk_Not_Allowed() As String
            Get
                Return ResourceManager.GetString("Server_Net_Disk_Not_Allowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Not_Installed() As String
            Get
                Return ResourceManager.GetString("Server_Not_Installed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Removable_Disk_Not_Allowed() As String
            Get
                Return ResourceManager.GetString("Server_Removable_Disk_Not_Allowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_Status_Not_Available() As String
            Get
                Return ResourceManager.GetString("Server_Status_Not_Available", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_User_Database_Not_Available() As String
            Get
                Return ResourceManager.GetString("Server_User_Database_Not_Available", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Server_User_Entry_Not_Available() As String
            Get
                Return ResourceManager.GetString("Server_User_Entry_Not_Available", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerDataNotComplete() As String
            Get
                Return ResourceManager.GetString("ServerDataNotComplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerInstall() As String
            Get
                Return ResourceManager.GetString("ServerInstall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerInstalled() As String
            Get
                Return ResourceManager.GetString("ServerInstalled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerName() As String
            Get
                Return ResourceManager.GetString("ServerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerPaused() As String
            Get
                Return ResourceManager.GetString("ServerPaused", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerRemove() As String
            Get
                Return ResourceManager.GetString("ServerRemove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerRemoved() As String
            Get
                Return ResourceManager.GetString("ServerRemoved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStart() As String
            Get
                Return ResourceManager.GetString("ServerStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStarted() As String
            Get
                Return ResourceManager.GetString("ServerStarted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property serverStatus_001() As String
            Get
                Return ResourceManager.GetString("serverStatus_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStatus_002() As String
            Get
                Return ResourceManager.GetString("ServerStatus_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStatus_003() As String
            Get
                Return ResourceManager.GetString("ServerStatus_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStatus_004() As String
            Get
                Return ResourceManager.GetString("ServerStatus_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStatus_005() As String
            Get
                Return ResourceManager.GetString("ServerStatus_005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStatus_006() As String
            Get
                Return ResourceManager.GetString("ServerStatus_006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServerStop() As String
            Get
                Return ResourceManager.GetString("ServerStop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Service() As String
            Get
                Return ResourceManager.GetString("Service", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServiceDescription() As String
            Get
                Return ResourceManager.GetString("ServiceDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServiceProgramGACUTILNotFound() As String
            Get
                Return ResourceManager.GetString("ServiceProgramGACUTILNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServiceProgramREGASMnotFound() As String
            Get
                Return ResourceManager.GetString("ServiceProgramREGASMnotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ServiceStatus() As String
            Get
                Return ResourceManager.GetString("ServiceStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SettingsLoggedUser() As String
            Get
                Return ResourceManager.GetString("SettingsLoggedUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Start_Control_Center() As String
            Get
                Return ResourceManager.GetString("Start_Control_Center", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Start_Explorer() As String
            Get
                Return ResourceManager.GetString("Start_Explorer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Start_Manager() As String
            Get
                Return ResourceManager.GetString("Start_Manager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Systeminformation() As String
            Get
                Return ResourceManager.GetString("Systeminformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TempData() As String
            Get
                Return ResourceManager.GetString("TempData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TempData_001() As String
            Get
                Return ResourceManager.GetString("TempData_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TempData_002() As String
            Get
                Return ResourceManager.GetString("TempData_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TempData_003() As String
            Get
                Return ResourceManager.GetString("TempData_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TemporaryPathAdapted() As String
            Get
                Return ResourceManager.GetString("TemporaryPathAdapted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_CheckServer() As String
            Get
                Return ResourceManager.GetString("TP_CheckServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_CheckServerDummyDatabase() As String
            Get
                Return ResourceManager.GetString("TP_CheckServerDummyDatabase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_Einstellungen() As String
            Get
                Return ResourceManager.GetString("TP_Einstellungen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_Installation() As String
            Get
                Return ResourceManager.GetString("TP_Installation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_Installation_Auswahl() As String
            Get
                Return ResourceManager.GetString("TP_Installation_Auswahl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_Installation_Auswahl_001() As String
            Get
                Return ResourceManager.GetString("TP_Installation_Auswahl_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TP_Installation_Auswahl_002() As String
            Get
                Return ResourceManager.GetString("TP_Installation_Auswahl_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnInstallMessage_001() As String
            Get
                Return ResourceManager.GetString("UnInstallMessage_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnInstallMessage_002() As String
            Get
                Return ResourceManager.GetString("UnInstallMessage_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UninstallNotPossible() As String
            Get
                Return ResourceManager.GetString("UninstallNotPossible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property unknown() As String
            Get
                Return ResourceManager.GetString("unknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateLicenceInfo() As String
            Get
                Return ResourceManager.GetString("UpdateLicenceInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_BasisverzeichnisLeer() As String
            Get
                Return ResourceManager.GetString("UserInfo_BasisverzeichnisLeer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Datenbankserver() As String
            Get
                Return ResourceManager.GetString("UserInfo_Datenbankserver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Zennelia_Projekte_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("UserInfo_Zennelia_Projekte_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_JalbeRaationNichtOK() As String
            Get
                Return ResourceManager.GetString("UserInfo_JalbeRaationNichtOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_ZenneliaProjekte() As String
            Get
                Return ResourceManager.GetString("UserInfo_ZenneliaProjekte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Userinfo_ZenneliaSystemUnbrauchbar() As String
            Get
                Return ResourceManager.GetString("Userinfo_ZenneliaSystemUnbrauchbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Keine_Zennelia_Projekte() As String
            Get
                Return ResourceManager.GetString("UserInfo_Keine_Zennelia_Projekte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_LeeresProgrammverzeichnis() As String
            Get
                Return ResourceManager.GetString("UserInfo_LeeresProgrammverzeichnis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_NeuInstallieren() As String
            Get
                Return ResourceManager.GetString("UserInfo_NeuInstallieren", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Nur_Installation() As String
            Get
                Return ResourceManager.GetString("UserInfo_Nur_Installation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Programmliste() As String
            Get
                Return ResourceManager.GetString("UserInfo_Programmliste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_ServerBusy() As String
            Get
                Return ResourceManager.GetString("UserInfo_ServerBusy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Service_Nicht_Erforderlich() As String
            Get
                Return ResourceManager.GetString("UserInfo_Service_Nicht_Erforderlich", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_UserVerzeichnisNichtVorhanden() As String
            Get
                Return ResourceManager.GetString("UserInfo_UserVerzeichnisNichtVorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Verzeichnis_keine_Schreibrechte() As String
            Get
                Return ResourceManager.GetString("UserInfo_Verzeichnis_keine_Schreibrechte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Verzeichnis_nicht_erstellbar() As String
            Get
                Return ResourceManager.GetString("UserInfo_Verzeichnis_nicht_erstellbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Verzeichnis_nicht_vorhanden() As String
            Get
                Return ResourceManager.GetString("UserInfo_Verzeichnis_nicht_vorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_Verzeichnis_nichtvorhanden() As String
            Get
                Return ResourceManager.GetString("UserInfo_Verzeichnis_nichtvorhanden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfo_WriteAccessDenied_DataPath() As String
            Get
                Return ResourceManager.GetString("UserInfo_WriteAccessDenied_DataPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfoMaintenance_001() As String
            Get
                Return ResourceManager.GetString("UserInfoMaintenance_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfoMaintenance_002() As String
            Get
                Return ResourceManager.GetString("UserInfoMaintenance_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfoMaintenance_003() As String
            Get
                Return ResourceManager.GetString("UserInfoMaintenance_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfoMaintenance_004() As String
            Get
                Return ResourceManager.GetString("UserInfoMaintenance_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfoMaintenance_005() As String
            Get
                Return ResourceManager.GetString("UserInfoMaintenance_005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserInfoMaintenance_006() As String
            Get
                Return ResourceManager.GetString("UserInfoMaintenance_006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VariousLine1() As String
            Get
                Return ResourceManager.GetString("VariousLine1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VariousLine2() As String
            Get
                Return ResourceManager.GetString("VariousLine2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VariousLine3() As String
            Get
                Return ResourceManager.GetString("VariousLine3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VariousNotFound() As String
            Get
                Return ResourceManager.GetString("VariousNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VorhandeneVersion() As String
            Get
                Return ResourceManager.GetString("VorhandeneVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WrongActionIndexUnInstall() As String
            Get
                Return ResourceManager.GetString("WrongActionIndexUnInstall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ziel() As String
            Get
                Return ResourceManager.GetString("Ziel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZurVerwendungMussDieNeueLizenzZuerstAktiviertWerden() As String
            Get
                Return ResourceManager.GetString("ZurVerwendungMussDieNeueLizenzZuerstAktiviertWerden", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
