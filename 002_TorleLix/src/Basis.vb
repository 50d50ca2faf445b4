' Runs a one-pass installation that logs each step as a line in a ListBox supplied by the caller
' and finally appends those lines to a log file. BasicInstallation drives the sequence: registry
' and path checks, optional GAC and RegAsm registration, VirtualStore cleanup on Vista, batch-file
' generation when the program runs from a share or removable drive, uninstall registry values,
' then either a remote server check or a local Firebird and default database install. The module
' field messageBox is set at the start of BasicInstallation, and the helpers that take no ListBox
' write into it, so they must run after that point. The project DLL is switched to the Firebird
' variant during installation and switched again at the end according to the status read
' beforehand.
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32

Module Basis
    ''' <summary>
    ''' Shared message target for SetProjectDLL_* and InstallDefaultDataBase, which take no ListBox
    ''' parameter; it stays Nothing until BasicInstallation assigns it.
    ''' </summary>
    Dim messageBox As ListBox

    ''' <summary>
    ''' Command-line switch "-a" sets first to False, which skips installation registration and the
    ''' GAC and RegAsm steps; every other step still runs.
    ''' </summary>
    Sub BasicInstallation(ByVal mbox As ListBox, ByVal register As Integer)
        Dim mystr As String
        Dim first As Boolean = True

        Dim arguments() As String
        arguments = System.Environment.GetCommandLineArgs()

        ' The comparison is exact and case-sensitive, so "-A" does not count; the executable path,
        ' returned as the first element, is scanned as well.
        For Each mystr In arguments
            If mystr = "-a" Then first = False
        Next

        ' Assigned before any helper runs, because the SetProjectDLL_* routines and
        ' InstallDefaultDataBase report errors through this field.
        messageBox = mbox

        mystr = GetConfigVersion()
        messageBox.Items.Add("ZENNELIA Config Version " & mystr)

        Dim myMessage As New frmMessage

        Dim myText As String = ""
        CheckRegistry()
        CheckPathExist()
        myText = My.Resources.loggedOnAs
        AddInfo(myText.Replace("%s", System.Environment.UserName), messageBox)

        SetAllPathValues()

        CheckZENNELIAEnvironment()

        If first = True Then
            RegistrateInstallation(Nothing, messageBox, True)
            AssemblyLoadZENNELIAEnvironment(messageBox)
            AssemblyRegASM(messageBox)
        End If

        If CheckVista() = True Then
            CleanVirtualStore()
        End If

        CheckZenneliaNetInstallation()

        Dim strPath As String
        Dim strKey As String
        Dim strValue As String

        ' The key is "HKEY_LOCAL_MACHINE\Software\...\Uninstall\Zennelia". The uninstall command becomes
        ' "<service path>\ZenneliaConfig /u".
        strPath = mC_RY_Key_HKLM & "\" & mC_RY_Key_UnInstall
        strKey = "UninstallString"
        strValue = Path.Combine(GetZenneliaServicePath(), "ZenneliaConfig")
        strValue &= " /u"
        SetRegValue(strPath, strKey, strValue, 0)

        strKey = "DisplayName"
        strValue = "Zennelia De-Installation"
        SetRegValue(strPath, strKey, strValue, 0)

        ' Without the database component the method ends here, so the log file is not written and
        ' the messages remain only in the ListBox.
        If CheckFCC() = False Then
            AddInfo("Installation ohne Datenbank abgeschlossen.", messageBox)
            Exit Sub
        End If

        ' The current DLL variant is read before SetProjectDLL_Firebird overwrites FLDB900.DLL, so
        ' the Select Case at the end can switch to the matching variant.
        Dim dllStatus As eProjectDLLStatus
        dllStatus = GetProjectDLLStatus()

        SetProjectDLL_Firebird()

        ' A registered server name with localComputer = 0 means a remote server: only its response
        ' is checked and nothing is installed locally. No name, or any nonzero localComputer,
        ' leads to the local Firebird install.
        Dim lInstallServer As Boolean = False
        Dim ServerSetting As New ServerInfo(False)
        ServerSetting.GetRegistry()
        If ServerSetting.name IsNot Nothing Then
            If ServerSetting.localComputer = 0 Then
                lInstallServer = True
                CheckServerResponse(messageBox, ServerSetting.name)
            End If
        End If

        If lInstallServer = False Then
            AddInfo(My.Resources.Basic_Database_Be_Installed, messageBox)
            Dim oFirebird As clsFirebird
            oFirebird = FirebirdInstall(GetFBInstallPath(), messageBox)

            SetAllPathValues()
            ' The settings stored for the local install are host "localhost", no alias and
            ' localComputer = 1, so a later run also takes this local branch.
            ServerSetting = New ServerInfo(False)
            ServerSetting.SetDataDefaults()
            ServerSetting.name = "localhost"
            ServerSetting.useAlias = 0
            ServerSetting.localComputer = 1
            ServerSetting.SetRegistry()

            InstallDefaultDataBase()

            ' Demo projects are installed only when no Demo folder exists under the base path, so
            ' a rerun does not install them twice.
            If ZENNELIADemoInstallRequired(messageBox) = True Then
                AddInfo(My.Resources.Basic_Demo_Be_Installed, messageBox)
                InstallDemoProjects(messageBox)
            End If
        End If

        AddInfo(My.Resources.Basic_Installation_Finished, messageBox)

        Dim counter As Integer
        Dim file As System.IO.StreamWriter
        ' The log is opened for appending and receives every ListBox line, including those from
        ' earlier steps, so repeated runs accumulate in one file.
        file = New System.IO.StreamWriter(GetLogFileName, True)
        For counter = 0 To messageBox.Items.Count - 1
            file.WriteLine(messageBox.Items(counter).ToString())
        Next

        ' Classic copies FLDB900.900 and manager copies FLDB901.DLL over FLDB900.DLL; sqlServer
        ' and any other status keep the Firebird variant. Messages from these calls are added
        ' after the log lines were written, so they do not appear in the file.
        Select Case dllStatus
            Case eProjectDLLStatus.classic
                SetProjectDLL_Classic()
            Case eProjectDLLStatus.manager
                SetProjectDLL_Manager()
            Case eProjectDLLStatus.sqlServer
                SetProjectDLL_Firebird()
        End Select

        file.Close()
    End Sub

    ''' <summary>
    ''' Removes virtualized copies of machine settings and files. Every step swallows its
    ''' exceptions, so a missing key or folder leaves the rest of the installation unaffected.
    ''' </summary>
    Private Function CleanVirtualStore() As Integer
        Dim virtualPath As String = "VirtualStore\Machine\Software\Valsatec + Beldevan GmbH"
        Try
            Registry.ClassesRoot.DeleteSubKeyTree(virtualPath)
        Catch ex As Exception
        End Try

        Dim Directory As String
        Dim FoundDirectorie() As String
        Dim searchPath As String
        Try

            searchPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            searchPath = Path.Combine(searchPath, "VirtualStore")
            ' Every folder matching ZENNELIA* at any depth of the per-user VirtualStore is deleted
            ' recursively. The first failure ends the loop silently.
            FoundDirectorie = System.IO.Directory.GetDirectories(searchPath, "ZENNELIA*", SearchOption.AllDirectories)
            If FoundDirectorie.Length > 0 Then
                For Each Directory In FoundDirectorie
                    If System.IO.Directory.Exists(Directory) Then System.IO.Directory.Delete(Directory, True)
                Next

            End If
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Client batch files are written when the program path is a UNC path or lies on a network or
    ''' removable drive. For example, with the program in "N:\apps\prog" and N:\ a mapped network
    ''' drive, the path contains "N:\" and the Network case falls through to set bCopy.
    ''' </summary>
    Private Function CheckZenneliaNetInstallation() As Long
        Dim bCopy As Boolean = False
        Dim myPath As String
        myPath = GetProgramPath(False)
        If myPath.StartsWith("\\") = True Then bCopy = True

        If bCopy = False Then
            Dim drive As DriveInfo
            Dim drives() As DriveInfo = DriveInfo.GetDrives
            For Each drive In drives
                If myPath.Contains(drive.Name) = True Then
                    ' Network and Removable have empty cases and so reach the assignment below;
                    ' CDRom, Fixed and every other type continue with the next drive.
                    Select Case drive.DriveType
                        Case DriveType.CDRom
                            Continue For
                        Case DriveType.Fixed
                            Continue For
                        Case DriveType.Network
                        Case DriveType.Removable
                        Case Else
                            Continue For
                    End Select
                    bCopy = True
                End If
            Next
        End If

        If bCopy = True Then
            WriteClientBatchFile()
        End If
    End Function

    ''' <summary>
    ''' Writes three files: an init batch in the parent of the program path with four relative
    ''' commands, a client install batch that starts two service-folder executables by UNC path, and
    ''' a text file in the service path listing the program and root locations.
    ''' </summary>
    Private Function WriteClientBatchFile() As Long
        Dim fileSource As String
        Dim fullFileName As String
        Dim zenneliaFiles As String

        fileSource = Path.Combine(GetZenneliaServicePath, "ZenneliaConfig.exe")
        zenneliaFiles = GetUNCPath(fileSource)

        fileSource = Path.Combine(GetZenneliaServicePath, "ZallaVo.exe")
        Dim zallaVoFiles As String
        zallaVoFiles = GetUNCPath(fileSource)

        fileSource = Path.Combine(GetZenneliaServicePath, "TaltaTro.exe")
        Dim taltaTroFiles As String
        taltaTroFiles = GetUNCPath(fileSource)

        fullFileName = Path.Combine(GetParentPath(GetProgramPath(False)), "ZenneliaClientInstallInit.Bat")
        Dim Client As StreamWriter
        Client = New StreamWriter(fullFileName)

        ' These paths are relative, so they resolve against the working directory of whoever runs
        ' the batch, which must be the parent of the program folder.
        Client.WriteLine("zennelia.service\vcredist_x86.exe")
        Client.WriteLine("zennelia.service\setupclient\setup.exe")
        Client.WriteLine("zennelia.service\frilotrust2.msi")
        Client.WriteLine("zennelia.aktuell\SettingColors.exe /w")

        Client.Close()

        fullFileName = Path.Combine(GetParentPath(GetProgramPath(False)), "ZenneliaClientInstall.Bat")

        Client = New StreamWriter(fullFileName)

        fileSource = Path.Combine(GetZenneliaServicePath, "__$$Zennelia_Network_Client.txt")
        Dim NetString As String
        NetString = GetUNCPath(fileSource)

        ' The quotes keep UNC paths that contain spaces together as one argument.
        Client.WriteLine("""" & taltaTroFiles & """")
        ' ZenneliaConfig gets the network-client text file as its argument. That file is written
        ' below with the programs and root locations as "key;UNC path" lines.
        Client.WriteLine("""" & zenneliaFiles & """ """ & NetString & """")
        Client.Close()
        Client.Dispose()

        fullFileName = Path.Combine(GetZenneliaServicePath, "__$$Zennelia_Network_Client.txt")
        Client = New StreamWriter(fullFileName)
        Client.WriteLine("programs;" & GetUNCPath(GetProgramPath(False)))
        Client.WriteLine("root;" & GetUNCPath(GetRootPath(True)))
        Client.Close()
    End Function

    ''' <summary>
    ''' Returns True only when the Demo folder under the base path is absent.
    ''' </summary>
    Private Function ZENNELIADemoInstallRequired(ByVal info As ListBox) As Boolean
        Dim demoPath As String = Addpath(GlobalDefinition.m_PathBaseLM, "Demo")
        If System.IO.Directory.Exists(demoPath) = True Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each file passing VerifyDLLToGAC is added to the GAC; only the ones newly loaded are
    ''' recorded, and the list file is rewritten on every run that gets past the early exits.
    ''' </summary>
    Sub AssemblyLoadZENNELIAEnvironment(ByVal mbox As ListBox)
        Dim myFile As String
        Dim fileList() As String
        Dim shortName As String
        Dim loadedList As ArrayList
        Dim listPath As String
        Dim listWriter As StreamWriter

        Try
            If System.IO.File.Exists(GetGACUtility()) = False Then
                AddInfo("GACUtil not found", mbox)
                Exit Sub
            End If
        Catch ex As Exception
            AddInfo("Error searching GACUtil", mbox)
            Exit Sub
        End Try

        loadedList = New ArrayList
        fileList = GetZenneliaAssemblyFileList()
        ' A null or empty list ends the method before AssemblyCopyToLocalDir and before the list
        ' file is written, so an earlier gacListe.txt stays as it was.
        If fileList Is Nothing Then Exit Sub
        If fileList.Length = 0 Then Exit Sub

        For Each myFile In fileList
            shortName = Path.GetFileName(myFile)
            If VerifyDLLToGAC(myFile) = True Then
                Select Case Assembly_AddToCache(myFile, True)
                    Case GlobalDefinition.eCheckGAC.AssemblyInCache
                        AddInfo(My.Resources.Basic_GAC_Loaded & " : " & myFile, mbox)
                    Case GlobalDefinition.eCheckGAC.AssemblyLoaded
                        AddInfo(My.Resources.Basic_GAC_load & " : " & Path.GetFileNameWithoutExtension(shortName), mbox)
                        loadedList.Add(shortName)
                    Case GlobalDefinition.eCheckGAC.LoadFailed
                        AddInfo(My.Resources.Basic_GAC_Error_During_Load & " : " & shortName, mbox)
                End Select
            End If
        Next

        AssemblyCopyToLocalDir()

        listPath = GetZenneliaServicePath()
        listPath = Path.Combine(listPath, "gacListe.txt")
        listWriter = New StreamWriter(listPath)
        For Each myFile In loadedList
            listWriter.WriteLine(myFile)
        Next
        listWriter.Close()
    End Sub

    ''' <summary>
    ''' Reads AssemblyToRegistry.txt in the service path, one file name per line, and registers the
    ''' first match found under a subfolder of the program path, or of the program root when that
    ''' subfolder is missing.
    ''' </summary>
    Sub AssemblyRegASM(ByVal messagebox As ListBox)
        If System.IO.File.Exists(GetRegAsmUtility()) = False Then
            AddInfo(My.Resources.Basic_ASM_Utility_Not_Found, messagebox)
            Exit Sub
        End If

        Dim foundFiles() As String
        Dim assemblyName As String
        Dim searchPath As String
        Dim assemblyList() As String
        Dim listFile As String = GetZenneliaServicePath()
        listFile = Path.Combine(listFile, "AssemblyToRegistry.txt")
        If System.IO.File.Exists(listFile) = False Then Exit Sub

        assemblyList = System.IO.File.ReadAllLines(listFile)
        searchPath = Path.Combine(GlobalDefinition.m_PathProgram, "Zennelia.Net")
        If System.IO.Directory.Exists(searchPath) = False Then
            searchPath = Path.Combine(GlobalDefinition.m_PathProgramRoot, "Zennelia.Net")
        End If

        Dim myText As String
        Dim regStatus As GlobalDefinition.eCheckRegAsm
        For Each assemblyName In assemblyList
            ' Each line is used as a search pattern, so wildcards match several files but only
            ' foundFiles(0) is registered; if neither folder exists, GetFiles throws and the
            ' exception leaves this method.
            foundFiles = System.IO.Directory.GetFiles(searchPath, assemblyName, SearchOption.AllDirectories)
            If foundFiles.Length = 0 Then
                myText = "%s not found"
                AddInfo(myText.Replace("%s", assemblyName), messagebox)
            Else
                Select Case Assembly_AddToRegistry(foundFiles(0), True, True)
                    Case GlobalDefinition.eCheckRegAsm.AssemblyLoadedToReg
                        AddInfo(My.Resources.Basic_ASM_Register & " : " & Path.GetFileNameWithoutExtension(assemblyName), messagebox)
                    Case GlobalDefinition.eCheckRegAsm.LoadFailed
                        ' A failed registration is retried once after 500 ms, and only the second
                        ' failure is reported.
                        System.Threading.Thread.Sleep(500)
                        regStatus = Assembly_AddToRegistry(foundFiles(0), True, True)
                        If regStatus = GlobalDefinition.eCheckRegAsm.LoadFailed Then
                            AddInfo(My.Resources.Basic_ASM_Error & " : " & assemblyName, messagebox)
                        End If
                    Case GlobalDefinition.eCheckRegAsm.UtilityNotFound
                        AddInfo(My.Resources.Basic_ASM_Utility_Not_Found, messagebox)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unless m_statusLoad is set, overwrites FLDB900.DLL in the program path with the Firebird
    ''' variant and sets the database status and start program; a failed copy leaves both globals
    ''' unchanged and reports the message.
    ''' </summary>
    Private Sub SetProjectDLL_Firebird()
        If GlobalDefinition.m_statusLoad = True Then Exit Sub

        Dim sourceFile As String = Addpath(GlobalDefinition.m_PathProgram, "FLDB9X.DLL")
        Dim targetFile As String = Addpath(GlobalDefinition.m_PathProgram, "FLDB900.DLL")
        Try
            System.IO.File.Copy(sourceFile, targetFile, True)
            GlobalDefinition.m_dbStatus = mC_dbfirebird
            GlobalDefinition.m_programStart = "fcc.exe"
        Catch ex As Exception
            AddInfo(ex.Message, messageBox)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as SetProjectDLL_Firebird, using FLDB900.900 as the source and setting the
    ''' standard status.
    ''' </summary>
    Private Sub SetProjectDLL_Classic()
        If GlobalDefinition.m_statusLoad = True Then Exit Sub

        Dim sourceFile As String = Addpath(GlobalDefinition.m_PathProgram, "FLDB900.900")
        Dim targetFile As String = Addpath(GlobalDefinition.m_PathProgram, "FLDB900.DLL")
        Try
            System.IO.File.Copy(sourceFile, targetFile, True)
            GlobalDefinition.m_dbStatus = mC_dbStandard
            GlobalDefinition.m_programStart = "flexplorer.exe"
        Catch ex As Exception
            AddInfo(ex.Message, messageBox)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern again, using FLDB901.DLL as the source and setting the manager status.
    ''' </summary>
    Private Sub SetProjectDLL_Manager()
        If GlobalDefinition.m_statusLoad = True Then Exit Sub

        Dim sourceFile As String = Addpath(GlobalDefinition.m_PathProgram, "FLDB901.DLL")
        Dim targetFile As String = Addpath(GlobalDefinition.m_PathProgram, "FLDB900.DLL")
        Try
            System.IO.File.Copy(sourceFile, targetFile, True)
            GlobalDefinition.m_dbStatus = mC_dbManager
            GlobalDefinition.m_programStart = "alvano.exe"
        Catch ex As Exception
            AddInfo(ex.Message, messageBox)
        End Try
    End Sub

    Private Function InstallDefaultDataBase() As Boolean
        Dim dataBaseFile As String = GetFBDataBaseDefaultFile()
        ' The target folder is created first so the copy below cannot fail on a missing directory;
        ' CreateDirectory does nothing if it already exists.
        System.IO.Directory.CreateDirectory(Path.GetDirectoryName(dataBaseFile))

        Dim sourceFile As String
        Dim result As Boolean
        Dim dbFileInfo As FileInfo

        If System.IO.File.Exists(dataBaseFile) = True Then
            dbFileInfo = New FileInfo(dataBaseFile)
            ' An existing database is kept only if its creation date is after the cutoff. An older
            ' or missing file is replaced by ZenneliaDB.FFD.
            If dbFileInfo.CreationTime.Date > New DateTime(2008, 7, 7) Then
                AddInfo(My.Resources.dbCheck_Database_Exists, messageBox)
                Return True
            End If
        End If

        sourceFile = Path.Combine(GetZenneliaServicePath(), "ZenneliaDB.FFD")
        Try
            ' The overwrite flag lets an older existing database be replaced; True or False
            ' reports only whether this copy succeeded.
            System.IO.File.Copy(sourceFile, dataBaseFile, True)
            AddInfo(My.Resources.dbCheck_Database_Default_Copy, messageBox)
            result = True
        Catch ex As Exception
            AddInfo(My.Resources.dbCheck_Database_Default_Copy_Failed, messageBox)
            result = False
        End Try
        Return result
    End Function
End Module
