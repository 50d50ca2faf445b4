Imports System.IO
Imports System.Net.Sockets
Imports Microsoft.Win32

''' <summary>
''' Paths from the registry keys Globals\Directories (HKLM for the installation, HKCU for the
''' user's own values), registry, file, process, socket, GAC and RegAsm helpers of the
''' configuration. A Boolean currentUser lets a value under HKCU replace the one under HKLM; the
''' ...LM and ...CU getters give the one value, empty where it is not set.
''' </summary>
Friend Module GlobalFunctions

#Region "Registry"
    ''' <summary>
    ''' Opens the Directories key below the given hive for reading. It gives Nothing when the key is
    ''' missing, when the value is missing, or when the value's text is empty, so callers treat an
    ''' empty value exactly like an absent one.
    ''' </summary>
    Private Function ReadDirectory(ByVal root As RegistryKey, ByVal name As String) As String
        Using key As RegistryKey = root.OpenSubKey(mc_RY_Key_ZenneliaDirectories)
            If key Is Nothing Then Return Nothing
            Dim value As Object = key.GetValue(name)
            If value Is Nothing OrElse value.ToString.Length = 0 Then Return Nothing
            Return value.ToString
        End Using
    End Function

    ''' <summary>
    ''' With currentUser, the HKCU value wins and HKLM is the fallback. For example, if HKCU
    ''' RootPath is empty and HKLM RootPath is "D:\Zen", the result is "D:\Zen". Without currentUser
    ''' only HKLM is read. The result is Nothing when neither hive holds text.
    ''' </summary>
    Private Function ReadDirectory(ByVal name As String, ByVal currentUser As Boolean) As String
        Dim value As String = Nothing
        If currentUser Then value = ReadDirectory(Registry.CurrentUser, name)
        If value Is Nothing Then value = ReadDirectory(Registry.LocalMachine, name)
        Return value
    End Function

    ''' <summary>
    ''' The key is relative to HKLM, with no hive prefix, unlike SetRegValue. defaultValue comes
    ''' back both when the key cannot be opened and when the value is missing.
    ''' </summary>
    Public Function GetRegValueLM(ByVal key As String, ByVal name As String, ByVal defaultValue As Object) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(key)
            If k Is Nothing Then Return defaultValue
            Return k.GetValue(name, defaultValue)
        End Using
    End Function

    ''' <summary>fullKey begins with the hive, e.g. HKEY_LOCAL_MACHINE\Software\...; kind 0 writes a string.</summary>
    Public Sub SetRegValue(ByVal fullKey As String, ByVal name As String, ByVal value As Object, ByVal kind As Integer)
        ' Any kind other than 0, not only 1, writes a DWORD. Registry.SetValue creates the key
        ' when it does not exist yet.
        If kind = 0 Then
            Registry.SetValue(fullKey, name, value.ToString, RegistryValueKind.String)
        Else
            Registry.SetValue(fullKey, name, value, RegistryValueKind.DWord)
        End If
    End Sub

    ''' <summary>
    ''' CreateSubKey opens the section below the Globals key for writing, or creates it. Exceptions,
    ''' such as missing rights on HKLM, are not caught here and reach the caller.
    ''' </summary>
    Public Sub ZenneliaGlobals_SetValueLM(ByVal section As String, ByVal name As String, ByVal value As String)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(mC_RY_Key_ZenneliaGlobals & "\" & section)
            key.SetValue(name, value)
        End Using
    End Sub

    ''' <summary>
    ''' Same as the HKLM setter, but under the current user's hive. Here too, failures reach the
    ''' caller.
    ''' </summary>
    Public Sub ZenneliaGlobals_SetValueCU(ByVal section As String, ByVal name As String, ByVal value As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(mC_RY_Key_ZenneliaGlobals & "\" & section)
            key.SetValue(name, value)
        End Using
    End Sub

    ''' <summary>
    ''' Takes the path first and the value name second, the reverse of the name-then-value order of
    ''' ZenneliaGlobals_SetValueCU. The value goes to the Directories section under HKCU.
    ''' </summary>
    Public Sub ZenneliaGlobalsSetPathCU(ByVal path As String, ByVal keyName As String)
        ZenneliaGlobals_SetValueCU(mC_RY_Key_Directories, keyName, path)
    End Sub

    ''' <summary>regedit opens at the key it last showed.</summary>
    Public Sub RegistryLastKey(ByVal key As String)
        ' Registry.SetValue takes the full hive path here and creates the Regedit applet key if it
        ' is missing.
        Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", key)
    End Sub

    Public Function ZenneliaGetActiveInstallation() As String
        ' Reads the Backup section below the Globals key in HKLM. CStr of the Nothing default
        ' keeps Nothing when no active installation is stored.
        Return CStr(GetRegValueLM(mC_RY_Key_ZenneliaGlobals & "\" & mC_RY_Key_Backup, mC_RY_Item_ActiveInstallation, Nothing))
    End Function

    Public Sub ZenneliaSetActiveInstallation(ByVal name As String, ByVal setByUser As Boolean)
        ' The registry is always written. Only a choice made by the user is also kept in
        ' m_SwapCurrentName for the rest of the session.
        ZenneliaGlobals_SetValueLM(mC_RY_Key_Backup, mC_RY_Item_ActiveInstallation, name)
        If setByUser Then m_SwapCurrentName = name
    End Sub

    Public Function ZenneliaGetInstalledInstallation() As String
        ' Same Backup section as the active installation, but a separate value, so the installed
        ' and the active name can differ.
        Return CStr(GetRegValueLM(mC_RY_Key_ZenneliaGlobals & "\" & mC_RY_Key_Backup, mC_RY_Item_InstalledVersion, Nothing))
    End Function

    Public Sub ZenneliaSetInstalledInstallation(ByVal name As String)
        ZenneliaGlobals_SetValueLM(mC_RY_Key_Backup, mC_RY_Item_InstalledVersion, name)
    End Sub

    ''' <summary>Writes the client's own paths under HKCU; Nothing leaves a value as it is. 0 = done, -1 = failed.</summary>
    Public Function SetNetClientInstallation(ByVal programPath As String, ByVal rootPath As String, ByVal userPath As String, ByVal tempPath As String) As Integer
        ' The four writes run one after another inside one Try. If a later write fails, the
        ' earlier ones stay in the registry, a message is shown, and -1 is returned.
        Try
            If Not String.IsNullOrEmpty(programPath) Then ZenneliaGlobalsSetPathCU(programPath, mC_RY_Item_ExePath)
            If Not String.IsNullOrEmpty(rootPath) Then ZenneliaGlobalsSetPathCU(rootPath, mC_RY_Item_RootPath)
            If Not String.IsNullOrEmpty(userPath) Then ZenneliaGlobalsSetPathCU(userPath, mC_RY_Item_UserPath)
            If Not String.IsNullOrEmpty(tempPath) Then ZenneliaGlobalsSetPathCU(tempPath, mC_RY_Item_TempPath)
            Return 0
        Catch ex As Exception
            MsgBox(My.Resources.ErrrrSettingRegValue & vbNewLine & ex.Message)
            Return -1
        End Try
    End Function
#End Region

#Region "Paths"
    ''' <summary>
    ''' An empty or Nothing path gives name alone, and an existing trailing separator is not
    ''' doubled. For example, Addpath("C:\Zen", "") gives "C:\Zen\" and Addpath("C:\Zen\", "a.exe")
    ''' gives "C:\Zen\a.exe". Callers use an empty name just to ensure a trailing separator.
    ''' </summary>
    Public Function Addpath(ByVal path As String, ByVal name As String) As String
        If String.IsNullOrEmpty(path) Then Return name
        If path.EndsWith("\") OrElse path.EndsWith("/") Then Return path & name
        Return path & IO.Path.DirectorySeparatorChar & name
    End Function

    ''' <summary>The folder above path, ending with a separator.</summary>
    Public Function GetParentPath(ByVal path As String) As String
        ' Trailing separators are trimmed first. Otherwise "C:\Zen\Prog\" would yield
        ' "C:\Zen\Prog" itself as its directory. After trimming, the result is "C:\Zen", which
        ' Addpath turns into "C:\Zen\".
        Dim parent As String = IO.Path.GetDirectoryName(path.TrimEnd("\"c, "/"c))
        ' Where there is no parent, such as a drive root, the path comes back unchanged.
        If parent Is Nothing Then Return path
        Return Addpath(parent, "")
    End Function

    Public Function GetProgramPath(ByVal currentUser As Boolean) As String
        ' Both program path getters go through the HKCU-before-HKLM lookup and give Nothing when
        ' neither hive has a value.
        Return ReadDirectory(mC_RY_Item_ExePath, currentUser)
    End Function

    Public Function GetProgramPathLocal(ByVal currentUser As Boolean) As String
        Return ReadDirectory(mC_RY_Item_ExePathLocal, currentUser)
    End Function

    Public Function GetCurrentExePath() As String
        ' This is the folder of the running configuration program, which need not be the
        ' registered program path.
        Return Application.StartupPath
    End Function

    Public Function GetShellPath() As String
        ' Only HKLM is consulted, for the shell path and for the program path fallback alike. The
        ' result can still be Nothing when neither is set.
        Dim value As String = ReadDirectory(mC_RY_Item_ShellPath, False)
        If value Is Nothing Then value = GetProgramPath(False)
        Return value
    End Function

    Public Function GetRootPath(ByVal currentUser As Boolean) As String
        Return ReadDirectory(mC_RY_Item_RootPath, currentUser)
    End Function

    Public Function GetBasePathLM() As String
        ' The ...LM and ...CU getters turn Nothing into "" with the two-argument If. The plain
        ' getters below keep Nothing.
        Return If(ReadDirectory(Registry.LocalMachine, mC_RY_Item_BasePath), "")
    End Function
    Public Function GetBasePathCU() As String
        Return If(ReadDirectory(Registry.CurrentUser, mC_RY_Item_BasePath), "")
    End Function
    Public Function GetBasePath(ByVal currentUser As Boolean) As String
        Return ReadDirectory(mC_RY_Item_BasePath, currentUser)
    End Function

    Public Function GetUserPathLM() As String
        Return If(ReadDirectory(Registry.LocalMachine, mC_RY_Item_UserPath), "")
    End Function
    Public Function GetUserPathCU() As String
        Return If(ReadDirectory(Registry.CurrentUser, mC_RY_Item_UserPath), "")
    End Function
    ''' <summary>The user's folder: HKCU UserPath, else the user's name under HKLM UserPath.</summary>
    Public Function GetUserPath(ByVal currentUser As Boolean) As String
        If currentUser AndAlso GetUserPathCU() <> "" Then Return GetUserPathCU()
        ' Without an HKLM UserPath the result is Nothing rather than "", so callers must check for
        ' Nothing.
        If GetUserPathLM() = "" Then Return Nothing
        Return Path.Combine(GetUserPathLM(), GetUserName())
    End Function

    Public Function GetTempPathLM() As String
        Return If(ReadDirectory(Registry.LocalMachine, mC_RY_Item_TempPath), "")
    End Function
    Public Function GetTempPathCU() As String
        Return If(ReadDirectory(Registry.CurrentUser, mC_RY_Item_TempPath), "")
    End Function
    Public Function GetTempPath(ByVal currentUser As Boolean) As String
        ' The temp and data getters follow the same pattern as the other directories: plain
        ' getters may give Nothing, and the ...CU getters give "".
        Return ReadDirectory(mC_RY_Item_TempPath, currentUser)
    End Function

    Public Function GetDataPathCU() As String
        Return If(ReadDirectory(Registry.CurrentUser, mC_RY_Item_DataPath), "")
    End Function
    Public Function GetDataPath(ByVal currentUser As Boolean) As String
        Return ReadDirectory(mC_RY_Item_DataPath, currentUser)
    End Function
    ''' <summary>The data folder where it exists, else the machine's temp folder.</summary>
    Public Function GetValidDataPath() As String
        ' The data path counts only when the folder really exists. Otherwise the folder that
        ' Path.GetTempPath reports is used, so the result is never Nothing.
        Dim value As String = GetDataPath(True)
        If value IsNot Nothing AndAlso Directory.Exists(value) Then Return value
        Return Path.GetTempPath()
    End Function

    Public Function GetUserName() As String
        Return Environment.UserName
    End Function

    Public Function GetLogFileName() As String
        ' This needs a user path in HKCU or HKLM: when GetUserPath gives Nothing, Path.Combine
        ' throws ArgumentNullException.
        Return Path.Combine(GetUserPath(True), "ZenneliaConfig.Log")
    End Function

    Private Function GetProgramRoot() As String
        ' The program root is the folder above the HKLM program path. For example,
        ' "C:\Zen\Programs\" gives "C:\Zen\". It is Nothing without a program path.
        Dim program As String = GetProgramPath(False)
        If program Is Nothing Then Return Nothing
        Return GetParentPath(program)
    End Function

    Public Function GetZenneliaServicePath() As String
        ' The service, backup and Firebird folders are all built on GetProgramRoot, so they sit
        ' beside the program folder, e.g. C:\Zen\<folder>. Path.Combine throws when that root is
        ' Nothing.
        Return Path.Combine(GetProgramRoot(), mc_FolderService)
    End Function

    Public Function GetZenneliaBackupPath() As String
        Return Path.Combine(GetProgramRoot(), mc_FolderBackup)
    End Function

    Public Function GetZenneliaFirebirdServicePath(ByVal currentUser As Boolean) As String
        Return Path.Combine(GetProgramRoot(), mc_FolderFirebird)
    End Function

    ''' <summary>The installer's folder (common application data\Zennelia) with Service\ and Firebird\.</summary>
    Public Function GetJalbeRaationEnviromentPath() As String
        ' Installer paths hang off the common application data folder, independent of the
        ' registry, so they resolve even before any directories are registered.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), mc_FolderZennelia)
    End Function
    Public Function GetInstallationDemoPath() As String
        Return Path.Combine(GetJalbeRaationEnviromentPath(), "Demo")
    End Function
    Public Function GetInstallationFirebirdPath() As String
        Return Path.Combine(GetJalbeRaationEnviromentPath(), mC_InstallCache_FolderFirebird)
    End Function

    Public Function GetProjectFolderDefaultPath() As String
        ' The default projects folder lies below the HKLM root path, not the HKCU one.
        Return Path.Combine(GetRootPath(False), mC_ProjectsDefaultFolder)
    End Function

    Public Function GetFBDataBaseDefaultFile() As String
        ' The default database file is the HKLM data path, then the default database subfolder,
        ' then the default file name.
        Return Path.Combine(Path.Combine(GetDataPath(False), mC_FB_DefaultPathDataBase), mC_FB_Default_FileName)
    End Function

    ''' <summary>The server's FBInstallPath, else Zennelia.Firebird beside the programs.</summary>
    Public Function GetFBInstallPath() As String
        ' The install folder from the Server section wins unless it is missing or empty. Otherwise
        ' the Firebird folder beside the programs is used.
        Dim value As Object = GetRegValueLM(mC_RY_Key_ZenneliaGlobals & "\" & mC_RY_Key_Server, mC_Server_InstallDir, Nothing)
        If value IsNot Nothing AndAlso value.ToString.Length > 0 Then Return value.ToString
        Return GetZenneliaFirebirdServicePath(False)
    End Function

    Public Function GetFBRunningPath() As String
        Return New clsFBRunning().path
    End Function

    ''' <summary>The default instance that the Firebird server's own registry key names.</summary>
    Public Function FirebirdGetInstancePath() As String
        ' The key path is relative to HKLM. Trailing separators are trimmed so the value compares
        ' and combines the same way with or without a final backslash.
        Dim value As Object = GetRegValueLM("SOFTWARE\Firebird Project\Firebird Server\Instances", "DefaultInstance", Nothing)
        If value Is Nothing Then Return Nothing
        Return value.ToString.TrimEnd("\"c, "/"c)
    End Function

    Public Function GetFBPort() As Integer
        ' A missing Server section or port value gives mC_FB_DefaultPort. A stored value that is
        ' not numeric makes CInt throw.
        Return CInt(GetRegValueLM(mC_RY_Key_ZenneliaGlobals & "\" & mC_RY_Key_Server, mC_RY_Item_ServerPort, mC_FB_DefaultPort))
    End Function

    Public Function GetGACUtility() As String
        ' Both tools are expected in the Service folder beside the programs. Callers check
        ' File.Exists on these paths before running them.
        Return Addpath(GetZenneliaServicePath(), mC_AssemblyTool_GacUtil)
    End Function

    Public Function GetRegAsmUtility() As String
        Return Addpath(GetZenneliaServicePath(), mC_AssemblyTool_RegAsm)
    End Function

    Public Function GetSpecialDir_User_Desktop() As String
        ' The current user's folders come from .NET, while the all-users folders come from
        ' Zennelia.Environment.
        Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    End Function
    Public Function GetSpecialDir_AllUser_Desktop() As String
        Return Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.CommonDesktopdirectory)
    End Function
    Public Function GetSpecialDir_User_Programs() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
    End Function
    Public Function GetSpecialDir_AllUser_Programs() As String
        Return Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.CommonPrograms)
    End Function
#End Region

#Region "State"
    ''' <summary>Fills the m_Path* values; False when the registry names no program path.</summary>
    Public Function SetAllPathValues() As Boolean
        ' The program path is mandatory: without it the other m_Path* values are left as they
        ' were, and False is returned after a message.
        m_PathProgram = GetProgramPath(True)
        If String.IsNullOrEmpty(m_PathProgram) Then
            m_PathProgram = ""
            MsgBox(My.Resources.ConfigMustHaveProgramPath)
            Return False
        End If
        ' The trailing separator is added before GetParentPath. For example, "C:\Zen\Programs\"
        ' yields m_PathProgramRoot "C:\Zen\".
        m_PathProgram = Addpath(m_PathProgram, "")
        m_PathProgramRoot = GetParentPath(m_PathProgram)
        m_PathRoot = GetRootPath(True)
        ' This is True only when HKCU itself names a user folder, as opposed to one derived from
        ' HKLM plus the login name.
        m_PathUser_SetByReg = GetUserPathCU() <> ""
        m_PathUserCU = GetUserPath(True)
        m_PathUserLM = GetUserPathLM()
        m_PathBaseLM = GetBasePathLM()
        m_PathData = GetDataPath(True)
        m_PathShell = GetShellPath()
        Return True
    End Function

    ''' <summary>Sets the installation type from where the registered program path lies.</summary>
    Public Sub CheckRegistry()
        ' With no program path the type is unknown. A UNC path or a mapped network drive gives
        ' net. Anything else, including a drive whose type cannot be determined, gives local.
        Dim program As String = GetProgramPath(True)
        If program Is Nothing Then
            m_InstallationType = eInstallation.unknown
        ElseIf CheckNetPath(program) = 1 Then
            m_InstallationType = eInstallation.net
        Else
            m_InstallationType = eInstallation.local
        End If
    End Sub

    ''' <summary>Creates the temp folders that the registry names and that are missing.</summary>
    Public Sub CheckPathExist()
        ' Both the HKLM and the effective HKCU temp folders are checked. When HKCU has none, both
        ' entries are the same folder, and the Exists check skips the second one.
        For Each folder As String In New String() {GetTempPath(False), GetTempPath(True)}
            If String.IsNullOrEmpty(folder) OrElse Directory.Exists(folder) Then Continue For
            Try
                Directory.CreateDirectory(folder)
            Catch ex As Exception
                ' The resource text carries a %s placeholder for the folder name.
                MsgBox(My.Resources.FolderCannotBeCreated.Replace("%s", folder))
            End Try
        Next
    End Sub

    ''' <summary>HKLM\SYSTEM\ControlSet001 ZenneliaNet of 2 or more marks the maker's own network.</summary>
    Public Function CheckZENNELIAEnvironment() As Boolean
        ' The value is read from HKLM. A missing value counts as 0 and gives False, while a
        ' non-numeric value makes CLng throw. The result is also kept in m_StatusZENNELIANet,
        ' which AssemblyCopyToLocalDir checks.
        m_StatusZENNELIANet = CLng(GetRegValueLM("SYSTEM\ControlSet001", "ZenneliaNet", 0)) >= 2
        Return m_StatusZENNELIANet
    End Function

    Public Sub CheckAdminStatus()
        m_ProgramAdminStatus = IsUserAdmin()
    End Sub

    ''' <summary>Reads the Firebird instance and whether it lies in a folder that Zennelia installs.</summary>
    Public Sub CheckFirebird()
        ' The Firebird folder name may appear anywhere in the instance path, compared without
        ' regard to case. No instance at all gives False.
        m_FirebirdInstance = FirebirdGetInstancePath()
        m_Firebird_Installation = m_FirebirdInstance IsNot Nothing AndAlso
            m_FirebirdInstance.IndexOf(mc_FolderFirebird, StringComparison.OrdinalIgnoreCase) >= 0
    End Sub

    ''' <summary>The project DLL that FLDB900.DLL now is, told by the file sizes as CheckStatus does.</summary>
    Public Function GetProjectDLLStatus() As eProjectDLLStatus
        ' FileInfo can be built for missing files, but Length on a missing file throws. That is
        ' why every Length use below comes after an Exists check.
        Dim db900 As New FileInfo(Addpath(m_PathProgram, mC_db900))
        Dim db901 As New FileInfo(Addpath(m_PathProgram, mC_db901))
        If Not db900.Exists Then Return eProjectDLLStatus.none
        ' A large FLDB900 means classic, or manager when FLDB901 exists with exactly the same
        ' length. A small FLDB900 means sqlServer when the mC_db9X file is present, and none
        ' otherwise.
        If db900.Length > mc_db900minLength Then
            If db901.Exists AndAlso db901.Length = db900.Length Then Return eProjectDLLStatus.manager
            Return eProjectDLLStatus.classic
        End If
        If File.Exists(Addpath(m_PathProgram, mC_db9X)) Then Return eProjectDLLStatus.sqlServer
        Return eProjectDLLStatus.none
    End Function

    Public Sub CheckLocalHost(ByVal server As ServerInfo)
        ' The comparison is on the lower-cased name against mC_localhost, the loopback address and
        ' this machine's name. Any other name gives 0, even the IP address of this machine's own
        ' network card. A Nothing name throws.
        Dim name As String = server.name.ToLower
        If name = mC_localhost OrElse name = "127.0.0.1" OrElse name = Environment.MachineName.ToLower Then
            server.localComputer = 1
        Else
            server.localComputer = 0
        End If
    End Sub

    Public Function AddMessage(ByVal text As String) As String
        ' Two line breaks come before the text, so successive calls build a message with blank
        ' lines between its parts.
        Return vbNewLine & vbNewLine & text
    End Function

    Public Sub MessageInstallationFault(ByVal kind As String)
        MsgBox(My.Resources.NoProperInstallationFound & " (" & kind & ")", MsgBoxStyle.Exclamation)
    End Sub
#End Region

#Region "Files and processes"
    ''' <summary>
    ''' A path starting with \\ counts as network without any drive lookup. Relative paths are
    ''' resolved against the current directory. Nothing, malformed paths and unknown drives end in
    ''' the catch and give NoRootDirectory.
    ''' </summary>
    Public Function CheckPathType(ByVal path As String) As DriveType
        Try
            If path.StartsWith("\\") Then Return DriveType.Network
            Return New DriveInfo(IO.Path.GetPathRoot(IO.Path.GetFullPath(path))).DriveType
        Catch ex As Exception
            Return DriveType.NoRootDirectory
        End Try
    End Function

    ''' <summary>1 for a path on a network drive, else 0.</summary>
    Public Function CheckNetPath(ByVal path As String) As Integer
        ' A mapped drive letter counts as network as well as a UNC path, because DriveInfo reports
        ' its type.
        If CheckPathType(path) = DriveType.Network Then Return 1
        Return 0
    End Function

    Public Sub CopyFile(ByVal source As String, ByVal target As String, ByVal overwrite As Boolean)
        Try
            ' Errors are only shown, not passed on, so callers cannot tell from the call whether
            ' the copy happened.
            File.Copy(source, target, overwrite)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub copyDirectory(ByVal source As String, ByVal target As String)
        ' CreateDirectory also creates missing parent folders. Existing files in the target are
        ' overwritten, and subfolders are copied recursively. Nothing is caught here, so the first
        ' error stops the copy midway.
        Directory.CreateDirectory(target)
        For Each f As String In Directory.GetFiles(source)
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)), True)
        Next
        For Each d As String In Directory.GetDirectories(source)
            copyDirectory(d, Path.Combine(target, Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>0 when deleted or absent, 1 when it failed; message 1 shows the error.</summary>
    Public Function DeleteFile(ByVal path As String, ByVal message As Integer) As Integer
        Try
            If File.Exists(path) Then
                ' The attributes are reset first, because File.Delete refuses read-only files. A
                ' file that does not exist counts as deleted and gives 0.
                File.SetAttributes(path, FileAttributes.Normal)
                File.Delete(path)
            End If
            Return 0
        Catch ex As Exception
            If message = 1 Then MsgBox(ex.Message)
            Return 1
        End Try
    End Function

    Public Function DeleteDirectory(ByVal path As String, ByVal message As Integer) As Integer
        Try
            ' The whole tree is removed. Unlike DeleteFile, no attributes are reset here, and a
            ' missing folder gives 0.
            If Directory.Exists(path) Then Directory.Delete(path, True)
            Return 0
        Catch ex As Exception
            If message = 1 Then MsgBox(ex.Message)
            Return 1
        End Try
    End Function

    Public Sub DirectoryDeleteFiles(ByVal folder As String, ByVal pattern As String)
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Exit Sub
        ' The pattern is matched without regard to case, as on Windows.
        For Each f As String In Directory.GetFiles(folder).Where(Function(name) LCase(Path.GetFileName(name)) Like LCase(pattern))
            DeleteFile(f, 0)
        Next
    End Sub

    Public Function ProcessSetDefaultRedirect(ByVal p As Process) As Process
        ' Redirection needs UseShellExecute False. The caller must then read the redirected
        ' output, as RunTool does.
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.CreateNoWindow = True
        Return p
    End Function

    Public Function ConnectSocket(ByVal host As String, ByVal port As Integer) As Boolean
        Try
            Using client As New TcpClient
                ' Wait returns False after 3 seconds without a connection. Errors such as an
                ' unknown host surface from Wait as an exception, which the catch turns into
                ' False. The Using block closes the client in every case.
                Return client.ConnectAsync(host, port).Wait(3000) AndAlso client.Connected
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The running programs of the installation, one a line; show lists them in a message.</summary>
    Public Function CheckZenneliaProcesses(ByVal show As Boolean) As String
        Dim result As String = ""
        ' Nothing is reported when the program folder is not set or missing.
        If String.IsNullOrEmpty(m_PathProgram) OrElse Not Directory.Exists(m_PathProgram) Then Return result
        Dim own As Integer = Process.GetCurrentProcess.Id
        ' Processes are matched by the names of the .exe files in the program folder, regardless
        ' of where they run from. The configuration's own process is excluded by its Id, and each
        ' match adds a line ending in vbLf.
        For Each exe As String In Directory.GetFiles(m_PathProgram, "*.exe")
            For Each p As Process In Process.GetProcessesByName(Path.GetFileNameWithoutExtension(exe))
                If p.Id <> own Then result &= p.ProcessName & vbLf
            Next
        Next
        If show AndAlso result.Length > 0 Then MsgBox(My.Resources.ListOfZenneliaProcesses & vbNewLine & result)
        Return result
    End Function

    Public Function ZENNELIAProcessActive() As Boolean
        ' When anything is running, the list is shown as a warning and True is returned, so
        ' callers can stop before touching files.
        Dim running As String = CheckZenneliaProcesses(False)
        If running.Length = 0 Then Return False
        MsgBox(My.Resources.ZenneliaProcessActive & vbNewLine & running, MsgBoxStyle.Exclamation)
        Return True
    End Function
#End Region

#Region "Links"
    ''' <summary>With Modify the link must exist; empty arguments leave the link's values as they are.</summary>
    Public Function ShortcutCreate(ByVal sLinkFile As String, ByVal sTargetFile As String, ByVal Modify As Boolean,
                                   Optional ByVal sArguments As String = "", Optional ByVal sDescription As String = "",
                                   Optional ByVal sWorkingDir As String = "", Optional ByVal sIconFile As String = "") As Boolean
        ' With Modify and no existing link, nothing is touched and False is returned. Without
        ' Modify, the link file is created or replaced.
        If Modify AndAlso Not File.Exists(sLinkFile) Then Return False
        Try
            Dim link As New Zennelia.Common.ShellShortcut(sLinkFile)
            ' The icon defaults to the target file itself, and the icon index is always 0.
            link.IconPath = If(String.IsNullOrEmpty(sIconFile), sTargetFile, sIconFile)
            link.IconIndex = 0
            If Not String.IsNullOrEmpty(sArguments) Then link.Arguments = sArguments
            If Not String.IsNullOrEmpty(sDescription) Then link.Description = sDescription
            If Not String.IsNullOrEmpty(sWorkingDir) Then link.WorkingDirectory = sWorkingDir
            link.Path = sTargetFile
            link.Save()
            Return True
        Catch ex As Exception
            ' After any error the link file is deleted, including one that existed before a Modify
            ' call.
            If File.Exists(sLinkFile) Then File.Delete(sLinkFile)
            Return False
        End Try
    End Function

    ''' <summary>Points the desktop and start menu links that lead into oldPath at newPath.</summary>
    Public Sub SetAllZenneliaLinks(ByVal oldPath As String, ByVal newPath As String)
        ' Links are searched recursively in the four desktop and program menu folders, and only
        ' the leading oldPath of a link's target is replaced. For example, oldPath
        ' "C:\Zen\Programs", newPath "D:\Zen\Programs" and target "C:\Zen\Programs\app.exe" give
        ' "D:\Zen\Programs\app.exe".
        Dim folders() As String = {GetSpecialDir_User_Desktop(), GetSpecialDir_AllUser_Desktop(), GetSpecialDir_User_Programs(), GetSpecialDir_AllUser_Programs()}
        For Each folder As String In folders
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Continue For
            For Each lnk As String In Directory.GetFiles(folder, "*.LNK", SearchOption.AllDirectories)
                ' Errors are caught per link, so one link that cannot be read or saved does not
                ' stop the others.
                Try
                    Dim link As New Zennelia.Common.ShellShortcut(lnk)
                    If link.Path IsNot Nothing AndAlso link.Path.StartsWith(oldPath, StringComparison.OrdinalIgnoreCase) Then
                        link.Path = newPath & link.Path.Substring(oldPath.Length)
                        link.Save()
                    End If
                Catch ex As Exception
                End Try
            Next
        Next
    End Sub
#End Region

#Region "GAC and RegAsm"
    Private Function RunTool(ByVal tool As String, ByVal arguments As String) As Integer
        Dim p As Process = ProcessSetDefaultRedirect(New Process)
        p.StartInfo.FileName = tool
        p.StartInfo.Arguments = arguments
        p.Start()
        ' The output is read to the end before the wait, because a child process that fills the
        ' output pipe would otherwise block. Callers treat exit code 0 as success.
        p.StandardOutput.ReadToEnd()
        p.WaitForExit(mC_ProcessWaitTimeMax)
        Return p.ExitCode
    End Function

    ''' <summary>gacutil /i; an assembly that is already cached is left unless force.</summary>
    Public Function Assembly_AddToCache(ByVal fileName As String, ByVal force As Boolean) As eCheckGAC
        ' The checks run in order: tool present, file present, then, unless force, whether the
        ' assembly is already cached. For example, with force False and the assembly cached,
        ' gacutil is not run and AssemblyInCache is returned.
        If Not File.Exists(GetGACUtility()) Then Return eCheckGAC.UtilityNotFound
        If Not File.Exists(fileName) Then Return eCheckGAC.AssemblyNotFound
        If Not force AndAlso Assembly_CheckCache(Path.GetFileNameWithoutExtension(fileName)) = eCheckGAC.AssemblyInCache Then Return eCheckGAC.AssemblyInCache
        If RunTool(GetGACUtility(), "/i """ & fileName & """" & If(force, " /f", "")) = 0 Then Return eCheckGAC.AssemblyLoaded
        Return eCheckGAC.LoadFailed
    End Function

    ''' <summary>regasm, with /codebase and, when register is False, /u.</summary>
    Public Function Assembly_AddToRegistry(ByVal fileName As String, ByVal codebase As Boolean, ByVal register As Boolean) As eCheckRegAsm
        If Not File.Exists(GetRegAsmUtility()) Then Return eCheckRegAsm.UtilityNotFound
        If Not File.Exists(fileName) Then Return eCheckRegAsm.AssemblyNotFound
        ' The file name is quoted so paths with spaces survive. For example, "C:\Zen\a.dll" with
        ' codebase True and register False gives "\"C:\Zen\a.dll\" /codebase /u".
        Dim args As String = """" & fileName & """" & If(codebase, " /codebase", "") & If(register, "", " /u")
        If RunTool(GetRegAsmUtility(), args) = 0 Then Return eCheckRegAsm.AssemblyLoadedToReg
        Return eCheckRegAsm.LoadFailed
    End Function

    ''' <summary>gacutil /u of the assembly, of one version when version is given.</summary>
    Public Sub Assembly_Remove(ByVal assemblyName As String, ByVal version As String)
        ' A missing gacutil only produces a message. The exit code of the uninstall itself is not
        ' evaluated.
        If Not File.Exists(GetGACUtility()) Then
            MsgBox(My.Resources.ServiceProgramGACUTILNotFound)
            Exit Sub
        End If
        Dim name As String = assemblyName
        If Not String.IsNullOrEmpty(version) Then name &= ",Version=" & version
        RunTool(GetGACUtility(), "/u """ & name & """")
    End Sub

    ''' <summary>Removes the installation's assemblies (with removeALL also the C1 ones) from the GAC.</summary>
    Public Sub AssemblyRemoveZENNELIAEnvironment(ByVal kind As eGACDeleteOption, ByVal status As C1.Win.C1Ribbon.C1StatusBar)
        Dim files As New List(Of String)
        Dim own() As String = GetZenneliaAssemblyFileList()
        ' The installation's list may be Nothing. With removeALL, the C1.*.DLL files of the
        ' program folder are added.
        If own IsNot Nothing Then files.AddRange(own)
        If kind = eGACDeleteOption.removeALL AndAlso Directory.Exists(m_PathProgram) Then files.AddRange(Directory.GetFiles(m_PathProgram, "C1.*.DLL"))
        For Each f As String In files
            ' Each file is removed by its file name without extension and without a version, so
            ' every cached version of that name is removed.
            Assembly_Remove(Path.GetFileNameWithoutExtension(f), Nothing)
        Next
    End Sub

    ''' <summary>Copies the installation's assemblies to the developers' library folder ((F) mode only).</summary>
    Public Sub AssemblyCopyToLocalDir()
        ' This runs only after CheckZENNELIAEnvironment has found the developers' network. The
        ' copy overwrites existing files, and CopyFile reports errors without stopping the loop.
        If Not m_StatusZENNELIANet Then Exit Sub
        Dim files() As String = GetZenneliaAssemblyFileList()
        If files Is Nothing Then Exit Sub
        Directory.CreateDirectory(mc_AssemblyLocalDir)
        For Each f As String In files
            CopyFile(f, Path.Combine(mc_AssemblyLocalDir, Path.GetFileName(f)), True)
        Next
    End Sub
#End Region

#Region "Licence and grids"
    ''' <summary>Reads Zennelia/ProgramList/Program of FLKeys.XML (by default in the installer's Service folder).</summary>
    Public Sub ReadKeysXML(ByVal programList As List(Of programListType), ByVal keysFile As String)
        ' Nothing for keysFile selects the Service folder of the installer. A missing file leaves
        ' the list unchanged, while a malformed file makes doc.Load throw.
        If keysFile Is Nothing Then keysFile = Path.Combine(Path.Combine(GetJalbeRaationEnviromentPath(), mC_InstallCache_FolderService), mc_FileName_Keys_XML)
        If Not File.Exists(keysFile) Then Exit Sub
        Dim doc As New Xml.XmlDocument
        doc.Load(keysFile)
        For Each node As Xml.XmlNode In doc.SelectNodes("Zennelia/ProgramList/Program")
            Dim prg As New programListType
            ' Missing child nodes leave the fields Nothing via ?., and a missing or non-numeric
            ' Key leaves code at 0.
            prg.shortname = node.SelectSingleNode("ShortName")?.InnerText
            prg.longname = node.SelectSingleNode("Name/Default")?.InnerText
            prg.startparameter = node.SelectSingleNode("Parameter")?.InnerText
            prg.version = node.SelectSingleNode("Version")?.InnerText
            prg.exename = node.SelectSingleNode("FileName")?.InnerText
            Long.TryParse(node.SelectSingleNode("Key")?.InnerText, prg.code)
            programList.Add(prg)
        Next
    End Sub

    ''' <summary>A dropped licence file (FLZ/BIN), or with allowZenneliaFile a "ZenneliaFile:" text, goes to target.</summary>
    Public Function SetDragObjectLicence(ByVal sender As Object, ByVal e As DragEventArgs, ByRef target As String, ByVal allowZenneliaFile As Boolean) As Boolean
        ' Exactly one dropped file is accepted, and its extension is compared in upper case, so
        ' ".flz" counts too. The text prefix is compared with case. When False is returned, target
        ' keeps its old value.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim ext As String = Path.GetExtension(files(0)).ToUpper
            If files.Length = 1 AndAlso (ext = ".FLZ" OrElse ext = ".BIN") Then
                target = files(0)
                Return True
            End If
        ElseIf allowZenneliaFile AndAlso e.Data.GetDataPresent(DataFormats.Text) Then
            Dim text As String = CStr(e.Data.GetData(DataFormats.Text))
            If text.StartsWith("ZenneliaFile:") Then
                target = text
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>The grid whose Tag is "ownerdraw" shows its current row highlighted.</summary>
    Public Sub flexOwnerDraw(ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs, ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid)
        ' Only the current row below the fixed rows is drawn with the Highlight style, and only in
        ' grids whose Tag is "ownerdraw". Other cells keep their style.
        If CStr(grid.Tag) = "ownerdraw" AndAlso e.Row = grid.Row AndAlso e.Row >= grid.Rows.Fixed Then
            e.Style = grid.Styles.Highlight
        End If
    End Sub
#End Region
End Module
