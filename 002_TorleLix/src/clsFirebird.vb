' Wraps a Firebird server installation folder and runs its command-line tools (instsvc, instreg,
' gstat, gsec) as child processes. Through them it queries, installs, starts, stops and removes
' the service, and checks or creates a database user. It also reads or writes the FRILODATABASE
' entry in aliases.conf. The constructor fixes the root and bin paths and the list of files
' CheckFiles expects, and each tool wrapper returns early when the bin path was never set.
' Messages go to the optional ListBox passed in, and ErrorCount accumulates problems found along
' the way.
Imports System.IO

Friend Class clsFirebird

    Private _firebirdPath As String
    Private _firebirdBinPath As String

    Private _utilityInstall As String = "instsvc.exe"
    Private _utilityRegistry As String = "instreg.exe"
    Private _utilitySecurity As String = "gsec.exe"
    Private _utilityStatus As String = "gstat.exe"
    Private _utilityBackup As String = "gbak.exe"

    ''' <summary>
    ''' Administrator name that adminConnect puts on the command line of every gsec run.
    ''' </summary>
    Private _adminUser As String = "sysdba"
    Private _adminPassword As String = "<ADMIN_PASSWORD>"

    ''' <summary>
    ''' Kept in lowercase because CheckZenneliaUser searches lowercased gsec output for it; the add
    ''' command also uses this lowercase form.
    ''' </summary>
    Private _zenneliaUser As String = mC_FB_ZenneliaUser.ToLower
    Private _zenneliaPW As String = "<DB_USER_PASSWORD>"

    Private _securityDB As String = "security2.fdb"
    Private _aliasesFile As String = "aliases.conf"
    Private _firebirdConfigFile As String = "firebird.conf"

    Private _ServerExe As String = "fbserver.exe"
    Private _GuardExe As String = "fbguard.exe"

    Private _MessageInfo As String = ""
    Private _MessageBox As ListBox

    ''' <summary>
    ''' Filled once in the constructor with three files in the root folder and nine in bin; setting
    ''' firebirdPath later does not rebuild it.
    ''' </summary>
    Private _filesRequired As New List(Of String)
    ''' <summary>
    ''' Raised by the constructor when the install folder is missing and by ServerRunning for each
    ''' stopped line; callers can reset it through ErrorCount.
    ''' </summary>
    Private _errorCount As Integer
    Private _zenneliaServer As Integer

    ''' <summary>
    ''' Result of ServerRunning: notinstalled also covers a missing bin path or tool output naming
    ''' neither state, and unknown means instsvc was not found.
    ''' </summary>
    Enum EnumServerStatus
        notinstalled = 0
        Running = 1
        Stopped = 2
        unknown = 3
    End Enum

    ''' <summary>
    ''' Result of CheckZenneliaUser; unknown means no bin path or no gsec tool, and added is only
    ''' reported after a successful re-listing.
    ''' </summary>
    Enum EnumUserStatus
        none = 0
        exist = 1
        added = 2
        unknown = 3
    End Enum

    Sub New(ByVal fbInstallPath As String, ByVal mbox As ListBox)
        _MessageBox = mbox
        _errorCount = 0
        ' Without an install path the running server's folder is taken.
        If fbInstallPath Is Nothing Then fbInstallPath = GetFBRunningPath()
        ' When no path is found, _firebirdBinPath stays Nothing, so each tool method returns its
        ' early failure value instead of running anything.
        If fbInstallPath Is Nothing Then
            MsgBox("Kann Firebird-Objekt nicht erstellen - keinen aktiven Server gefunden.")
            _firebirdPath = Nothing
            Exit Sub
        End If

        ' A missing folder counts as one error and also leaves the bin path unset; no message is
        ' shown for it.
        If Directory.Exists(fbInstallPath) = False Then
            _errorCount += 1
            Exit Sub
        End If
        ' Assigning through the property also derives _firebirdBinPath as root\bin, which the bin
        ' entries below depend on, so this must come first.
        Me.firebirdPath = fbInstallPath

        _filesRequired.Add(IO.Path.Combine(_firebirdPath, _securityDB))
        _filesRequired.Add(IO.Path.Combine(_firebirdPath, _firebirdConfigFile))
        _filesRequired.Add(IO.Path.Combine(_firebirdPath, _aliasesFile))

        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, _utilityStatus))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, _utilityInstall))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, _utilityRegistry))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, _utilitySecurity))

        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, _ServerExe))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, _GuardExe))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, "icuin30.dll"))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, "icuuc30.dll"))
        _filesRequired.Add(IO.Path.Combine(_firebirdBinPath, "icudt30.dll"))

    End Sub

#Region "properties"

    Public Property ErrorCount() As Integer
        Get
            Return _errorCount
        End Get
        Set(value As Integer)
            _errorCount = value
        End Set
    End Property

    Public Property firebirdPath() As String
        Get
            Return _firebirdPath
        End Get
        Set(ByVal value As String)
            _firebirdPath = value
            ' All tool paths are built from this derived folder, so the root has to be set through
            ' this property rather than the field.
            _firebirdBinPath = IO.Path.Combine(_firebirdPath, "bin")
        End Set
    End Property
    Public Property utilityInstall() As String
        Get
            Return _utilityInstall
        End Get
        Set(ByVal value As String)
            _utilityInstall = value
        End Set
    End Property
    Public Property utilityRegistry() As String
        Get
            Return _utilityRegistry
        End Get
        Set(ByVal value As String)
            _utilityRegistry = value
        End Set
    End Property
    Public Property utilityInfo() As String
        Get
            Return _utilityStatus
        End Get
        Set(ByVal value As String)
            _utilityStatus = value
        End Set
    End Property
    Public Property ZenneliaServer() As Integer
        Get
            Return _zenneliaServer
        End Get
        Set(ByVal value As Integer)
            _zenneliaServer = value
        End Set
    End Property
#End Region

    Public Function CheckFirebirdTools() As Boolean
        If _firebirdBinPath Is Nothing Then Return False
        Return CheckFirebirdTools_Intern(_firebirdBinPath)
    End Function
    Private Function CheckFirebirdTools_Intern(ByVal firebirdBinPath As String) As Boolean
        Dim newFile As String
        Dim sourcePath As String

        ' The installed server's folder is the copy source; since VB treats Nothing and an empty
        ' string as equal here, either one ends the check with False.
        sourcePath = GetInstallationFirebirdPath()
        If sourcePath = Nothing Then Return False

        sourcePath = IO.Path.Combine(sourcePath, "bin")
        ' Paths are compared as exact strings, and if the target bin already is the installation's
        ' bin there is nothing to copy; otherwise only gsec is copied when missing, a copy failure
        ' is logged, and the result reflects whether the file exists afterwards.
        If sourcePath = firebirdBinPath Then Return True

        newFile = IO.Path.Combine(firebirdBinPath, _utilitySecurity)
        If Not File.Exists(newFile) Then
            Dim sourceFile As String = IO.Path.Combine(sourcePath, _utilitySecurity)
            Try
                File.Copy(sourceFile, newFile)
            Catch ex As Exception
                LocalMessage(ex.Message)
            End Try
        End If
        Return File.Exists(newFile)

    End Function


    Public Function ServerInfo() As Integer
        Dim installProcess As New Process
        Dim result As Integer

        If _firebirdBinPath Is Nothing Then Return -1
        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = IO.Path.Combine(_firebirdBinPath, _utilityInstall)
        If File.Exists(installProcess.StartInfo.FileName) Then
            ' Ist die Firebird-Konfiguration installiert?
            installProcess.StartInfo.Arguments = "q"

            installProcess.Start()
            ' Waits up to five seconds; the exit code of instsvc q is returned unchanged, while -1
            ' stands for a missing bin path or tool.
            installProcess.WaitForExit(5000)

            ShowProcessMessage(installProcess, _MessageBox)

            result = installProcess.ExitCode()
            installProcess.Close()
            installProcess.Dispose()

            Return result
        Else
            Return -1
        End If
    End Function
    Public Function ServerRunning() As EnumServerStatus
        Dim installProcess As New Process
        Dim result As EnumServerStatus
        Dim resultServer As String
        Dim lbinfo As ListBox

        If _firebirdBinPath Is Nothing Then Return EnumServerStatus.notinstalled
        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = IO.Path.Combine(_firebirdBinPath, _utilityInstall)

        If File.Exists(installProcess.StartInfo.FileName) Then
            ' Ist die Firebird-Konfiguration installiert?
            installProcess.StartInfo.Arguments = "q"

            installProcess.Start()
            installProcess.WaitForExit(5000)

            ' The output goes into a private ListBox instead of the shared message list, so it can
            ' be scanned line by line without being shown.
            lbinfo = New ListBox
            ShowProcessMessage(installProcess, lbinfo)
            installProcess.Close()
            installProcess.Dispose()

            ' Starts as notinstalled, and each line containing ': running' or ': stopped' after
            ' its first character overwrites it, so the last such line decides; each stopped line
            ' also adds an error, e.g. a running line followed by a stopped line gives Stopped and
            ' one more error.
            result = EnumServerStatus.notinstalled
            For Each resultServer In lbinfo.Items()
                If resultServer.IndexOf(": running") > 0 Then result = EnumServerStatus.Running
                If resultServer.IndexOf(": stopped") > 0 Then
                    result = EnumServerStatus.Stopped
                    _errorCount += 1
                End If
            Next
            Return result
        Else
            Return EnumServerStatus.unknown
        End If
    End Function
    Public Function ServerStatus(ByVal dbname As String) As Integer
        Dim installProcess As New Process
        Dim result As Integer

        If _firebirdBinPath Is Nothing Then Return -1
        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = IO.Path.Combine(_firebirdBinPath, _utilityStatus)

        If File.Exists(installProcess.StartInfo.FileName) Then
            ' The database name is gstat's only argument; the exit code is returned, with -1
            ' meaning no bin path or a missing gstat.
            installProcess.StartInfo.Arguments = dbname

            installProcess.Start()
            ' Unlike the other wrappers, gstat is killed after five seconds and then awaited, so
            ' ExitCode can be read even when the tool hangs.
            If Not installProcess.WaitForExit(5000) Then
                installProcess.Kill()
                installProcess.WaitForExit()
            End If

            ShowProcessMessage(installProcess, _MessageBox)

            result = installProcess.ExitCode()
            installProcess.Close()
            installProcess.Dispose()

            Return result
        Else
            Return -1
        End If

    End Function
    ''' <summary>
    ''' Every path is checked without stopping at the first miss, so all missing files are logged
    ''' before False is returned.
    ''' </summary>
    Public Function CheckFiles() As Boolean
        Dim d As String
        Dim result As Boolean

        result = True
        For Each d In _filesRequired
            If IO.File.Exists(d) = False Then
                LocalMessage("Die Datei <" & IO.Path.GetFileName(d) & "> ist nicht vorhanden")
                result = False
            End If
        Next
        Return result
    End Function
    Public Function CheckZenneliaUser(ByVal create As Boolean) As EnumUserStatus
        Dim result As EnumUserStatus

        Dim userExist As Boolean = False
        Dim resultCount As Integer = 0
        Dim resultInfo As String = ""
        Dim installProcess As New Process
        Dim executeCmd As String
        Dim swStandardInput As StreamWriter

        If _firebirdBinPath Is Nothing Then Return EnumUserStatus.unknown
        executeCmd = IO.Path.Combine(_firebirdBinPath, _utilitySecurity)
        If File.Exists(executeCmd) = False Then Return EnumUserStatus.unknown
        result = EnumUserStatus.none

        ' Standard input is redirected so gsec's interactive commands can be written to it, while
        ' the admin credentials go on the command line.
        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = executeCmd
        installProcess.StartInfo.RedirectStandardInput = True
        installProcess.StartInfo.Arguments = adminConnect()


        installProcess.Start()

        swStandardInput = installProcess.StandardInput()

        executeCmd = "di"
        ' The listing command is followed by quit so gsec ends and ReadToEnd can return.
        swStandardInput.WriteLine(executeCmd)
        executeCmd = "quit"
        swStandardInput.WriteLine(executeCmd)
        resultInfo = installProcess.StandardOutput.ReadToEnd()
        installProcess.Close()

        ' Gibt es den Zennelia-Datenbankbenutzer?
        If resultInfo.ToLower.IndexOf(_zenneliaUser) >= 0 Then
            ' Matching is a case-insensitive substring test over the whole output, so any text
            ' containing the user name counts, e.g. a listed name 'abcx' would match a user 'abc'.
            userExist = True
            result = EnumUserStatus.exist
        Else
            userExist = False
            result = EnumUserStatus.none
        End If

        ' Soll der Zennelia-Datenbankbenutzer erzeugt werden, falls er nicht besteht?
        If create = False Then Return result

        If userExist = False Then
            ' The same StartInfo is reused, so the second gsec run again gets the admin
            ' credentials and redirected input; it adds the user with its password, lists users
            ' and quits.
            installProcess.Start()
            swStandardInput = installProcess.StandardInput()

            executeCmd = "add " & _zenneliaUser & " -pw " & _zenneliaPW
            swStandardInput.WriteLine(executeCmd)
            executeCmd = "di"
            swStandardInput.WriteLine(executeCmd)
            executeCmd = "quit"
            swStandardInput.WriteLine(executeCmd)
            resultInfo = installProcess.StandardOutput.ReadToEnd()
            installProcess.Close()

            ' The user only counts as added when the new listing contains the name; otherwise the
            ' status stays none.
            If resultInfo.ToLower.IndexOf(_zenneliaUser) >= 0 Then result = EnumUserStatus.added
        End If

        installProcess.Close()
        swStandardInput.Close()
        Return result
    End Function

    Public Function InstallRegistry() As Integer
        ' Returns -1 without a bin path, 1 when instreg is missing, and otherwise the tool's exit
        ' code; UnInstallRegistry uses the same codes.
        Return InstallRegistry_Intern(True)
    End Function
    Public Function UnInstallRegistry() As Integer
        Return InstallRegistry_Intern(False)
    End Function

    Public Function AliasInfoFromFile() As String
        Dim fbalias As String
        Dim result As String

        ' A server folder is required; without one the user is told by a message box and Nothing
        ' is returned.
        fbalias = Me.firebirdPath
        If fbalias Is Nothing Then
            MsgBox("Es ist noch kein Server installiert.")
            Return Nothing
        End If
        fbalias = Path.Combine(fbalias, _aliasesFile)

        result = AliasGetContent(fbalias)
        Return result

    End Function
    Private Function AliasGetContent(ByVal aliasFileName As String) As String
        Dim result As String = ""
        Dim content As String()
        Dim oneline As String
        ' A read failure is shown in a message box and yields an empty string, the same result as
        ' a missing entry.
        Try
            content = File.ReadAllLines(aliasFileName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return result
        End Try
        ' Any line containing '#' is skipped, not only lines starting with it; the first line
        ' containing FRILODATABASE (case-sensitive) yields the trimmed text after its first '=',
        ' e.g. 'FRILODATABASE = d:\data\a.fdb' gives 'd:\data\a.fdb', and without '=' IndexOf
        ' gives -1, so the whole trimmed line is returned.
        For Each oneline In content
            If oneline.IndexOf("#") >= 0 Then Continue For
            If oneline.IndexOf("FRILODATABASE") >= 0 Then
                result = oneline.Substring((oneline.IndexOf("=") + 1)).Trim
                Exit For
            End If
        Next
        Return result
    End Function
    Public Function AliasInfoToFile(ByVal dbPath As String) As Boolean
        Dim fbalias As String
        Dim content() As String
        Dim found As Boolean
        Dim i As Integer

        fbalias = Me.firebirdPath
        If fbalias Is Nothing Then
            MsgBox("Es ist noch kein Server installiert.")
            Return False
        End If
        fbalias = Path.Combine(fbalias, _aliasesFile)

        Try
            content = File.ReadAllLines(fbalias)
        Catch ex As Exception
            LocalMessage(ex.Message)
            Return False
        End Try

        found = False
        ' Unlike AliasGetContent, this search ignores case and does not skip lines with '#', so
        ' the first line naming the alias in any case is replaced whole by the new entry.
        For i = 0 To (content.Length - 1)
            If content(i).ToUpper.IndexOf("FRILODATABASE") >= 0 Then
                content(i) = "FRILODATABASE=" & dbPath
                found = True
                Exit For
            End If
        Next i

        Try
            ' Without an existing entry, a commented block holding the entry is appended and the
            ' rest of the file stays untouched; with one, the whole edited line array is written
            ' back.
            If found = False Then
                Dim aliasFs As System.IO.FileStream = System.IO.File.Open(fbalias, IO.FileMode.Append, IO.FileAccess.Write)
                Dim aliasSr As IO.StreamWriter = New System.IO.StreamWriter(aliasFs)
                aliasSr.WriteLine("#")
                aliasSr.WriteLine("# -----------------------------------------------------------------------------")
                aliasSr.WriteLine("#             ZENNELIA Alias Einstellung für den Datenbankzugriff")
                aliasSr.WriteLine("#   Diese Einstellung kann nur geändert werden, wenn der Server angehalten ist.")
                aliasSr.WriteLine("#")
                aliasSr.WriteLine("FRILODATABASE=" & dbPath)
                aliasSr.WriteLine("# -----------------------------------------------------------------------------")
                aliasSr.WriteLine("#")
                aliasSr.Close()
            Else
                File.WriteAllLines(fbalias, content)
            End If
        Catch ex As Exception
            LocalMessage(ex.Message)
            Return False
        End Try

        Return True

    End Function

    Public Function RemoveFiles() As Boolean
        Dim messageCount As Integer
        Dim messageText As String
        messageText = firebirdPath
        messageCount = 0


        ' Directory.Exists returns False for Nothing, so without a path nothing is deleted and the
        ' final check returns True.
        If Directory.Exists(firebirdPath) Then

            ' Recursive deletion is retried every 500 ms; the 11th failure (messageCount above 10)
            ' ends the loop after about 5.5 seconds of waiting.
            Do While 1 = 1
                Try
                    Directory.Delete(firebirdPath, True)
                    LocalMessage("Die Firebird-Dateien wurden entfernt.")
                    Exit Do
                Catch ex As Exception
                    Threading.Thread.Sleep(500)
                    messageCount += 1
                    If messageCount > 10 Then
                        LocalMessage("Die Firebird-Dateien konnten nicht vollständig entfernt werden.")
                        Exit Do

                    End If

                End Try
            Loop
        End If
        ' The result is checked on disk again, so a partly deleted folder returns False.
        Return Not Directory.Exists(firebirdPath)

    End Function
    ''' <summary>
    ''' Returns -1 without a bin path, 1 when instsvc is missing, and otherwise the tool's exit
    ''' code.
    ''' </summary>
    Public Function InstallService() As Integer
        If _firebirdBinPath Is Nothing Then Return -1
        Return InstallService_Intern(True)
    End Function
    Public Function UnInstallService() As Integer
        If _firebirdBinPath Is Nothing Then Return -1
        Return InstallService_Intern(False)
    End Function
    ''' <summary>
    ''' Start and stop return -1 both without a bin path and when instsvc is missing, unlike the
    ''' install and registry wrappers, which return 1 for a missing tool.
    ''' </summary>
    Public Function StartService() As Integer
        If _firebirdBinPath Is Nothing Then Return -1
        Return StartServiceIntern(True)
    End Function
    Public Function StopService() As Integer
        If _firebirdBinPath Is Nothing Then Return -1
        Return StartServiceIntern(False)
    End Function

    Private Function InstallRegistry_intern(ByVal action As Boolean) As Integer
        Dim installProcess As New Process
        Dim result As Integer

        If _firebirdBinPath Is Nothing Then Return -1

        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = IO.Path.Combine(_firebirdBinPath, _utilityRegistry)

        If File.Exists(installProcess.StartInfo.FileName) = False Then
            Return 1
        End If

        If action = True Then
            installProcess.StartInfo.Arguments = "install -z"
        Else
            installProcess.StartInfo.Arguments = "remove -z"
        End If

        installProcess.Start()
        installProcess.WaitForExit(5000)

        ShowProcessMessage(installProcess, _MessageBox)

        result = installProcess.ExitCode()
        installProcess.Close()
        installProcess.Dispose()

        Return result
    End Function
    ''' <summary>
    ''' Installs the service with automatic start, SuperServer and the guardian, or removes it.
    ''' ZenneliaServer is updated before the tool runs, whatever its exit code.
    ''' </summary>
    Private Function InstallService_Intern(ByVal action As Boolean) As Integer
        Dim installProcess As New Process
        Dim result As Integer

        If _firebirdBinPath Is Nothing Then Return -1
        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = IO.Path.Combine(_firebirdBinPath, _utilityInstall)
        ' The missing-tool check comes before _zenneliaServer is touched, so in that case the flag
        ' keeps its old value.
        If File.Exists(installProcess.StartInfo.FileName) = False Then Return 1

        If action = True Then
            installProcess.StartInfo.Arguments = "install -auto -super -guardian -z"
            _zenneliaServer = 1
        Else
            installProcess.StartInfo.Arguments = "remove -z"
            _zenneliaServer = 0
        End If


        installProcess.Start()
        installProcess.WaitForExit(5000)

        ShowProcessMessage(installProcess, _MessageBox)

        result = installProcess.ExitCode()
        installProcess.Close()
        installProcess.Dispose()

        Return result
    End Function

    Private Function StartServiceIntern(ByVal action As Boolean) As Integer
        Dim installProcess As New Process
        Dim result As Integer

        If _firebirdBinPath Is Nothing Then Return -1
        installProcess = ProcessSetDefaultRedirect(installProcess)
        installProcess.StartInfo.FileName = IO.Path.Combine(_firebirdBinPath, _utilityInstall)
        If File.Exists(installProcess.StartInfo.FileName) = False Then Return -1

        If action = True Then
            installProcess.StartInfo.Arguments = "start"
        Else
            installProcess.StartInfo.Arguments = "stop"
        End If


        installProcess.Start()
        installProcess.WaitForExit(5000)

        ShowProcessMessage(installProcess, _MessageBox)

        result = installProcess.ExitCode()
        installProcess.Close()
        installProcess.Dispose()

        ' Only a start request adds a one-second pause before returning; stop returns as soon as
        ' the tool exits or the five-second wait ends.
        If action = True Then Threading.Thread.Sleep(1000)

        Return result
    End Function
    Private Function adminConnect() As String
        Dim info As String
        ' Builds the gsec arguments '-user name -pa password' from the admin fields;
        ' CheckZenneliaUser passes them to both of its gsec runs.
        info = "-user " & _adminUser & " -pa " & _adminPassword
        Return info
    End Function

    ''' <summary>
    ''' Messages are dropped when no ListBox was supplied; Refresh repaints the list at once, so
    ''' messages appear during blocking tool calls.
    ''' </summary>
    Private Sub LocalMessage(ByVal text As String)
        If _MessageBox IsNot Nothing Then
            _MessageBox.Items.Add(text)
            _MessageBox.Refresh()
        End If

    End Sub
End Class
