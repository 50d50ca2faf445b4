''' <summary>
''' Holds the configuration tool's shared state and fixed names. Public fields can be read and
''' written by any form or module in the assembly. Constants name files, folders, share paths,
''' registry keys and values, database server settings and docking tabs, and enums label install
''' actions, installation kinds and the results of assembly checks. The only code that runs here is
''' the field initializers and InitDLLNotRegister, so every other field keeps its type's default
''' (False, 0, Nothing or an enum's zero value) until some other code assigns it. Several Integer
''' status fields go with groups of Integer constants further down, and a default of 0 matches a
''' named constant in some groups and none in others. The module is Friend, so its Public members
''' are visible only inside this assembly.
''' </summary>
Friend Module GlobalDefinition

    ''' <summary>
    ''' A value type whose Dim fields are public. Assigning it copies all six fields, so changing a
    ''' copy taken from an array leaves the stored element unchanged. code is a 64-bit Long, and the
    ''' String fields stay Nothing until set.
    ''' </summary>
    Structure programListType
        Dim shortname As String
        Dim longname As String
        Dim startparameter As String
        Dim version As String
        Dim code As Long
        Dim exename As String
    End Structure


    ''' <summary>
    ''' none is set to 0, so classic is 1, manager 2 and sqlServer 3. The mc_db constants below use
    ''' a different order (mC_dbManager is 3, mC_dbStandard is 2), so the two sets do not line up by
    ''' number.
    ''' </summary>
    Enum eProjectDLLStatus
        none = 0
        classic
        manager
        sqlServer
    End Enum

    'Nur für den ersten Start
    Public m_LoadStatus As Boolean = False
    ''' <summary>
    ''' Boolean fields like this one start False until assigned, and String path fields start as
    ''' Nothing, not as an empty string.
    ''' </summary>
    Public m_ProgramAdminStatus As Boolean
    Public m_PathProgram As String
    Public m_PathProgramRoot As String
    Public m_PathRoot As String
    Public m_PathUserCU As String
    Public m_PathUser_SetByReg As Boolean
    Public m_PathUserLM As String
    Public m_PathBaseLM As String
    Public m_PathData As String
    Public m_PathShell As String
    ''' <summary>
    ''' Typed as eInstallation, so this field and m_BackupType hold unknown (0) until code assigns
    ''' them.
    ''' </summary>
    Public m_InstallationType As eInstallation
    Public m_BackupType As eInstallation
    Public m_programStart As String
    ''' <summary>
    ''' Starts at 0, which equals mc_dbNothing. Read it against the mc_db constants (0 to 3), not
    ''' against the eProjectDLLStatus enum.
    ''' </summary>
    Public m_dbStatus As Integer
    Public m_CurrentServer As ServerInfo
    Public m_statusLoad As Boolean

    ''' <summary>
    ''' Defaults to 0, but the mC_Install_Status constants run from 1 to 3. Until it is set, it
    ''' equals none of them.
    ''' </summary>
    Public m_InstallStatus As Integer
    Public m_SwapCurrentName As String
    Public m_StatusZENNELIANet As Boolean

    Public m_ComponentSelection As String

    Public m_ListeProgramme As Boolean
    ''' <summary>
    ''' The mC_ListeProgramme constants are 1, 2 and 3, so the default 0 matches no program list
    ''' type until one is assigned.
    ''' </summary>
    Public m_ListeProgrammeTyp As Integer
    ''' <summary>
    ''' Paired with the mC_ProcessList constants (1 and 2), so it also starts at a value outside
    ''' that group.
    ''' </summary>
    Public m_ProcessList As Integer

    ''' <summary>
    ''' Starts at 0, which is mC_Firebird_undefined. The other states are -1 (not available), 1
    ''' (available) and 2 (stopped).
    ''' </summary>
    Public m_Firebird_Status As Integer

    Public m_PublicHeader As String

    ''' <summary>
    ''' Defaults to 0, not mC_FB_DefaultPort (3050), so code that wants the standard port has to
    ''' assign it.
    ''' </summary>
    Public m_FirebirdPort As Integer
    Public m_FirebirdInstance As String
    Public m_FirebirdZenneliaUser As Boolean
    Public m_Firebird_Installation As Boolean
    Public m_InstallPath As String
    Public m_BackupActive As Boolean
    Public m_LastPingAction As Boolean

    ''' <summary>
    ''' There are seven Boolean remove switches. Each has a matching Tag string below, for example
    ''' m_RemoveProgramReg with m_RemoveProgramRegTag and m_removeLicence with m_RemoveLicenceTag.
    ''' </summary>
    Public m_RemoveProgramReg As Boolean
    Public m_RemoveProgramCFG As Boolean
    Public m_removeLicence As Boolean
    Public m_removePathReg As Boolean
    Public m_removeGalnoRioOrdner As Boolean
    Public m_removeProgramme As Boolean
    Public m_removeInstallName As Boolean
    Public m_RemoveLicenceTag As String
    Public m_RemoveProgramRegTag As String
    Public m_RemovePathRegTag As String
    Public m_RemoveProgramCFGTag As String
    Public m_RemoveGalnoRioOrdnerTag As String
    Public m_RemoveProgrammeTag As String
    Public m_RemoveInstallNameTag As String

    ''' <summary>
    ''' Created empty when the module initializes and filled by InitDLLNotRegister. ArrayList stores
    ''' items as Object, so reads return Object. ArrayList.Contains uses String equality, which is
    ''' case-sensitive, so "FLDisk.dll" and "fldisk.dll" count as different entries.
    ''' </summary>
    Public DLLArray As New ArrayList
    ''' <summary>
    ''' An array reference that stays Nothing until assigned or ReDim'd. Reading Length or indexing
    ''' it before then throws a NullReferenceException.
    ''' </summary>
    Public m_DLLNotRegister() As String
    ''' <summary>
    ''' Nothing until some code sets it. Any use before then must check for Nothing.
    ''' </summary>
    Public m_ParentForm As System.Windows.Forms.Form

    Public m_AnalysisDone As Boolean
    ''' <summary>
    ''' Nothing until sized. The mTabCount fields below are separate Integers and do not follow the
    ''' array's length.
    ''' </summary>
    Public m_MyTabPages() As C1.Win.C1Command.C1DockingTabPage

    Public mTabCountSTA As Integer
    Public mTabCountPRO As Integer
    Public mTabCountALL As Integer

    ''' <summary>
    ''' The initializer refers to a constant declared further down. Constants are resolved at
    ''' compile time, so declaration order does not matter, and the field starts at 2 within the
    ''' layout range 1 to 3.
    ''' </summary>
    Public m_VisualLayout As Integer = mC_Layout_Office2007Blue
    Public m_ProjectEnvironmentFixed As Boolean = False

    Public Const mc_ProductName As String = "ZENNELIAConfig"


    ' ZENNELIA
    '======================================================================================================================

    ' Dateinamen für 9.00 Dateien der eingesetzten Version
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_db900 As String = "FLDB900.DLL"
    Public Const mC_db9X As String = "FLDB9X.DLL"
    Public Const mC_db901 As String = "FLDB901.DLL"
    ''' <summary>
    ''' Has the same base name as mC_db900 but a different extension, so a search by base name alone
    ''' finds both.
    ''' </summary>
    Public Const mC_db900Save As String = "FLDB900.900"


    Public Const mc_db900minLength As Integer = 700000

    ' Produktdatenbank
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mc_dbNothing As Integer = 0
    ''' <summary>
    ''' Database kinds run from 0 to 3 with mc_dbNothing as 0, so an unset Integer already reads as
    ''' "nothing".
    ''' </summary>
    Public Const mC_dbfirebird As Integer = 1
    Public Const mC_dbStandard As Integer = 2
    Public Const mC_dbManager As Integer = 3


    ' Default Ordnernamen für Projekte ZENNELIA
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_ProjectsDefaultFolder As String = "Projekte"

    Public Const mC_FileNameNotRegister As String = "DLLNotRegister.TXT"

    ' ZENNELIA Network Pfade
    ' ----------------------------------------------------------------------------------------------------------------------
    ' Project Root
    Public Const mC_ZENNELIA_Path_Docs As String = "\\fileserver.example\organisation\Entwicklung\Dokumente"
    Public Const mC_ZENNELIA_Path_Tools As String = "\\fileserver.example\organisation\Entwicklung\Tools"
    Public Const mC_ZENNELIA_Path_Products As String = "\\fileserver.example\produkte"
    ''' <summary>
    ''' The value is joined when the code is compiled, so it always follows
    ''' mC_ZENNELIA_Path_Products. The installation paths below are built the same way.
    ''' </summary>
    Public Const mc_ZENNELIA_Path_Demo As String = mC_ZENNELIA_Path_Products & "\Release\Demo"


    Public Const mC_document_FC_General As String = "ZENNELIADatabase.PDF"
    Public Const mC_document_FC_Network As String = "ZENNELIADatabaseNetwork.PDF"
    Public Const mC_document_FC_SWAP As String = "ZENNELIASwap.PDF"
    Public Const mC_document_FC_Firebird As String = "ZENNELIAFirebird.PDF"

    ' Installation
    '======================================================================================================================

    ' Pfade der Installationen
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_InstallPath_Alfa2008 = mC_ZENNELIA_Path_Products & "\alpha\2008\Setup"
    ''' <summary>
    ''' These path constants, like the ones just above, have no As clause. Each takes its String
    ''' type from its concatenated initializer, and the whole value is built at compile time.
    ''' </summary>
    Public Const mC_InstallPath_Beta2008 = mC_ZENNELIA_Path_Products & "\Beta\2008\Setup"
    Public Const mC_InstallPath_Release2008 = mC_ZENNELIA_Path_Products & "\Release\2008\Setup"

    Public Const mC_InstallPath_Alfa = mC_ZENNELIA_Path_Products & "\alpha\installation"
    Public Const mC_InstallPath_Beta = mC_ZENNELIA_Path_Products & "\beta\installation"
    Public Const mC_InstallPath_PreRelease = mC_ZENNELIA_Path_Products & "\PreRelease\installation"
    Public Const mC_InstallPath_Release = mC_ZENNELIA_Path_Products & "\Release\installation"

    Public Const mC_InstallPath_Beta_Manager = mC_ZENNELIA_Path_Products & "\Manager-Beta\Installation"
    Public Const mC_InstallPath_Release_Manager = mC_ZENNELIA_Path_Products & "\Manager\Installation"

    ' Namen der verschiedenen Installationen
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_Name_Alfa2008 As String = "Alfa-2008"
    Public Const mC_Name_Beta2008 As String = "Beta-2008"
    Public Const mC_Name_Release2008 As String = "Release-2008"

    Public Const mC_Name_Alfa As String = "Alfa"
    Public Const mC_Name_Beta As String = "Beta"
    Public Const mC_Name_Release As String = "Release"
    ''' <summary>
    ''' The display name contains a hyphen while the matching path constant uses "PreRelease", so
    ''' the name cannot be used as a folder segment as it stands.
    ''' </summary>
    Public Const mC_Name_PreRelease As String = "Pre-Release"

    Public Const mC_Name_Beta_Manager As String = "Manager-Beta"
    Public Const mC_Name_Release_Manager As String = "Manager-Release"

    Public Const mC_Name_FromCD As String = "von CD-ROM"
    Public Const mC_Name_FromDisk As String = "von Festplatte"
    Public Const mC_Name_CommonAppData As String = "von lokalem Rechner"

    ''' <summary>
    ''' Also declared without As, so the type comes from the String literal. Each is a plain file
    ''' name that must be joined to a directory before use.
    ''' </summary>
    Public Const mC_Name_ActiveInstallationByUser = "ActiveInstallationSetByUser.txt"
    Public Const mC_Name_ActiveInstallation = "ActiveInstallation.txt"

    ' Dateinamen
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mc_FileName_FLDISK_DLL As String = "FLDISK.DLL"
    Public Const mc_FileName_FLDISK_BIN As String = "FLDISK.BIN"
    Public Const mc_FileName_FLDISK_FLZ As String = "FLDISK.FLZ"
    Public Const mc_FileName_PRINT_INI As String = "PRINT.INI"

    ''' <summary>
    ''' A file-name pattern in which the asterisk matches any run of characters between the fixed
    ''' prefix and the .XML extension.
    ''' </summary>
    Public Const mc_Files_Manager As String = "ALVANO*.XML"
    'Export/Import Funktion
    Public Const mc_FileName_DOCMAN_INI As String = "DOCMAN.INI"
    Public Const mc_FileName_BackupList As String = "JalbeRaBackup.txt"
    Public Const mc_FileName_Keys_XML As String = "FLKeys.XML"


    ''' <summary>
    ''' Wildcard patterns. The first matches any file ending in .CFG; the second matches any .XML
    ''' file with FCC anywhere in its name.
    ''' </summary>
    Public Const mc_Files_CFG As String = "*.CFG"
    Public Const mc_Files_FCC As String = "*FCC*.XML"


    ' Installationsverzeichnusse
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_InstallCache_FolderService As String = "Service"
    Public Const mC_InstallCache_FolderFirebird As String = "Firebird"

    ''' <summary>
    ''' Folder names only; a root path must be joined in front of each before it is used.
    ''' </summary>
    Public Const mC_FolderPrograms As String = "Zennelia.Aktuell"
    Public Const mC_FolderNET As String = "Zennelia.Net"
    Public Const mc_FolderBackup As String = "Zennelia.Backup"

    Public Const mc_FolderService As String = "Zennelia.Service"
    Public Const mc_FolderFirebird As String = "Zennelia.Firebird"

    Public Const mc_FolderZennelia As String = "Zennelia"

    ' Ramen-Programme im Installationspfad
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_FL_ControlCenter As String = "fcc.exe"
    Public Const mC_FL_Explorer As String = "flexplorer.exe"
    Public Const mC_FL_Manager As String = "alvano.exe"

    ' Schlüssel der Laufwerke und Pfade
    ' ----------------------------------------------------------------------------------------------------------------------

    Public Const mC_Path_RootDefault As String = "ZenneliaStatik"

    Public Const mC_Name_ZenneliaData As String = "Daten"
    Public Const mC_Name_ZenneliaBase As String = "Basis"
    Public Const mC_Name_ZenneliaUser As String = "User"
    Public Const mC_Name_ZenneliaTemp As String = "Tmp"
    Public Const mc_Name_GalnoRio As String = "GalnoRio"

    ' Assembly-Tools
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_AssemblyTool_GacUtil As String = "gacutil.exe"
    Public Const mC_AssemblyTool_RegAsm As String = "regasm.exe"

    Public Const mc_AssemblyTool_Version As String = "2.0.50727.42"

    Public Const mc_AssemblyLocalDir As String = "D:\Libs"
    ' Datenbank Server
    ' ----------------------------------------------------------------------------------------------------------------------
    ' ZENNELIA Standard

    ' Firebird

    Public Const mC_localhost As String = "localhost"

    Public Const mC_FB_MasterUser As String = "sysdba"
    Public Const mC_FB_MasterPassword As String = "masterkey"
    Public Const mC_FB_MasterPasswordZENNELIA As String = "<FIREBIRD_MASTER_PASSWORD>"

    Public Const mC_FB_ZenneliaUser As String = "zenneliaSTD"
    Public Const mC_FB_ZenneliaPassword As String = "<FIREBIRD_USER_PASSWORD>"

    Public Const mC_FB_Default_FileName As String = "ZenneliaDB.FFD"
    Public Const mC_FB_DefaultPathDataBase As String = "fbData"
    ''' <summary>
    ''' 3050 is Firebird's standard TCP port, but m_FirebirdPort does not take this value by itself.
    ''' </summary>
    Public Const mC_FB_DefaultPort As Integer = 3050
    ''' <summary>
    ''' Holds the same text as mc_FolderFirebird but is a separate constant, so changing one does
    ''' not change the other.
    ''' </summary>
    Public Const mC_FB_DefaultInstallPath As String = "Zennelia.Firebird"

    Public Const mC_FB_Projects_AliasName As String = "FRILODATABASE"
    Public Const mC_FB_Service_Name As String = "firebirdserverdefaultinstance"

    ''' <summary>
    ''' Firebird's alias configuration file, where an alias name such as mC_FB_Projects_AliasName is
    ''' mapped to a database file path.
    ''' </summary>
    Public Const mC_FB_Alias_FileName As String = "aliases.conf"

    ' Firebird .NET Provider Definitionen 
    ' ------------------------------------------------------------
    Public Const mC_FB_AssNameCache As String = "FirebirdSql.Data.FirebirdClient"
    ''' <summary>
    ''' Built at compile time as mC_FB_AssNameCache &amp; ".dll", which gives
    ''' "FirebirdSql.Data.FirebirdClient.dll". The constant just above stays without the extension.
    ''' </summary>
    Public Const mC_FB_Client As String = mC_FB_AssNameCache & ".dll"
    Public Const mc_FB_Client_Version As String = "2.1.0.0"
    Public Const mC_FB_ServiceTool As String = "FLDBU"

    ' Client-Installation
    ' ------------------------------------------------------------
    Public Const mC_Client_InfoFile As String = "__$$Zennelia_Network_Client.txt"
    ''' <summary>
    ''' Two separate batch file names, one with an Init suffix; each is a bare file name with no
    ''' directory.
    ''' </summary>
    Public Const mC_Client_BatchFile As String = "ZenneliaClientInstall.Bat"
    Public Const mC_Client_BatchFileInit As String = "ZenneliaClientInstallInit.Bat"

    Public Const mC_LicenceBackupPath As String = "LicenceBackup"

    'Allgmeine Konstante
    '------------------------------------------------------------
    Public Const mC_StandardHeader As String = "ZENNELIA Konfiguration"
    Public Const mC_ProcessWaitTimeMax As Integer = 60000

    'Client Status
    '------------------------------------------------------------
    Public Const mC_ClientStatusLocal As Integer = 0
    ''' <summary>
    ''' Client status values run from 0 to 2 with local as 0, so an unset Integer compared against
    ''' them reads as local.
    ''' </summary>
    Public Const mC_ClientStatusPath As Integer = 1
    Public Const mc_ClientStatusAssemblyCache As Integer = 2

    ' Registry Keys
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_RY_Key_HKLM As String = "HKEY_LOCAL_MACHINE"
    Public Const mC_RY_Key_HKCU As String = "HKEY_CURRENT_USER"

    ''' <summary>
    ''' Subkey name under Software. Every key constant built from mC_RY_Key_Software_Zennelia moves
    ''' with it if it changes.
    ''' </summary>
    Public Const mC_RY_Key_Zennelia As String = "Valsatec + Beldevan GmbH"

    ''' <summary>
    ''' The path is built when the code is compiled. For example, mC_RY_Key_ZenneliaDirectories
    ''' becomes "Software\" &amp; mC_RY_Key_Zennelia &amp; "\Globals\Directories".
    ''' </summary>
    Public Const mC_RY_Key_Software_Zennelia As String = "Software\" & mC_RY_Key_Zennelia
    ''' <summary>
    ''' A relative key under the standard Windows Uninstall location with no hive in front. The
    ''' caller picks HKLM or HKCU when it opens the key.
    ''' </summary>
    Public Const mC_RY_Key_UnInstall As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\Zennelia"
    Public Const mC_RY_Key_Globals As String = "Globals"
    Public Const mC_RY_Key_ZenneliaGlobals As String = mC_RY_Key_Software_Zennelia & "\" & mC_RY_Key_Globals
    Public Const mC_RY_Key_Directories As String = "Directories"
    Public Const mc_RY_Key_ZenneliaDirectories As String = mC_RY_Key_ZenneliaGlobals & "\" & mC_RY_Key_Directories
    Public Const mC_RY_Key_Backup As String = "Backup"
    ''' <summary>
    ''' Single subkey names, not full paths, so the caller must join them to a parent key such as
    ''' the Globals key.
    ''' </summary>
    Public Const mC_RY_Key_Server As String = "Server"
    Public Const mC_RY_Key_ServerOnly As String = "ServerLocal"


    ' Registry Items für Directories
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_RY_Item_RootPath As String = "RootPath"
    Public Const mC_RY_Item_ExePath As String = "ExePath"
    Public Const mC_RY_Item_ExePathLocal As String = "ExePathLocal"
    Public Const mC_RY_Item_UserPath As String = "UserPath"
    Public Const mC_RY_Item_BasePath As String = "BasePath"
    Public Const mC_RY_Item_DataPath As String = "DataPath"
    Public Const mC_RY_Item_TempPath As String = "TmpPath"
    Public Const mC_RY_Item_ShellPath As String = "ShellPath"

    Public Const mC_RY_Item_ActiveInstallation As String = "activeInstallation"

    Public Const mC_RY_Item_InstalledVersion As String = "installedVersion"

    ''' <summary>
    ''' Value names for the server settings. Several of them (user, password, port, instance) go
    ''' with the Firebird connection fields above.
    ''' </summary>
    Public Const mC_RY_Item_ServerName As String = "Name"
    Public Const mC_RY_Item_ServerUser As String = "User"
    Public Const mC_RY_Item_ServerPassword As String = "PLZ"
    Public Const mC_RY_Item_ServerUseAlias As String = "useAlias"
    Public Const mC_RY_Item_ServerEnableAlias As String = "enableAlias"
    Public Const mC_RY_Item_ServerProjectFolderPath As String = "projectFolderPath"
    Public Const mC_RY_Item_ServerDataBasePath As String = "databasePath"
    Public Const mC_RY_Item_ServerDataBaseAlias As String = "databaseAlias"
    Public Const mC_RY_Item_ServerInstallPath As String = "FBinstallPath"
    Public Const mC_RY_Item_ServerPort As String = "FirebirdPort"
    Public Const mC_RY_Item_ServerAliasPath As String = "aliasPath"
    Public Const mC_RY_Item_ServerInstance As String = "FirebirdInstance"
    Public Const mC_RY_Item_ServerZennelia As String = "ZenneliaServer"

    Public Const mC_RY_Item_ServerLocalComputer As String = "localComputer"


    ''' <summary>
    ''' Differs from mC_RY_Item_ServerInstallPath only in the case of one letter. Registry value
    ''' names are case-insensitive, so both reach the same registry value, but the String values
    ''' themselves are not equal under ordinal comparison.
    ''' </summary>
    Public Const mC_Server_InstallDir As String = "FBInstallPath"

    ''' <summary>
    ''' Not available is negative and both available (1) and stopped (2) are positive, so a test for
    ''' greater than 0 is true in both of those states.
    ''' </summary>
    Public Const mC_Firebird_Not_Available As Integer = -1
    Public Const mC_Firebird_undefined As Integer = 0
    Public Const mC_Firebird_Available As Integer = 1
    Public Const mC_Firebird_Stopped As Integer = 2

    ' Definiton der Dockingtabs
    '======================================================================================================================

    ' Namen
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_tbcStart As String = "tabStart"
    Public Const mC_tbcEnvironment As String = "tabEnvironment"
    Public Const mC_tbcDatabaseSelection As String = "tabDataBaseSelection"
    Public Const mC_tbcMaintenance As String = "tabMaintenance"

    Public Const mC_tbcProgramme As String = "tabPrograms"
    Public Const mC_tbcSystem As String = "tabSystem"
    Public Const mC_tbcDataBaseServer As String = "tabDataBaseServer"
    Public Const mC_tbcTransport As String = "tabTransport"


    ' Index der Gruppen
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_tbc_Index_Projects As Integer = 0
    Public Const mC_tbc_Index_Installation As Integer = 1
    Public Const mC_tbc_Index_Programs As Integer = 2
    Public Const mC_tbc_Index_Process As Integer = 3
    Public Const mC_tbc_Index_Setting As Integer = 4


    ' Programmliste
    ' ----------------------------------------------------------------------------------------------------------------------

    Public Const mC_ListeProgrammePRG As Integer = 1
    Public Const mC_ListeProgrammeDLL As Integer = 2
    Public Const mC_ListeProgrammeALL As Integer = 3

    ' Listentypen
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_ProcessListALL As Integer = 1
    Public Const mC_ProcessListZENNELIA As Integer = 2

    Public Const mC_RemoveCharCompare As Integer = 5

    ''' <summary>
    ''' The install status starts at 1, so the default 0 of m_InstallStatus is none of these three.
    ''' </summary>
    Public Const mC_Install_Status_NoInstallation As Integer = 1
    Public Const mC_Install_Status_OK As Integer = 2
    Public Const mC_Install_Status_Undefined As Integer = 3

    ' Layout
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Const mC_Layout_Office2007Silver As Integer = 1
    Public Const mC_Layout_Office2007Blue As Integer = 2
    Public Const mC_Layout_Office2007Zennelia As Integer = 3

    Public m_ClientInstallationAvailable As Boolean

    ''' <summary>
    ''' Members count up from install = 0 to save_restore = 17. exploreUser is fixed at 19, so no
    ''' member has 18, and the members after it continue from 20 (clientInstall) to 27
    ''' (showInstalledSoftware). noAction is set apart at 99.
    ''' </summary>
    Public Enum eInstallAction
        install = 0
        registry
        loadToGAC
        removeFromGACfriloOnly
        explorePrograms
        exploreRoot
        exploreBase
        exploreInstall
        remove
        loadAllVersionsToGAC
        removeFromGACall
        copyToLocalAssemblyDir
        installDemo
        asmRegister
        asmUnregister
        currentToBackup
        unInstall
        save_restore
        ''' <summary>
        ''' Because this value is fixed, adding a member above it changes only the implicit values
        ''' up to save_restore. The members from here on keep their numbers.
        ''' </summary>
        exploreUser = 19
        clientInstall
        LicenceManager
        diagnostic
        dbSelection
        cfgMaintenance
        computerInfo
        diagnosticDialog
        showInstalledSoftware

        noAction = 99
    End Enum

    'Installationswahl durch Passwort
    Public Enum eInstallation
        ''' <summary>
        ''' unknown is 0, so any eInstallation field that has not been assigned, such as
        ''' m_InstallationType, reads as unknown.
        ''' </summary>
        unknown = 0
        local
        net
        localRef
    End Enum

    ''' <summary>
    ''' none is -1, manual 1 and auto 2. No member is 0, so an unassigned variable of this type
    ''' holds 0, which matches no name, and its ToString gives "0".
    ''' </summary>
    Public Enum eFirebirdStartup
        none = -1
        manual = 1
        auto
    End Enum

    ''' <summary>
    ''' Values count from none = 0 to tmpCU = 9. The CU members follow the plain members, so userCU
    ''' is 7, baseCU 8 and tmpCU 9.
    ''' </summary>
    Public Enum eFilesLocation
        none = 0
        program
        root
        base
        user
        data
        tmp
        userCU
        baseCU
        tmpCU
    End Enum

    ''' <summary>
    ''' Counts from notregister = 1 to fileNotFound = 4. A variable that has not been set holds 0,
    ''' which is none of these results.
    ''' </summary>
    Public Enum eStatusRegister
        notregister = 1
        success
        failed
        fileNotFound
    End Enum

    ''' <summary>
    ''' Runs from 1 to 4, so 0 means no check result has been stored yet.
    ''' </summary>
    Public Enum eCheckRegAsm
        UtilityNotFound = 1
        AssemblyLoadedToReg
        LoadFailed
        AssemblyNotFound
    End Enum

    ''' <summary>
    ''' Runs from UtilityNotFound = 1 to AssemblyInCache = 5. It has one more member than
    ''' eCheckRegAsm, so the two enums share names but not ranges.
    ''' </summary>
    Public Enum eCheckGAC
        UtilityNotFound = 1
        AssemblyLoaded
        LoadFailed
        AssemblyNotFound
        AssemblyInCache
    End Enum

    ''' <summary>
    ''' lower is 1, equal 2, higher 3 and undefined 4. A variable that has not been set holds 0, not
    ''' undefined, so a test against undefined misses it.
    ''' </summary>
    Public Enum eAssemblyVersionCompare
        lower = 1
        equal
        higher
        undefined
    End Enum

    ''' <summary>
    ''' Options 1 to 3. A default of 0 selects none of them.
    ''' </summary>
    Public Enum eGACDeleteOption
        removeZENNELIA = 1
        removeC1
        removeALL
    End Enum

    ''' <summary>
    ''' Starts at notRegister = 1 and is separate from eStatusRegister, even though both have a
    ''' member with the same value and almost the same name.
    ''' </summary>
    Public Enum eCheckRegister
        notRegister = 1
        Register
        Blacklist
    End Enum

    ''' <summary>
    ''' Content kinds 1 to 4, with no member for 0.
    ''' </summary>
    Public Enum eVariousContent
        processes = 1
        assemblies
        services
        disks
    End Enum

    ''' <summary>
    ''' Nothing until code opens it, so writing before that throws. StreamWriter buffers its output,
    ''' and text reaches the file only after Flush, Close or with AutoFlush turned on.
    ''' </summary>
    Public _globalProtocol As IO.StreamWriter
    Public _globalProtocolFile As String

    ''' <summary>
    ''' Created empty when the module loads. It stays empty until other code adds product names.
    ''' </summary>
    Public mInstalledProducts As New List(Of String)

    ''' <summary>
    ''' Adds a fixed list of DLL file names to DLLArray. It does not clear the list first, so a
    ''' second call adds the whole set again and ArrayList keeps every copy. Names are stored
    ''' exactly as written, in mixed case.
    ''' </summary>
    Sub InitDLLNotRegister()

        'Ausnahme Blacklist
        '------------------------------------------------------------------------------------------

        DLLArray.Add("FLAscii906.dll")
        DLLArray.Add("FLAuxiliarySurfaces104.dll")
        DLLArray.Add("FLB8Out104.dll")
        DLLArray.Add("FLB8Rec901.dll")
        DLLArray.Add("FLBase104.dll")
        DLLArray.Add("FLBase105.dll")
        DLLArray.Add("FLBase106.dll")
        DLLArray.Add("FLBemBn900.dll")
        DLLArray.Add("FLBemBn901.dll")
        DLLArray.Add("FLBemHo901.dll")
        DLLArray.Add("FLBemMW900.dll")
        DLLArray.Add("FLBemSt901.dll")
        DLLArray.Add("FLBemSt902.dll")
        DLLArray.Add("FLBemStc.dll")
        DLLArray.Add("FLBemStc900.dll")
        DLLArray.Add("flbldasc104b.dll")
        DLLArray.Add("FLBldCalc104b.dll")
        DLLArray.Add("FLBldFD104.dll")
        DLLArray.Add("FLBnDlg900.dll")
        DLLArray.Add("FLBtii900.dll")
        DLLArray.Add("FLBtii901.dll")
        DLLArray.Add("FLBtii902.dll")
        DLLArray.Add("FLBtiiDB901.dll")
        DLLArray.Add("FLBtiiDB902.dll")
        DLLArray.Add("FLBuilding104b.dll")
        DLLArray.Add("FLBuildingGrid104b.dll")
        DLLArray.Add("FLBuildingOut104b.dll")
        DLLArray.Add("FLCEProc106.dll")
        DLLArray.Add("FLCompo104.dll")
        DLLArray.Add("FLCompo900.dll")
        DLLArray.Add("FLCompo901.dll")
        DLLArray.Add("FLCompoRes.dll")
        DLLArray.Add("FLCrossCalc900.dll")
        DLLArray.Add("FLCrossCalc906.dll")
        DLLArray.Add("FLCrossCtrl104.dll")
        DLLArray.Add("FLCrossCtrl106.dll")
        DLLArray.Add("FLCrossIntf.dll")
        DLLArray.Add("FLDarsteller106.dll")
        DLLArray.Add("FLDaten906.dll")
        DLLArray.Add("fldb900.dll")
        DLLArray.Add("fldb901.dll")
        DLLArray.Add("FLDB906.dll")
        DLLArray.Add("fldb9x.dll")
        DLLArray.Add("fldbbase.dll")
        DLLArray.Add("FLDBProjectIntf.dll")
        DLLArray.Add("FLDB_Convert.dll")
        DLLArray.Add("FLDisk.dll")
        DLLArray.Add("FLDxf104.dll")
        DLLArray.Add("FLDxf106.dll")
        DLLArray.Add("flen1990_900.dll")
        DLLArray.Add("flfatigue901.dll")
        DLLArray.Add("FLFireIfc.dll")
        DLLArray.Add("FLFloorWork104a.dll")
        DLLArray.Add("FLFraData901.dll")
        DLLArray.Add("FLFraData906.dll")
        DLLArray.Add("FLGla104a.dll")
        DLLArray.Add("FLGrafik104.dll")
        DLLArray.Add("FLGrafik106.dll")
        DLLArray.Add("FLGrfColorExt104.dll")
        DLLArray.Add("FLGrfColorExt106.dll")
        DLLArray.Add("FLGrfEdit104b.dll")
        DLLArray.Add("FLMatC906.dll")
        DLLArray.Add("FLMath900.dll")
        DLLArray.Add("FLMath901.dll")
        DLLArray.Add("FLMatten900.dll")
        DLLArray.Add("FLMeshGen.dll")
        DLLArray.Add("FLmfDBvb.dll")
        DLLArray.Add("FLMFTN900.dll")
        DLLArray.Add("FLMW901.dll")
        DLLArray.Add("FLOglW104.dll")
        DLLArray.Add("FLOglW106.dll")
        DLLArray.Add("FLOglx104.dll")
        DLLArray.Add("FLOglX106.dll")
        DLLArray.Add("FLOgl_out.dll")
        DLLArray.Add("FloorComponents104a.dll")
        DLLArray.Add("FLOpenGL.dll")
        DLLArray.Add("FLOT60as.dll")
        DLLArray.Add("FLOutCtrl104.dll")
        DLLArray.Add("FLOutCtrl106.dll")
        DLLArray.Add("FLOutIntf.dll")
        DLLArray.Add("FLOutIntf106.dll")
        DLLArray.Add("FLPfeiler104a.dll")
        DLLArray.Add("FLPflRec104b.dll")
        DLLArray.Add("FLPl7Data.dll")
        DLLArray.Add("FLPL7Res.dll")
        DLLArray.Add("FLPliife.dll")
        DLLArray.Add("FLPliiFE901.dll")
        DLLArray.Add("FLPltBuildingServer104b.dll")
        DLLArray.Add("FLPltMesh900.dll")
        DLLArray.Add("FLPltSolver900.dll")
        DLLArray.Add("FLPreview104.dll")
        DLLArray.Add("FLQ3Rec900.dll")
        DLLArray.Add("FLResource900.dll")
        DLLArray.Add("FLResource906.dll")
        DLLArray.Add("FLS8Atb104.dll")
        DLLArray.Add("FLS8AtbRes.dll")
        DLLArray.Add("FLSt10Re901.dll")
        DLLArray.Add("FLSt10Re902.dll")
        DLLArray.Add("FLStack900.dll")
        DLLArray.Add("FLStack901.dll")
        DLLArray.Add("FLStDB.dll")
        DLLArray.Add("FLStFuFla900.dll")
        DLLArray.Add("FLStxCalc.dll")
        DLLArray.Add("FLStxCalc900.dll")
        DLLArray.Add("FLSt_sw900.dll")
        DLLArray.Add("FLToolsC900.dll")
        DLLArray.Add("FLToolsC906.dll")
        DLLArray.Add("FLToolsIntf.dll")
        DLLArray.Add("FL_ZPro104.dll")
        DLLArray.Add("FLOT60as.dll")
        DLLArray.Add("FLEN1993_0_900.dll")
        DLLArray.Add("FLEN1993_1_900.dll")
        DLLArray.Add("FLEN1993_QS_900.dll")

        ' The second block repeats the first in the same order, each name with a "d" inserted
        ' before ".dll". For example, "FLBase104.dll" becomes "FLBase104d.dll" and
        ' "flbldasc104b.dll" becomes "flbldasc104bd.dll".
        DLLArray.Add("FLAscii906d.dll")
        DLLArray.Add("FLAuxiliarySurfaces104d.dll")
        DLLArray.Add("FLB8Out104d.dll")
        DLLArray.Add("FLB8Rec901d.dll")
        DLLArray.Add("FLBase104d.dll")
        DLLArray.Add("FLBase105d.dll")
        DLLArray.Add("FLBase106d.dll")
        DLLArray.Add("FLBemBn900d.dll")
        DLLArray.Add("FLBemBn901d.dll")
        DLLArray.Add("FLBemHo901d.dll")
        DLLArray.Add("FLBemMW900d.dll")
        DLLArray.Add("FLBemSt901d.dll")
        DLLArray.Add("FLBemSt902d.dll")
        DLLArray.Add("FLBemStcd.dll")
        DLLArray.Add("FLBemStc900d.dll")
        DLLArray.Add("flbldasc104bd.dll")
        DLLArray.Add("FLBldCalc104bd.dll")
        DLLArray.Add("FLBldFD104d.dll")
        DLLArray.Add("FLBnDlg900d.dll")
        DLLArray.Add("FLBtii900d.dll")
        DLLArray.Add("FLBtii901d.dll")
        DLLArray.Add("FLBtii902d.dll")
        DLLArray.Add("FLBtiiDB901d.dll")
        DLLArray.Add("FLBtiiDB902d.dll")
        DLLArray.Add("FLBuilding104bd.dll")
        DLLArray.Add("FLBuildingGrid104bd.dll")
        DLLArray.Add("FLBuildingOut104bd.dll")
        DLLArray.Add("FLCEProc106d.dll")
        DLLArray.Add("FLCompo104d.dll")
        DLLArray.Add("FLCompo900d.dll")
        DLLArray.Add("FLCompo901d.dll")
        DLLArray.Add("FLCompoResd.dll")
        DLLArray.Add("FLCrossCalc900d.dll")
        DLLArray.Add("FLCrossCalc906d.dll")
        DLLArray.Add("FLCrossCtrl104d.dll")
        DLLArray.Add("FLCrossCtrl106d.dll")
        DLLArray.Add("FLCrossIntfd.dll")
        DLLArray.Add("FLDarsteller106d.dll")
        DLLArray.Add("FLDaten906d.dll")
        DLLArray.Add("fldb900d.dll")
        DLLArray.Add("fldb901d.dll")
        DLLArray.Add("FLDB906d.dll")
        DLLArray.Add("fldb9xd.dll")
        DLLArray.Add("fldbbased.dll")
        DLLArray.Add("FLDBProjectIntfd.dll")
        DLLArray.Add("FLDB_Convertd.dll")
        DLLArray.Add("FLDiskd.dll")
        DLLArray.Add("FLDxf104d.dll")
        DLLArray.Add("FLDxf106d.dll")
        DLLArray.Add("flen1990_900d.dll")
        DLLArray.Add("flfatigue901d.dll")
        DLLArray.Add("FLFireIfcd.dll")
        DLLArray.Add("FLFloorWork104ad.dll")
        DLLArray.Add("FLFraData901d.dll")
        DLLArray.Add("FLFraData906d.dll")
        DLLArray.Add("FLGla104ad.dll")
        DLLArray.Add("FLGrafik104d.dll")
        DLLArray.Add("FLGrafik106d.dll")
        DLLArray.Add("FLGrfColorExt104d.dll")
        DLLArray.Add("FLGrfColorExt106d.dll")
        DLLArray.Add("FLGrfEdit104bd.dll")
        DLLArray.Add("FLMatC906d.dll")
        DLLArray.Add("FLMath900d.dll")
        DLLArray.Add("FLMath901d.dll")
        DLLArray.Add("FLMatten900d.dll")
        DLLArray.Add("FLMeshGend.dll")
        DLLArray.Add("FLmfDBvbd.dll")
        DLLArray.Add("FLMFTN900d.dll")
        DLLArray.Add("FLMW901d.dll")
        DLLArray.Add("FLOglW104d.dll")
        DLLArray.Add("FLOglW106d.dll")
        DLLArray.Add("FLOglx104d.dll")
        DLLArray.Add("FLOglX106d.dll")
        DLLArray.Add("FLOgl_outd.dll")
        DLLArray.Add("FloorComponents104ad.dll")
        DLLArray.Add("FLOpenGLd.dll")
        DLLArray.Add("FLOT60asd.dll")
        DLLArray.Add("FLOutCtrl104d.dll")
        DLLArray.Add("FLOutCtrl106d.dll")
        DLLArray.Add("FLOutIntfd.dll")
        DLLArray.Add("FLOutIntf106d.dll")
        DLLArray.Add("FLPfeiler104ad.dll")
        DLLArray.Add("FLPflRec104bd.dll")
        DLLArray.Add("FLPl7Datad.dll")
        DLLArray.Add("FLPL7Resd.dll")
        DLLArray.Add("FLPliifed.dll")
        DLLArray.Add("FLPliiFE901d.dll")
        DLLArray.Add("FLPltBuildingServer104bd.dll")
        DLLArray.Add("FLPltMesh900d.dll")
        DLLArray.Add("FLPltSolver900d.dll")
        DLLArray.Add("FLPreview104d.dll")
        DLLArray.Add("FLQ3Rec900d.dll")
        DLLArray.Add("FLResource900d.dll")
        DLLArray.Add("FLResource906d.dll")
        DLLArray.Add("FLS8Atb104d.dll")
        DLLArray.Add("FLS8AtbResd.dll")
        DLLArray.Add("FLSt10Re901d.dll")
        DLLArray.Add("FLSt10Re902d.dll")
        DLLArray.Add("FLStack900d.dll")
        DLLArray.Add("FLStack901d.dll")
        DLLArray.Add("FLStDBd.dll")
        DLLArray.Add("FLStFuFla900d.dll")
        DLLArray.Add("FLStxCalcd.dll")
        DLLArray.Add("FLStxCalc900d.dll")
        DLLArray.Add("FLSt_sw900d.dll")
        DLLArray.Add("FLToolsC900d.dll")
        DLLArray.Add("FLToolsC906d.dll")
        DLLArray.Add("FLToolsIntfd.dll")
        DLLArray.Add("FL_ZPro104d.dll")
        DLLArray.Add("FLOT60asd.dll")
        DLLArray.Add("FLEN1993_0_900d.dll")
        DLLArray.Add("FLEN1993_1_900d.dll")
        DLLArray.Add("FLEN1993_QS_900d.dll")
        ' A few extra names follow the paired blocks. Only the first of them has both forms, and
        ' their upper-case spelling differs from similar entries such as "FLPreview104.dll", which
        ' matters for a case-sensitive Contains.
        DLLArray.Add("FLPREVIEW106.dll")
        DLLArray.Add("FLPREVIEW106d.dll")
        DLLArray.Add("FLCOMPO105.dll")
        DLLArray.Add("FLCOMPO902.dll")
        DLLArray.Add("FLBEMMW901.dll")
        DLLArray.Add("FLEN1993_8_900.dll")

    End Sub

End Module
