' Collects shared helpers for an installation and diagnostic program: starting external programs
' and reading their output, sizing FlexGrid columns, finding assemblies in the GAC, listing the
' operating system, installed products and framework versions, importing demo projects with an
' external tool, checking a Firebird server, and handling licence and encrypted configuration
' files. Most results reach the user as text lines in a ListBox or a message box, not as
' exceptions. PingAction2 drives the Firebird checks and stores what it finds in
' GlobalDefinition.m_Firebird_Status and m_FirebirdZenneliaUser. The later create and open checks
' read those fields, so they depend on running after it. Every demo import passes through
' CheckFCC, GetProjectImportTool and StartProcessNoWindow, and the tool's exit code decides
' whether it succeeded.
#Region "Imports"
Imports System.Security.Principal
Imports System.ServiceProcess
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.Win32
Imports Zennelia.Common
Imports Zennelia.API
Imports FL.Uebert
Imports TorleLix.ServerSettings
Imports C1.Win.C1FlexGrid
Imports FirebirdSql.Data.FirebirdClient
#End Region

Module ServiceFunctions

#Region "Administration prüfen"

    ''' <summary>
    ''' True only when the current Windows identity is in the built-in Administrators role. Under
    ''' UAC a non-elevated token is filtered, so this stays False until the process runs elevated.
    ''' Any failure is shown in a message box and counts as False.
    ''' </summary>
    Public Function IsUserAdmin() As Boolean
        Try
            Dim user As WindowsIdentity = WindowsIdentity.GetCurrent()
            Dim principal As New WindowsPrincipal(user)
            Return principal.IsInRole(WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

#End Region

    Dim _productList As New List(Of String)

#Region "Prozess-Aktion - Meldungen behandeln"

    ''' <summary>
    ''' Lists the error output first, then the standard output, dropping lines of two characters or
    ''' fewer. p must have been started with both streams redirected. The standard output is read
    ''' alongside the error stream, so a child that fills either pipe does not block; both are read
    ''' even when ml is Nothing.
    ''' </summary>
    Public Sub ShowProcessMessage(ByVal p As Process, ByVal ml As ListBox)

        Dim xx() As String
        Dim txMessage As String
        Dim x As Integer

        Dim outputReading As Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
        txMessage = p.StandardError.ReadToEnd()
        If ml Is Nothing Then Exit Sub

        xx = SplitProcessMessage(txMessage)

        ' Removing CR first lets CRLF line ends split cleanly on LF. A final line end leaves an
        ' empty last element, which the length filter below drops.
        txMessage = txMessage.Replace(Chr(13), "")
        xx = txMessage.Split(Chr(10))

        For x = 0 To xx.Length - 1
            If xx(x).Length > 2 Then
                ml.Items.Add(xx(x))
            End If
        Next

        ' Result blocks until the child closes its standard output, so both streams are complete
        ' before the output lines are added.
        txMessage = outputReading.Result
        xx = SplitProcessMessage(txMessage)
        For x = 0 To xx.Length - 1
            If xx(x).Length > 2 Then
                ml.Items.Add(xx(x))
            End If
        Next
        ' Refresh repaints the list at once instead of waiting for the message loop.
        ml.Refresh()
    End Sub

    ''' <summary>
    ''' Drops every CR and splits on LF, so Windows and Unix line ends give the same pieces. For
    ''' example, "ok\r\nerr\r\n" gives {"ok", "err", ""}, and an empty text gives one empty element.
    ''' </summary>
    Public Function SplitProcessMessage(ByVal message As String) As String()
        Dim content As String
        content = message
        content = content.Replace(Chr(13), "")
        Return content.Split(Chr(10))
    End Function

#End Region


#Region "Max - Min"
    ''' <summary>
    ''' The seed is Integer.MinValue, so any value replaces it. MyMax(3, -1, 7) is 7, and a call
    ''' with no arguments returns the seed, Integer.MinValue.
    ''' </summary>
    Public Function MyMax(ByVal ParamArray values() As Integer) As Integer
        Dim max As Integer = Integer.MinValue
        For Each value As Integer In values
            max = Math.Max(max, value)
        Next
        Return max
    End Function

    ''' <summary>
    ''' Mirrors MyMax with Integer.MaxValue as the seed. MyMin(3, -1, 7) is -1, and an empty call
    ''' returns Integer.MaxValue.
    ''' </summary>
    Public Function MyMin(ByVal ParamArray values() As Integer) As Integer
        Dim min As Integer = Integer.MaxValue
        For Each value As Integer In values
            min = Math.Min(min, value)
        Next
        Return min
    End Function
#End Region


#Region "FlexGrid Routinen"

    ''' <summary>
    ''' align is cast straight to TextAlignEnum, so the caller must pass a value of that enum. The
    ''' same alignment goes to the scrolling cells and the fixed header cells of column colNumber.
    ''' </summary>
    Public Sub fxSetColAlign(ByVal fx As C1FlexGrid, ByVal colNumber As Integer, ByVal align As Integer)
        fx.Cols(colNumber).TextAlign = CType(align, C1.Win.C1FlexGrid.TextAlignEnum)
        fx.Cols(colNumber).TextAlignFixed = CType(align, C1.Win.C1FlexGrid.TextAlignEnum)
    End Sub

    ''' <summary>
    ''' Sizes the columns to their content from the first visible column on and lets the last column
    ''' fill the remaining width. It needs at least two columns from the first visible one on.
    ''' </summary>
    Public Sub GridAdaptation(ByVal fx As C1FlexGrid, ByVal sort As Boolean)
        Dim col As C1.Win.C1FlexGrid.Column
        Dim lastCol As Integer
        Dim firstCol As Integer

        With fx
            ' Counts the hidden leading columns. With columns 0 and 1 hidden and column 2 visible,
            ' firstCol ends as 2.
            firstCol = 0
            For Each col In .Cols
                If col.Visible Then Exit For
                firstCol = firstCol + 1
            Next

            .ExtendLastCol = True
            ' Autosizes every row and every column from firstCol on, with no extra padding and
            ' default flags.
            .AutoSizeCols(0, firstCol, .Rows.Count - 1, .Cols.Count - 1, 0, AutoSizeFlags.None)

            lastCol = .Cols.Count - 1
            ' When the first two visible columns together are wider than the grid, the second is
            ' set to 130 and the first gets the rest. Example: in a 500-pixel grid with autosized
            ' widths 400 and 200, the second becomes 130 and the first 370.
            If .Cols(firstCol).Width + .Cols(firstCol + 1).Width > .Width Then
                .Cols(firstCol + 1).Width = 130
                .Cols(firstCol).Width = .Width - 130
            End If

            If sort Then
                ' The sort always uses column 1 in ascending order, whatever firstCol is.
                .Sort(SortFlags.Ascending, 1)
            End If
        End With
    End Sub

#End Region

#Region "Verschiedene Systemfunktionen"
    ''' <summary>
    ''' Starts explorer.exe with /e, which opens the folder tree view. With rootOnly, /root makes
    ''' path the top of the tree, so the view does not go above it. Start errors appear in a message
    ''' box.
    ''' </summary>
    Public Sub ShowWindowsExplorer(ByVal path As String, ByVal rootOnly As Boolean)
        Dim myProcess As System.Diagnostics.Process = New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "explorer.exe"
            If rootOnly Then
                myProcess.StartInfo.Arguments = "/e,/root," & path
            Else
                myProcess.StartInfo.Arguments = "/e," & path
            End If
            myProcess.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With a document as FileName, the shell starts the program registered for that file type,
    ''' since UseShellExecute defaults to on in the .NET Framework. If xdg-open also fails, the
    ''' message shows the first error together with the path.
    ''' </summary>
    Public Sub ShowWindowsDataWithApplication(ByVal path As String)
        Dim myProcess As System.Diagnostics.Process = New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = path
            myProcess.Start()
        Catch ex As Exception
            ' Mono cannot open a document by itself; xdg-open hands it to its program there.
            Try
                Process.Start("xdg-open", ControlChars.Quote & path & ControlChars.Quote)
            Catch
                MsgBox(ex.Message & vbCrLf & " <" & path & ">")
            End Try
        End Try
    End Sub


    ''' <summary>
    ''' Starts Notepad with path as its only argument and reports start errors with the path in
    ''' angle brackets.
    ''' </summary>
    Public Function ShowDataWithNotepad(ByVal path As String) As IntPtr
        Dim myProcess As System.Diagnostics.Process = New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "notepad.exe"
            myProcess.StartInfo.Arguments = path
            myProcess.Start()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & " <" & path & ">")
        End Try
    End Function


#End Region


#Region "GAC Search"
    'Returns a .DLL path
    Public Function GACSearch(ByVal assName As String, ByVal assVersion As String, ByVal assKey As String) As String()
        ' Two modes, chosen only by whether assKey is Nothing. Without a key, every file named
        ' assName.dll anywhere below the GAC folder is returned. With a key, SearchDirForDir
        ' searches each top-level GAC folder for a folder named assName that holds a version
        ' folder containing assVersion, and the first hit becomes a one-element array. Nothing
        ' means no match or an unreadable GAC.
        Dim gacDir As String
        Dim gacSubDirs As String()
        Dim option1 As String
        Dim option2 As String
        Dim sysD As String = System.Environment.SystemDirectory
        Dim subDirs As String()

        ' Without a system directory (Mono) there is no Windows GAC folder to search.
        If sysD.Length = 0 Then Return Nothing
        ' The GAC folder comes from the first two parts of the system directory.
        ' C:\Windows\System32 splits into C: and Windows, giving C:\Windows\Assembly.
        subDirs = sysD.Split("\")
        gacDir = subDirs(0) & "\" & subDirs(1) & "\Assembly"

        'Check, ob of the gac Folder exists
        Try
            If Not Directory.Exists(gacDir) Then Return Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

        'Search for the .dll file in the global assembly chache
        If assKey Is Nothing Then
            Try
                ' Every match in every GAC subfolder is returned, so several versions of the same
                ' name can all appear, in file-system order.
                Return Directory.GetFiles(gacDir, assName & ".dll", SearchOption.AllDirectories)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return Nothing
            End Try
        Else
            Try
                gacSubDirs = Directory.GetDirectories(gacDir)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return Nothing
            End Try
        End If

        option2 = ""
        ' Only the key branch reaches this loop, because the other branch returns on both of its
        ' paths.
        For Each xString As String In gacSubDirs
            option1 = SearchDirForDir(xString, assName, assVersion)
            If option1 Is Nothing = False Then
                option2 = option1
                option2 = GlobalFunctions.Addpath(option2, assName & ".dll")
                Dim files As String() = New String() {option2}
                Return files
            End If
        Next
        Return Nothing
    End Function

    Public Function SearchDirForDir(ByVal startDir As String, ByVal searchName As String, ByVal assVersion As String) As String
        Dim option1 As String
        Dim option2 As String
        Dim versionDirs As String()
        Dim dirs As String()
        ' intI is Static, so one counter serves every call for the life of the process, recursive
        ' calls included. It counts the calls that found subfolders.
        Static intI As Integer

        Try
            dirs = Directory.GetDirectories(startDir)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
        If dirs.Length = 0 Then Return Nothing

        intI = intI + 1
        For Each option1 In dirs
            option2 = option1.Substring(option1.LastIndexOf("\") + 1)
            If option2 = searchName Then
                versionDirs = Directory.GetDirectories(option1) 'Look for the Version
                For Each versionDir As String In versionDirs
                    If versionDir.IndexOf(assVersion) >= 0 Then
                        Return versionDir
                    End If
                Next
            End If
            ' Descent into a subfolder happens only while the shared counter is at most 2. After
            ' the first two calls that found subfolders, later calls stay on their own level.
            If intI <= 2 Then
                SearchDirForDir(option1, searchName, assVersion)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one row at the end and fills its cells from column 0, stopping when either the columns
    ''' or the texts run out. With 5 columns and 3 texts, cells 0 to 2 are filled. With 2 columns
    ''' and 3 texts, cells 0 and 1 are filled and the third text is dropped.
    ''' </summary>
    Public Sub C1_FX_AddRowByTextArray(ByVal fx As C1FlexGrid, ByVal arrayText As String())
        Dim row As C1.Win.C1FlexGrid.Row
        Dim rowMax As Integer
        Dim rowI As Integer

        row = fx.Rows.Add()

        If fx.Cols.Count < arrayText.Length Then
            rowMax = fx.Cols.Count
        Else
            rowMax = arrayText.Length
        End If

        For rowI = 0 To rowMax - 1
            row(rowI) = arrayText(rowI)
        Next
    End Sub

#End Region

#Region "Betriebssystem"

    ''' <summary>
    ''' On Windows major version 6 and later, the runas verb asks the shell to start fileName
    ''' elevated, which brings up the UAC prompt; older systems start it normally. The verb works
    ''' only through the shell, which ProcessStartInfo uses by default in the .NET Framework. The
    ''' caller gets the Process that Process.Start returns.
    ''' </summary>
    Private Function StartProcessAsAdmin(ByVal fileName As String, ByVal arguments As String) As Process
        Dim p As New Process
        Dim startInfo As New ProcessStartInfo(fileName, arguments)

        If System.Environment.OSVersion.Version.Major >= 6 Then
            startInfo.Verb = "runas"
        End If
        p.StartInfo = startInfo
        Return Process.Start(startInfo)
    End Function

    ''' <summary>
    ''' Major version 6 or higher covers Vista and every later Windows, so "vista" means Vista or
    ''' newer, not Vista alone.
    ''' </summary>
    Public Function GetOperatingSystem() As String
        If System.Environment.OSVersion.Version.Major >= 6 Then
            Return "vista"
        End If
        Return "other"
    End Function

    ''' <summary>
    ''' Same version test as GetOperatingSystem, returned as a Boolean.
    ''' </summary>
    Public Function CheckVista() As Boolean
        If System.Environment.OSVersion.Version.Major >= 6 Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "installation und Versionscheck functions"

#Region "Liste der installierten Softwareprodukte lesen und in GlobalDefinition.mInstalledProducts speichern "
    ''' <summary>
    ''' Queries WMI for Win32_Product and stores one tab-separated line per product: name, version,
    ''' vendor and install state. The list is cleared first, so a failure before the loop leaves it
    ''' empty instead of holding an older inventory.
    ''' </summary>
    Public Sub GetInstalledProducts()
        Dim mc As ManagementObjectCollection
        Dim mo As ManagementObject
        Dim mss As ManagementObjectSearcher

        GlobalDefinition.mInstalledProducts.Clear()

        Try
            mss = New ManagementObjectSearcher("SELECT * FROM Win32_Product")
            If mss Is Nothing Then Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        mc = Nothing

        Try
            ' Get runs the query. If the searcher was never built, mss is Nothing, this call fails
            ' into the catch, and the method leaves without a message.
            mc = mss.Get()
        Catch ex As Exception
            Exit Sub
        End Try
        If mc.Count = 0 Then Exit Sub

        For Each mo In mc
            ' An empty field comes as Nothing, which & joins as an empty text.
            GlobalDefinition.mInstalledProducts.Add( _
              mo("name") & vbTab & mo("version") & vbTab & mo("vendor") & vbTab & mo("installstate"))
        Next
    End Sub
#End Region


#Region "Microsoft Framework Installationen lesen"
    ''' <summary>
    ''' Adds one entry per subkey of the NDP registry key, starting with "MS Framework " and the
    ''' subkey name. With fullInfo, a subkey K with Version V, SP 1 and InstallPath P gives "MS
    ''' Framework K V (SP1) Installpath &lt;P&gt;". resultList is cleared only after the NDP key
    ''' opens, so without that key the caller's list stays as it was.
    ''' </summary>
    Public Sub GetInstalledFrameWorkVersions(ByRef resultList As List(Of String), ByVal fullInfo As Boolean)
        Dim frameWorksubKey As RegistryKey
        Dim subKeys2 As String()
        Dim frameWork As String
        Dim installPath As String
        Dim k As RegistryKey = Nothing
        Dim r As RegistryKey = Nothing
        Dim ms As String
        Dim level As Integer
        Dim getInfo As Boolean
        Dim version As String

        Try
            k = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP")
        Catch ex As Exception
        End Try

        If k Is Nothing Then Exit Sub

        frameWorksubKey = k

        subKeys2 = frameWorksubKey.GetSubKeyNames()
        getInfo = True

        resultList.Clear()

        Try
            For Each frameWork In subKeys2
                r = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\" & frameWork)
                version = GetRegValue(r, "Version")
                ' GetRegValue returns text, converted here to Integer. A missing SP value is
                ' Nothing and becomes 0, so no service pack is shown. A non-numeric value throws
                ' into the outer catch, which ends the loop and keeps the entries already added.
                level = GetRegValue(r, "SP")
                installPath = GetRegValue(r, "InstallPath")

                If getInfo Then
                    ms = "MS Framework " & frameWork
                    If fullInfo = True Then
                        ms = ms & " " & version
                        If level > 0 Then
                            ms = ms & " (SP" & level & ")"
                        End If
                        If Not String.IsNullOrEmpty(installPath) Then
                            ms = ms & " Installpath <" & installPath & ">"
                        End If
                    End If
                    resultList.Add(ms)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Confirms that valueName exists, ignoring case, before reading it, so a missing value gives
    ''' Nothing instead of ToString failing on Nothing. A Nothing key or any read error is swallowed
    ''' and also gives Nothing.
    ''' </summary>
    Public Function GetRegValue(ByVal r As RegistryKey, ByVal valueName As String) As String
        Dim x As String()
        Dim s As String
        Try
            x = r.GetValueNames
            For Each s In x
                If s.ToLower = valueName.ToLower Then
                    Return r.GetValue(valueName).ToString
                End If
            Next
        Catch ex As Exception
        End Try

        Return Nothing
    End Function


#End Region

#Region "Zennelia Service package check"
    ''' <summary>
    ''' Returns every DLL below the library subfolder of the program path, in all subfolders. A
    ''' missing folder gives Nothing, not an empty array, so callers must test for Nothing.
    ''' </summary>
    Public Function GetZenneliaAssemblyFileList() As String()

        Dim path As String = IO.Path.Combine(GlobalFunctions.GetProgramPath(False), "Zennelia.Net")
        If Directory.Exists(path) Then
            Return Directory.GetFiles(path, "*.DLL", SearchOption.AllDirectories)
        Else
            Return Nothing
        End If

    End Function
#End Region

#Region "ZenneliaServiceAssembiles Dateiliste lesen"
    ''' <summary>
    ''' Reads the lock list from a fixed absolute path, one array element per line. An absent file
    ''' gives Nothing; an empty file gives an empty array.
    ''' </summary>
    Public Function GetZenneliaAssemblyLockList() As String()
        Dim path As String
        path = "D:\Libs\GACLockList.txt"
        If File.Exists(path) Then
            Return File.ReadAllLines(path)
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "Funktion zum Registrieren der ZENNELIAServiceBibliotheken"

    Public Function VerifyDLLToGAC(ByVal filename As String) As Boolean

        ' Rejects any path containing torlelix.dll in any case, for example C:\x\TorleLix.dll;
        ' every other file gives True.
        If filename.ToLower.Contains("TorleLix.DLL".ToLower) Then
            Return False
        End If
        Return True

    End Function

#End Region

#Region "Demo Projekt auf SERVER installieren"
    ''' <summary>
    ''' Requires fcc.exe in the program folder. The import targets m_PathData and the Demo folder,
    ''' with logging. Its result and any exception are ignored, so True only means the archive
    ''' existed and an import was attempted.
    ''' </summary>
    Public Function InstallDemoProject(ByVal demoFile As String) As Boolean
        If CheckFCC() = False Then Return False
        If File.Exists(demoFile) Then
            Try
                DemoProjectLoadToDB(demoFile, GlobalDefinition.m_PathData, "Demo", True)
            Catch ex As Exception
            End Try
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Imports every *.archive file at the top level of the installation demo folder into
    ''' m_PathBaseLM, unlike InstallDemoProject, which targets m_PathData. Each file first gets a
    ''' progress line from DemoProjectInstalled, with %s replaced by the file name. A failing import
    ''' adds its error message and the loop goes on. True means at least one archive was found,
    ''' whatever the imports returned.
    ''' </summary>
    Public Function InstallDemoProjects(ByVal info As ListBox) As Boolean
        If CheckFCC() = False Then Return False
        Dim demoFiles() As String
        Dim demoPath As String = GlobalFunctions.GetInstallationDemoPath
        Dim demoFile As String
        Dim m As String
        Dim ex As Exception

        ' A missing demo folder makes GetFiles throw to the caller.
        demoFiles = Directory.GetFiles(demoPath, "*.archive")
        For Each demoFile In demoFiles
            m = My.Resources.DemoProjectInstalled
            m = m.Replace("%s", Path.GetFileName(demoFile))
            AddInfo(m, info)
            Try
                DemoProjectLoadToDB(demoFile, GlobalDefinition.m_PathBaseLM, "Demo", True)
            Catch ex
                AddInfo(ex.Message, info)
            End Try
        Next
        If demoFiles.Length > 0 Then
            ' The summary box appears only when there is no list to report into.
            If info Is Nothing Then MsgBox(My.Resources.DemoProjectsLoaded)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Projekt importieren
    ''' </summary>
    Public Function DemoProjectLoadToDB(ByVal archive As String, _
                                        ByVal projectPath As String, _
                                        ByVal fccFolder As String, _
                                        ByVal protokoll As Boolean) As Boolean

        ' Runs the external import tool on archive and returns True only when the tool exits with
        ' code 0. fcc.exe and the import tool must both exist. A missing archive is written to the
        ' log file and gives False.
        If CheckFCC() = False Then Return False
        Dim tool As String
        Dim arguments As String
        Dim p As clsMyProcess
        Dim m As String

        tool = GetProjectImportTool()
        If tool Is Nothing Then Return False

        If File.Exists(archive) = False Then
            m = "Laden Projekt: Datei <" & archive & "> nicht gefunden."
            File.AppendAllText(GlobalFunctions.GetLogFileName, m)
            Return False
        End If

        ' Each argument is quoted, so spaces stay inside it; a trailing backslash of projectPath is
        ' doubled so that it does not escape the closing quote. Example: "C:\Demo\a.archive"
        ' "D:\Data\\" "Demo".
        arguments = """" & archive & """ """ & projectPath & If(Right(projectPath, 1) = "\", "\", "") & """ """ & fccFolder & """"
        p = StartProcessNoWindow(tool, arguments)

        ' With protokoll set, the tool's whole standard output is appended to the same log file.
        If protokoll Then File.AppendAllText(GlobalFunctions.GetLogFileName, p.message)

        ' The exit code alone decides the result; the captured output is only logged.
        If Not p.process.ExitCode = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The import tool is FLImport.EXE in the service path. Nothing tells callers that it is
    ''' missing.
    ''' </summary>
    Public Function GetProjectImportTool() As String
        Dim path As String
        Dim fileName As String
        Dim f As String

        path = GlobalFunctions.GetZenneliaServicePath()
        fileName = "FLImport.EXE"

        f = IO.Path.Combine(path, fileName)
        If File.Exists(f) Then
            Return f
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Starts exe without a window, with its standard output redirected (which needs
    ''' UseShellExecute off). It waits at most mC_ProcessWaitTimeMax milliseconds, then reads the
    ''' whole output into message. Standard error is not redirected.
    ''' </summary>
    Public Function StartProcessNoWindow(ByVal exe As String, ByVal args As String) As clsMyProcess
        Dim reader As StreamReader
        Dim p As New clsMyProcess

        p.process.StartInfo.FileName = exe
        p.process.StartInfo.Arguments = args
        p.process.StartInfo.RedirectStandardOutput = True
        p.process.StartInfo.CreateNoWindow = True
        p.process.StartInfo.UseShellExecute = False
        p.process.Start()
        p.process.WaitForExit(mC_ProcessWaitTimeMax)

        reader = p.process.StandardOutput
        ' ReadToEnd returns only when the tool closes its output, so this can wait past the time
        ' limit above.
        Dim message As String = reader.ReadToEnd
        reader.Close()

        p.message = message
        Return p
    End Function

    ''' <summary>
    ''' Does nothing for a Nothing list, so callers can pass Nothing to run without output. After
    ''' adding, TopIndex scrolls so the last two items are at the top; with 10 items TopIndex
    ''' becomes 8.
    ''' </summary>
    Public Sub AddInfo(ByVal text As String, ByVal info As ListBox)
        If info Is Nothing Then Exit Sub
        info.Items.Add(text)
        info.Refresh()
        If info.Items.Count > 1 Then
            info.TopIndex = info.Items.Count - 2
        End If
    End Sub

    ''' <summary>
    ''' Gate for every demo import: True only when m_PathProgram is set and fcc.exe exists there.
    ''' </summary>
    Public Function CheckFCC() As Boolean
        If GlobalDefinition.m_PathProgram Is Nothing Then Return False
        Dim fccFile As String = Path.Combine(GlobalDefinition.m_PathProgram, "fcc.exe")
        If File.Exists(fccFile) Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Config Version lesen"

    Public Function GetConfigVersion() As String
        Dim asm As Reflection.Assembly
        Dim ms As String
        Dim culture As String
        Dim source As String = IO.Path.Combine(GlobalFunctions.GetZenneliaServicePath, "TORLELIX.DLL")
        Dim DebugMessage As Boolean = False

        asm = Reflection.Assembly.GetExecutingAssembly

        Try
            Dim vi As FileVersionInfo = FileVersionInfo.GetVersionInfo(asm.Location)
            ms = vi.FileVersion
            ms = vi.FileMinorPart.ToString & "." & vi.FileBuildPart.ToString & "." & vi.FilePrivatePart.ToString
            culture = Threading.Thread.CurrentThread.CurrentUICulture.Name
            ' The test looks for de-de inside the lower-cased culture name, so only de-DE hides
            ' the suffix; de-AT or de-CH still show it.
            If culture.ToLower.Contains("de-de") = False Then
                ms = ms & " (" & culture & ")"
            End If
            If asm.GlobalAssemblyCache = False Then
                ms = ms & " (Local)"
            End If
            Return ms
        Catch ex As Exception
            Return "n.a."
        End Try
    End Function

#End Region

#Region "Lädt die Assembly TORLELIX"
    ''' <summary>
    ''' Returns the assembly that contains this module, whichever assembly made the call.
    ''' </summary>
    Public Function AssemblyGetInfo() As Reflection.Assembly
        Dim AssemblyInformation As System.Reflection.Assembly
        AssemblyInformation = System.Reflection.Assembly.GetExecutingAssembly()
        Return AssemblyInformation
    End Function

#End Region


#Region "Database checks"


    ''' <summary>
    ''' Checks only that the server answers on the Firebird port. It builds a ServerInfo with the
    ''' configured port and localComputer 0, then calls PingAction2 without auto install, as a
    ''' server check only, and without the create test. PingAction2 then returns 1 when the port
    ''' answers and -1 otherwise. messagebox must not be Nothing, because every step writes to it.
    ''' </summary>
    Public Function CheckServerResponse(ByVal messagebox As ListBox, ByVal serverName As String) As Integer

        Dim serverObj As New ServerInfo(False)

        serverObj.name = serverName
        serverObj.fireBirdPort = GlobalFunctions.GetFBPort
        serverObj.localComputer = 0

        Return PingAction2(serverObj, messagebox, False, True, False)

    End Function

    ''' <summary>
    ''' Runs the Firebird checks in a fixed order and writes a line per step to messagebox. The
    ''' steps are: a port test, an optional install, a second port test that can end with -1, a
    ''' service scan and start, the user check, the client library check, the optional create test
    ''' and the database open test. With ServerCheckOnly it returns 1 as soon as the port answers;
    ''' otherwise -1 for missing data or a closed port, else 1.
    ''' </summary>
    Public Function PingAction2(ByVal serverObj As ServerInfo, _
                      ByVal messagebox As ListBox, _
                      ByVal AutoInstallFirebird As Boolean, _
                      ByVal ServerCheckOnly As Boolean, _
                      ByVal databaseCreateCheck As Boolean) _
                                As Integer


        Dim serviceFirebird As ServiceController 'FireBird-ServiceController
        Dim userName As String
        Dim X As ServiceController
        Dim Service As Boolean
        Dim ServerSelected As Boolean
        Dim networkAdapter As Boolean
        Dim FirebirdActive As Boolean
        Dim m As String = Nothing
        Dim instance As String

        'Serverdaten checken
        If serverObj Is Nothing Then
            messagebox.Items.Add(My.Resources.dbCheck_Database_No_ServerObject)
            Return -1
        End If

        If serverObj.name.Length = 0 Then
            messagebox.Items.Add(My.Resources.dbCheck_Database_No_Servername)
            Return -1
        End If

        networkAdapter = False
        instance = serverObj.name

        ' The result of this first port test chooses the message and decides whether an install on
        ' this computer is tried below.
        Try
            'Testen, ob die Socket-Schnittstelle auf den FireBird-Server reagiert. 
            If GlobalFunctions.ConnectSocket(serverObj.name, serverObj.fireBirdPort) = True Then
                m = My.Resources.dbCheck_Database_Firebird_Port_On_Server_Found
                m = m.Replace("%s1", serverObj.fireBirdPort.ToString)
                m = m.Replace("%s2", serverObj.name)
                networkAdapter = True
            Else
                m = My.Resources.dbCheck_Database_Firebird_Server_Not_Found
                m = m.Replace("%s", serverObj.name)
                If serverObj.localComputer = 1 Then
                    m = m & " - " & My.Resources.dbCheck_Database_Firebird_Be_Installed
                Else
                    m = m & " - " & My.Resources.dbCheck_Database_Admin_Call
                End If
            End If
        Catch ex As Exception
            ' Any error during the test replaces the message with a generic check-failed text.
            m = My.Resources.dbCheck_Database_Firebird_Check_Error
        End Try

        messagebox.Items.Add(m)

        ' An install is tried only when the port did not answer, the server is this computer and
        ' the caller allowed it.
        If networkAdapter = False And (serverObj.localComputer = 1) And AutoInstallFirebird = True Then
            'Firebird-installation an die Installation übergeben
            ServerSettings.FirebirdInstall(GlobalFunctions.GetFBInstallPath, messagebox)
        End If

        'Test auf FireBird-Installation. Socket
        If GlobalFunctions.ConnectSocket(instance, serverObj.fireBirdPort) = True Then

            GlobalDefinition.m_Firebird_Status = mC_Firebird_Available

            If serverObj.localComputer = 1 Then
                'lokale Datenbank
                m = My.Resources.dbCheck_Database_Firebird_Installation_From
                m = m.Replace("%s", GlobalFunctions.FirebirdGetInstancePath)
                messagebox.Items.Add(m)
            End If

            FirebirdActive = True

            If ServerCheckOnly = True Then
                Return 1 '1 - Server und Service aktiv
            End If

        Else
            'Firebird funktioniert nicht !
            m = My.Resources.dbCheck_Database_Firebird_Port
            m = m.Replace("%s", serverObj.fireBirdPort.ToString)
            messagebox.Items.Add(m)
            FirebirdActive = False
            GlobalDefinition.m_Firebird_Status = mC_Firebird_Not_Available
            Return -1

        End If

        'Überprüfung der Firebird-Daten anhand der Firebird-Registry
        GlobalFunctions.CheckFirebird()

        If GlobalDefinition.m_Firebird_Installation Then
            'Firebird wurde VON ZENNELIA installiert
        Else
            'Firebird wurde von einem Anderen Produkt installiert. (In einer aealteren Version)
            messagebox.Items.Add(My.Resources.dbCheck_Database_Firebird_Not_Installed_From_Zennelia)
        End If

        If instance = "localhost" Then
            userName = "127.0.0.1"
        Else
            userName = instance
        End If

        'Prüfung einer FireBird-Instanz
        serviceFirebird = Nothing
        Service = False 'Firebird-Service wurde nicht erkannt

        Try
            ' Takes each service whose lower-cased name contains m_FirebirdInstance, so that
            ' setting must be lower case to match; if several match, the last one listed wins. A
            ' running service sets the status to available; a stopped one is started, and a
            ' non-zero result marks it stopped. Errors, such as no access to a remote service
            ' list, are swallowed and leave serviceFirebird as Nothing.
            For Each X In ServiceController.GetServices(userName)
                m = LCase(X.ServiceName)
                If m.ToLower.IndexOf(GlobalDefinition.m_FirebirdInstance) >= 0 Then
                    Service = True
                    serviceFirebird = X
                    Select Case X.Status
                        Case ServiceControllerStatus.Running
                            GlobalDefinition.m_Firebird_Status = mC_Firebird_Available
                        Case ServiceControllerStatus.Stopped
                            Dim firebirdClass As New clsFirebird(GlobalFunctions.GetFBInstallPath, messagebox)
                            If firebirdClass.StartService() <> 0 Then
                                GlobalDefinition.m_Firebird_Status = mC_Firebird_Stopped
                            Else
                                GlobalDefinition.m_Firebird_Status = mC_Firebird_Available
                            End If
                    End Select
                End If
            Next
        Catch ex As Exception
        End Try

        ' If no service matched, its state could not be checked, and the status stays as the port
        ' test set it.
        If serviceFirebird Is Nothing Then
            m = My.Resources.dbCheck_Database_Firebird_Not_Checked
            messagebox.Items.Add(m)
        Else
            Select Case GlobalDefinition.m_Firebird_Status
                Case mC_Firebird_Stopped
                    m = My.Resources.dbCheck_Database_Firebird_Installed_But_Not_Active
                    messagebox.Items.Add(m)
                    m = My.Resources.dbCheck_Database_Firebird_Start_Manually
                    messagebox.Items.Add(m)
                    Exit Select
                Case mC_Firebird_Available
                    m = My.Resources.dbCheck_Database_Name_Of_Service & serviceFirebird.ServiceName & ">"
                    messagebox.Items.Add(m)
            End Select
        End If

        ServerSelected = True
        ' The user check can run only while the status is available.
        If GlobalDefinition.m_Firebird_Status <> mC_Firebird_Available Then
            ServerSelected = False
        End If

        ' The user check runs only for localhost. For other servers, m_FirebirdZenneliaUser keeps
        ' whatever value it had before.
        If serverObj.name <> "localhost" Then ServerSelected = False

        'Zennelia-User prüfen
        If ServerSelected = True Then
            ' This must run before FirebirdCreateDatabaseCheck, which needs m_FirebirdZenneliaUser
            ' set.
            ZenneliaUserCheck(messagebox)
        End If

        ' The client library check guards all database tests, since they open FbConnection
        ' objects.
        If FirebirdActive Then

            If FirebirdClientCheck() = True Then

                If databaseCreateCheck Then
                    ' The create test first uses serverTyp 1, the common application data folder.
                    ' If that fails, it retries with 2, /tmp. For localhost both use the data
                    ' file's folder.
                    If FirebirdCreateDatabaseCheck(serverObj, 1, messagebox) = False Then
                        'Datenbankanlage
                        FirebirdCreateDatabaseCheck(serverObj, 2, messagebox)
                    End If
                End If

                'Zennelia-Datenbank prüfen
                FireBirdZenneliaCheck(serverObj, messagebox)

            Else
                m = My.Resources.dbCheck_Database_NoCheck
                messagebox.Items.Add(m)
            End If
            Return 1 'Firebird-Database-Installation
        Else
            'TCP/IP-Port existiert nicht auf dem Server
            m = My.Resources.dbCheck_Database_Firebird_Service_Not_Found
            messagebox.Items.Add(m)
            Return -1
        End If
    End Function

    Public Function FirebirdClientCheck() As Boolean

        Dim sourceFile As String = Application.StartupPath
        Dim checkCache As GlobalDefinition.eCheckGAC

        sourceFile = GlobalFunctions.Addpath(sourceFile, "FirebirdSql.Data.FirebirdClient.dll")

        If File.Exists(sourceFile) Then
            Return True
        Else
            checkCache = ServiceFunctions.Assembly_CheckCache("FirebirdSql.Data.FirebirdClient")
            If checkCache = GlobalDefinition.eCheckGAC.AssemblyInCache Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Tests that the server can create a database: it creates one with a unique temporary name,
    ''' opens and closes it, then drops it. It runs only when the status is available and
    ''' m_FirebirdZenneliaUser is set; if the user flag is False, Exit Function returns the default
    ''' False. Any error adds its message and the failed text, and gives False.
    ''' </summary>
    Public Function FirebirdCreateDatabaseCheck(ByVal sInfo As ServerInfo, _
                                                ByVal ServerTyp As Integer, _
                                                ByVal messagebox As ListBox) _
                                                    As Boolean

        Dim connectionString As String
        Dim connectionFB As FbConnection
        Dim m As String
        Dim ex As Exception

        If GlobalDefinition.m_Firebird_Status <> mC_Firebird_Available Then Return False
        If GlobalDefinition.m_FirebirdZenneliaUser = False Then Exit Function

        connectionFB = New FirebirdSql.Data.FirebirdClient.FbConnection()
        connectionString = ConnectionStringCreateDB(sInfo, ServerTyp)

        Try
            'Versuch die Datenbank (user, password) zu öffnen
            'Datenbank anlegen mit anschließendem Löschen
            FirebirdSql.Data.FirebirdClient.FbConnection.CreateDatabase(connectionString)
            connectionFB.ConnectionString = connectionString
            messagebox.Items.Add(My.Resources.dbCheck_Database_CreateDelete & sInfo.name & "\" & sInfo.user & "\" & sInfo.pw)
            connectionFB.Open()
            connectionFB.Close()
            FirebirdSql.Data.FirebirdClient.FbConnection.DropDatabase(connectionString)
            messagebox.Items.Add(My.Resources.dbCheck_Database_Available)
            Return True
        Catch ex
            messagebox.Items.Add(ex.Message)
            m = My.Resources.dbCheck_Database_Failed
            messagebox.Items.Add(m)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Reports which database will be checked, the data file or the alias name, then tries to open
    ''' it with the configured user; success means it exists. On failure, localhost gets the create
    ''' message, while other servers get the not-exist and call-admin messages. Nothing happens
    ''' unless the status is available.
    ''' </summary>
    Private Sub FireBirdZenneliaCheck(ByVal sInfo As ServerInfo, ByVal messagebox As ListBox)
        Dim connectionString As String
        Dim connectionFB As FbConnection
        Dim ex As Exception
        Dim m As String

        If GlobalDefinition.m_Firebird_Status <> mC_Firebird_Available Then Exit Sub

        'Zennelia-Datenbank-Datei auf Existenz prüfen
        m = My.Resources.dbZenneliaCheck_001
        If sInfo.useAlias = 0 Then
            m = m & " <" & sInfo.dbDataFile & ">"
        Else
            ' The alias note is added when aliases are enabled and the alias name is anything
            ' other than FRILODATABASE.
            If sInfo.enableAlias = 1 And sInfo.aliasName <> "FRILODATABASE" Then
                m = My.Resources.dbCheck_Alias
                messagebox.Items.Add(m)
            End If
            m = My.Resources.dbCheck_Alias_Name
            m = m & " <" & sInfo.aliasName & ">"
        End If
        messagebox.Items.Add(m)

        connectionFB = New FirebirdSql.Data.FirebirdClient.FbConnection()
        connectionString = GetFRILOdbConnectionstring(sInfo.name, sInfo)

        connectionFB.ConnectionString = connectionString
        If GlobalDefinition.m_StatusZENNELIANet Then
            messagebox.Items.Add(My.Resources.dbCheck_Database_User_PW & sInfo.name & "\" & sInfo.user & "\" & sInfo.pw)
        End If

        Try
            'Versuch die Datenbank (user, password) zu öffnen
            connectionFB.Open()
            connectionFB.Close()
            messagebox.Items.Add(My.Resources.dbCheck_Database_Exists)

        Catch ex
            If sInfo.name = "localhost" Then
                messagebox.Items.Add(My.Resources.dbCheck_Database_Create)
            Else
                messagebox.Items.Add(My.Resources.dbCheck_Database_Not_Exist)
                messagebox.Items.Add(My.Resources.dbCheck_Call_Admin)
            End If
        End Try

    End Sub

    Public Function Assembly_CheckCache(ByVal assName As String) As GlobalDefinition.eCheckGAC
        Dim GacO As System.Diagnostics.Process = New System.Diagnostics.Process
        Dim result As GlobalDefinition.eCheckGAC
        Dim ReportString As String
        Dim strArray As String()
        Dim MyScreen As String
        Dim reader As System.IO.StreamReader
        Dim intI As Integer
        Dim commaIndex As Integer

        Static GacV2Installed As Boolean = True

        GacO.StartInfo.FileName = GlobalFunctions.Addpath(GlobalFunctions.GetZenneliaServicePath, "gacutil.exe")
        If File.Exists(GacO.StartInfo.FileName) = False Then
            Return GlobalDefinition.eCheckGAC.UtilityNotFound
        End If

        GacO.StartInfo.Arguments = "/l " & """" & assName & """"
        GacO.StartInfo.RedirectStandardOutput = True
        GacO.StartInfo.CreateNoWindow = True
        GacO.StartInfo.UseShellExecute = False
        GacO.Start()

        reader = GacO.StandardOutput
        ReportString = reader.ReadToEnd

        ' The output was read to its end before Close, which only frees the Process object and
        ' leaves gacutil running.
        GacO.Close()
        reader.Close()

        ' The split is on CR only, so every line after the first starts with LF; IndexOf still
        ' finds the name.
        strArray = ReportString.Split(Chr(13))
        result = GlobalDefinition.eCheckGAC.LoadFailed
        For Each MyScreen In strArray
            intI = MyScreen.IndexOf(assName)
            If intI >= 0 Then
                Try
                    MyScreen = MyScreen.Substring(intI)
                    intI = MyScreen.IndexOf("Version")
                    MyScreen = MyScreen.Substring(intI)
                    intI = MyScreen.IndexOf("=")
                    MyScreen = MyScreen.Substring(intI)
                    commaIndex = MyScreen.IndexOf(",")
                    ' If a cut fails, the catch keeps the line as far as it was cut, and the text
                    ' comparison below decides on that.
                    MyScreen = MyScreen.Substring(1, commaIndex - 1)
                Catch ex As Exception
                End Try
                If MyScreen >= "2.1.0.0" Then
                    result = GlobalDefinition.eCheckGAC.AssemblyInCache
                End If
            End If
        Next

        Return result
    End Function


    Public Function ConnectionStringCreateDB(ByVal sInfo As ServerInfo, ByVal serverTyp As Integer) As String
        Dim builder As FirebirdSql.Data.FirebirdClient.FbConnectionStringBuilder
        Dim database As String
        Dim gd As Guid

        gd = New Guid

        builder = FBSetConnection(sInfo.name)

        gd = Guid.NewGuid()

        database = ""
        Select Case LCase(sInfo.name)
            Case "127.0.0.1", "localhost"
                database = GlobalFunctions.Addpath(Path.GetDirectoryName(sInfo.dbDataFile), _
                    gd.ToString & ".FBTest")
            Case Else
                'Datenbank auf einem Linux-Server
                Select Case serverTyp
                    Case 1
                        Dim user As String
                        user = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
                        database = GlobalFunctions.Addpath(user, gd.ToString & ".FBTest")
                    Case 2
                        database = GlobalFunctions.Addpath("/tmp", gd.ToString & ".FBTest")
                End Select
        End Select

        builder.Database = database
        builder.UserID = sInfo.user
        builder.Password = sInfo.pw
        builder.Port = GlobalFunctions.GetFBPort

        Return builder.ToString

    End Function


    ''' <summary>
    ''' Points at the alias when useAlias is 1, and at the data file path otherwise. server is
    ''' passed apart from serverObj, so a caller may give another host name.
    ''' </summary>
    Public Function GetFRILOdbConnectionstring(ByVal server As String, ByVal serverObj As ServerInfo) As String
        Dim builder As FirebirdSql.Data.FirebirdClient.FbConnectionStringBuilder
        builder = FBSetConnection(server)
        If serverObj.useAlias = 1 Then
            builder.Database = serverObj.aliasName
        Else
            builder.Database = serverObj.dbDataFile
        End If

        builder.UserID = serverObj.user
        builder.Password = serverObj.pw
        builder.Port = GlobalFunctions.GetFBPort
        Return builder.ToString

    End Function

    ''' <summary>
    ''' Shared base for both builders. Pooling is off so that Close really ends the connection; the
    ''' create check drops its database right after closing, which a pooled, still-open connection
    ''' can block.
    ''' </summary>
    Public Function FBSetConnection(ByVal server As String) As FirebirdSql.Data.FirebirdClient.FbConnectionStringBuilder
        'https://www.firebirdsql.org/devel/dotnet/docs/Documentation/default.htm#ConnectionStringClass
        Dim builder As FirebirdSql.Data.FirebirdClient.FbConnectionStringBuilder

        builder = New FirebirdSql.Data.FirebirdClient.FbConnectionStringBuilder
        builder.DataSource = server
        builder.Pooling = False
        builder.ServerType = FbServerType.Default
        builder.Port = GlobalFunctions.GetFBPort

        Return builder
    End Function

    ''' <summary>
    ''' Sets m_FirebirdZenneliaUser from the user check and adds the matching message. added or
    ''' exist sets it True, none sets it False, and any other state leaves it as it was.
    ''' </summary>
    Private Sub ZenneliaUserCheck(ByVal messagebox As ListBox)
        Dim firebirdClass As clsFirebird
        Dim m As String
        Dim UserState As clsFirebird.EnumUserStatus

        firebirdClass = New clsFirebird(GlobalFunctions.GetFBInstallPath, Nothing)
        ' Without a Firebird path, m_FirebirdZenneliaUser keeps its previous value.
        If firebirdClass.firebirdPath Is Nothing Then Exit Sub

        UserState = firebirdClass.CheckZenneliaUser(True)

        Select Case UserState
            Case clsFirebird.EnumUserStatus.added
                m = My.Resources.FrioUser_001
                messagebox.Items.Add(m)
                GlobalDefinition.m_FirebirdZenneliaUser = True
            Case clsFirebird.EnumUserStatus.exist
                GlobalDefinition.m_FirebirdZenneliaUser = True
                m = My.Resources.ZenneliaUser_002
                messagebox.Items.Add(m)
            Case clsFirebird.EnumUserStatus.none
                m = My.Resources.ZenneliaUser_003
                messagebox.Items.Add(m)
                GlobalDefinition.m_FirebirdZenneliaUser = False
        End Select

    End Sub

#End Region

#End Region

#Region "Alte Moduln"
    ''' <summary>
    ''' Turns a drive-letter path on a shared network drive into a UNC path; every other path comes
    ''' back unchanged. Nothing or empty gives Nothing. A path of up to three characters, such as
    ''' C:\, is returned as is, and so is a path whose folder does not exist or that already starts
    ''' with \\.
    ''' </summary>
    Public Function GetUNCPath(ByVal path As String) As String

        'Liefert einen UNC-Pfad, wenn der Connection String (.INI-Datei) diesen benötigt.

        Dim litRoot As String
        Dim sharedDrive As Boolean
        Dim networkDrive As String
        Dim result As String

        If path Is Nothing Then Return Nothing
        If path.Length = 0 Then Return Nothing
        If path.Length <= 3 Then Return path

        If Directory.Exists(IO.Path.GetDirectoryName(path)) = False Then
            'Die Datenbank ist nicht existent
            Return path
        End If
        If path.StartsWith("\\") = True Then
            'ist ein UNC-Pfad
            Return path
        End If

        sharedDrive = False
        litRoot = IO.Path.GetPathRoot(path).ToUpper
        networkDrive = Nothing

        Try
            If path.IndexOf(":") > 0 Then
                If Zennelia.Common.FileSystem.CheckPathShared(path) = Zennelia.Common.FileSystem.ShareType.ldNetworkPath Then
                    'Freigegebenes Verzeichnis 
                    Dim beginOfPath As String = Zennelia.Network.UNCPath.GetFromPath(path.Substring(0, 2))
                    ' The share root for the drive letter replaces the first three characters.
                    ' With D: mapped to \\server\share, D:\Data\db.fdb becomes
                    ' \\server\share\Data\db.fdb.
                    networkDrive = IO.Path.Combine(beginOfPath, path.Substring(3))
                    result = networkDrive
                    Return result
                Else
                    'Normales Verzeichnis D:\ ..
                    Return path
                End If
            Else
                Return path
            End If

        Catch ex As Exception
            ' Any error keeps the original path.
            Return path
        End Try


    End Function


    ''' <summary>
    ''' Same as ShowWindowsExplorer with rootOnly, but without a catch, so start errors reach the
    ''' caller.
    ''' </summary>
    Public Sub ExplorerStarten(ByVal path As String)

        Dim myProcess As System.Diagnostics.Process = New System.Diagnostics.Process
        myProcess.StartInfo.Arguments = "/e,/root," + path
        myProcess.StartInfo.FileName = "explorer.exe"
        myProcess.Start()

    End Sub
    ''' <summary>
    ''' Counts only the files directly in the program folder, not in subfolders; a missing folder
    ''' gives 0.
    ''' </summary>
    Public Function ActiveInstallationFileCount() As Integer
        If Directory.Exists(GlobalDefinition.m_PathProgram) = True Then
            Return Directory.GetFiles(GlobalDefinition.m_PathProgram).Length
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' True when the folder exists or was created. When it is missing and create is False, the
    ''' function ends without Return and gives Boolean's default, False.
    ''' </summary>
    Public Function CheckDir(ByVal path As String, ByVal create As Boolean) As Boolean
        'Prüft, ob das angegebene Verzeichnis existiert. 
        'Falls aber nicht wird das Verzeichnis angelegt.
        If Directory.Exists(path) Then Return True
        If create Then
            Try
                Directory.CreateDirectory(path)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

#Region "LCO Editor Functions"
    ''' <summary>
    ''' After a Yes, each checked item gives a file-name prefix in the user folder, so item Beam
    ''' matches Beam.cfg but also Beam2.cfg. A file is deleted only when exactly one name matches,
    ''' and several matches show a not-unique message. With zero matches, control ends in the catch,
    ''' which shows the RemoveCFGItem text for the item.
    ''' </summary>
    Public Sub CFGRemoveSelected(ByVal chklistcfg As CheckedListBox)
        Dim itm As Object
        Dim m As String
        Dim files() As String

        Dim answer As Long = MsgBox(My.Resources.RemoveSelectedCFG, MsgBoxStyle.YesNo)
        If answer = vbNo Then Exit Sub

        With chklistcfg
            For Each itm In .CheckedItems
                Try
                    files = Directory.GetFiles(GlobalDefinition.m_PathUserCU, itm.ToString & "*.*")
                    If files.Length = 1 Then
                        File.Delete(files(0))
                    Else
                        m = "Datei <%s> nicht eindeutig."
                        MsgBox(m.Replace("%s", files(0)))
                    End If
                Catch ex As Exception
                    m = My.Resources.RemoveCFGItem
                    m = m.Replace("%s", itm.ToString)
                    MsgBox(m)
                End Try
            Next
        End With

    End Sub

    ''' <summary>
    ''' Deletes the .cfg, .log, .fl and .xml files in the user folder. When ask is False, no
    ''' confirmation is shown.
    ''' </summary>
    Public Sub CFGRemoveAll(ByVal ask As Boolean)
        Dim answer As Long

        If ask Then
            answer = MsgBox(My.Resources.RemoveCFGALL, MsgBoxStyle.YesNo)
            If answer = vbNo Then Exit Sub
        End If

        'Ausnahme Rubrik Maschinenrichtlinien (CFGTYP_MACHINEPOLICY)
        GlobalFunctions.DirectoryDeleteFiles(GlobalDefinition.m_PathUserCU, "*.cfg")
        GlobalFunctions.DirectoryDeleteFiles(GlobalDefinition.m_PathUserCU, "*.log")
        GlobalFunctions.DirectoryDeleteFiles(GlobalDefinition.m_PathUserCU, "*.fl")
        GlobalFunctions.DirectoryDeleteFiles(GlobalDefinition.m_PathUserCU, "*.xml")

    End Sub

    ''' <summary>
    ''' Replaces / : ? + &lt; &gt; with underscores; backslashes and all other characters stay.
    ''' Example: C:\a/b?.x becomes C_\a_b_.x.
    ''' </summary>
    Public Function CheckValidPathName(ByVal path As String) As String
        Dim str As String

        str = path
        str = str.Replace("/", "_")
        str = str.Replace(":", "_")
        str = str.Replace("?", "_")
        str = str.Replace("+", "_")
        str = str.Replace("<", "_")
        str = str.Replace(">", "_")

        Return str
    End Function

    ''' <summary>
    ''' StrDup with a string repeats only its first character, so zeichen "=*" gives a row of 100
    ''' equals signs, followed by an empty line.
    ''' </summary>
    Public Sub HorizontalLine(ByVal wr As StreamWriter, Optional ByVal zeichen As String = "-")
        wr.WriteLine(StrDup(100, zeichen))
        wr.WriteLine("")
    End Sub


#End Region

#Region "Lizenz-Management"
    ''' <summary>
    ''' Returns the one *.FLZ file in the base path. No file, several files or a missing folder all
    ''' give Nothing, so a second licence file hides both.
    ''' </summary>
    Public Function GetBaseLicence() As String
        Dim files As String()
        Dim count As Integer

        If Directory.Exists(GlobalFunctions.GetBasePath(True)) = False Then Return Nothing
        files = Directory.GetFiles(GlobalFunctions.GetBasePath(True), "*.FLZ")

        count = files.Length
        If count = 0 Then Return Nothing
        If count = 1 Then Return files(0)
        If count > 1 Then Return Nothing
        Return Nothing

    End Function

    ''' <summary>
    ''' A return of 0 from FLDisk.Open is taken as success; the client number is then read and the
    ''' file closed. Any other result gives 0, so 0 also stands for a failed open.
    ''' </summary>
    Public Function GetCustomnumber(ByVal licenceFile As String) As Long
        Dim value As Long
        If FLDisk.Open(licenceFile) = 0 Then
            value = FLDisk.ClientNumber()
            FLDisk.Close()
            Return value
        End If
        Return 0
    End Function

    ''' <summary>
    ''' ext is a name joined below LicenceBackup: x.FLZ gives &lt;base&gt;\LicenceBackup\x.FLZ, and
    ''' an empty ext gives the folder itself.
    ''' </summary>
    Public Function GetLicenceBackupPath(ByVal ext As String) As String
        Dim tmp As String
        tmp = Path.Combine(GlobalFunctions.GetBasePath(True), "LicenceBackup")
        If ext.Length > 0 Then
            Return Path.Combine(tmp, ext)
        End If
        Return tmp
    End Function

    ''' <summary>
    ''' True only when the licence file in the user path exists, opens, and has one of the two
    ''' client numbers listed below.
    ''' </summary>
    Public Function CheckForZenneliaSpecialRights() As Boolean
        Dim licenceFile As String
        Dim clientValue As Integer

        licenceFile = Path.Combine(GlobalFunctions.GetUserPath(True), "ZENNELIA.LICENCE")

        If File.Exists(licenceFile) Then
            If FLDisk.Open(licenceFile) = 0 Then
                clientValue = FLDisk.ClientNumber
                FLDisk.Close()
                If clientValue = 22 Or clientValue = 9823 Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Encrypting writes filename to a file of the same name with extension .CCR and then deletes
    ''' filename, so C:\cfg\a.xml gives C:\cfg\a.CCR. Decrypting without resultfile turns that .CCR
    ''' file back into filename. With resultfile, filename itself is read as the encrypted file and
    ''' the result written to resultfile. A missing source returns without any action.
    ''' </summary>
    Public Sub CodingXML(ByVal filename As String, ByVal EnCoding As Boolean, Optional ByVal resultfile As String = Nothing)

        Dim cryptoFile As String 'CCR-Datei
        Dim fileOfXmlSource As String
        Dim fileOfXmlTarget As String
        Dim fbr As FileStream 'Zugriffsmethoden für verschlüsselte Datei
        Dim fswXml As FileStream
        Dim Algorithmus As Security.Cryptography.RijndaelManaged
        Dim KeyIV As Security.Cryptography.Rfc2898DeriveBytes
        Dim Userdaten As Byte()
        Dim obj As Security.Cryptography.ICryptoTransform

        KeyIV = CreatePasswordKey()
        cryptoFile = IO.Path.ChangeExtension(filename, ".CCR")

        If EnCoding Then
            fileOfXmlSource = filename
            fileOfXmlTarget = cryptoFile
        Else
            If String.IsNullOrEmpty(resultfile) Then
                fileOfXmlSource = cryptoFile
                fileOfXmlTarget = filename
            Else
                fileOfXmlSource = filename
                fileOfXmlTarget = resultfile
            End If
        End If

        If File.Exists(fileOfXmlSource) = False Then Exit Sub

        Algorithmus = New Security.Cryptography.RijndaelManaged
        ' Key and IV come from one derived byte stream, in this order: 32 bytes for the default
        ' 256-bit key, then 16 for the 128-bit block. Decryption matches because every run makes a
        ' new deriver and takes the bytes in the same order.
        Algorithmus.Key = KeyIV.GetBytes(Algorithmus.KeySize / 8)
        Algorithmus.IV = KeyIV.GetBytes(Algorithmus.BlockSize / 8)

        fbr = New IO.FileStream(fileOfXmlSource, FileMode.Open, FileAccess.Read)
        ' The whole source file is read into memory in one piece, sized by its length.
        ReDim Userdaten(CInt(fbr.Length - 1))
        fbr.Read(Userdaten, 0, CInt(fbr.Length))

        If EnCoding Then
            obj = Algorithmus.CreateEncryptor()
            ' An old .CCR file is removed before writing; FileMode.Create below would replace it
            ' as well.
            File.Delete(cryptoFile)
        Else
            obj = Algorithmus.CreateDecryptor
        End If

        fswXml = New FileStream(fileOfXmlTarget, FileMode.Create, FileAccess.Write)
        Try
            'Jetzt wird verschlüsselt und in einen Stream geschrieben.
            Dim csp As Security.Cryptography.CryptoStream
            csp = New Security.Cryptography.CryptoStream(fswXml, obj, Security.Cryptography.CryptoStreamMode.Write)
            csp.Write(Userdaten, 0, Userdaten.Length)
            ' Closing the CryptoStream writes the final padded block to the target file.
            csp.Close()
        Catch ex As Exception

        End Try

        fbr.Close()
        fswXml.Close()

        'Quelldatei (das Original - XML-Datei) wird gelöscht
        If EnCoding = True Then File.Delete(fileOfXmlSource)

    End Sub

    ''' <summary>
    ''' Returns a new Rfc2898DeriveBytes (PBKDF2, 1000 iterations by default) over a fixed password
    ''' and a 10-byte salt. The salt is built from the character codes of the first ten characters
    ''' of temp, so temp must hold at least ten. Since the inputs never change, every call yields
    ''' the same byte stream.
    ''' </summary>
    Public Function CreatePasswordKey() As Security.Cryptography.Rfc2898DeriveBytes
        Dim PasswordToKey As String
        Dim Salt As Byte()
        Dim RPKey As Security.Cryptography.Rfc2898DeriveBytes
        Dim temp As String
        Dim i As Integer

        PasswordToKey = "<encryption-password>"
        ReDim Salt(9)

        temp = "SALT_VALUE"
        i = 0

        For i = 0 To 9
            Salt(i) = Asc(temp(i))
        Next

        RPKey = New Security.Cryptography.Rfc2898DeriveBytes(PasswordToKey, Salt)
        Return RPKey
    End Function

#End Region

    ''' <summary>
    ''' Adds a trailing backslash when missing, so C:\Data becomes C:\Data\ and C:\Data\ stays.
    ''' Nothing and empty come back unchanged.
    ''' </summary>
    Public Function cs(ByVal path As String) As String
        If Not String.IsNullOrEmpty(path) Then
            If Not path.EndsWith("\") Then path += "\"
        End If
        Return path
    End Function

#End Region

#Region "Computer Info und Liste von installierten Programmen ermitteln"
#Region "Info über den Computer"
    ''' <summary>
    ''' Fills lb with a computer report: system and framework versions, machine name, memory,
    ''' processor count, free space per fixed drive, languages, user roles and network addresses.
    ''' Each block has its own Try, so a failing block is skipped and the others still appear.
    ''' </summary>
    Public Function ShowComputerInformation(ByVal lb As ListBox) As Integer

        Dim s As String
        Dim d As System.IO.DriveInfo
        Dim alleD() As System.IO.DriveInfo
        Dim ps As Int64
        Dim user As WindowsIdentity
        Dim principal As WindowsPrincipal

        lb.Items.Clear()

        Try
            lb.Items.Add(My.Computer.Info.OSFullName)
            lb.Items.Add(My.Computer.Info.OSVersion & " (" & System.Environment.OSVersion.ServicePack.ToString & ")")
            Dim InstalledFrameWorkVersions As New List(Of String)
            GetInstalledFrameWorkVersions(InstalledFrameWorkVersions, False)
            For Each s In InstalledFrameWorkVersions
                lb.Items.Add(s)
            Next
            lb.Items.Add("Framework CLR " & System.Environment.Version.ToString)
        Catch ex As Exception
        End Try

        Try
            lb.Items.Add("Computername " & System.Environment.MachineName.ToString)
        Catch ex As Exception
        End Try

        Try
            ' Bytes divided twice by 1024 give megabytes, rounded when assigned to Int64:
            ' 8589934592 bytes gives 8192.
            ps = My.Computer.Info.TotalPhysicalMemory / 1024 / 1024
            lb.Items.Add(ps.ToString & " MB Hauptspeicher")
        Catch ex As Exception
        End Try

        Try
            lb.Items.Add("Anzahl Prozessoren = " & System.Environment.ProcessorCount.ToString)
        Catch ex As Exception
        End Try

        Try
            alleD = System.IO.DriveInfo.GetDrives()
            If alleD.Length > 0 Then
                For Each d In alleD
                    If d.DriveType = System.IO.DriveType.Fixed Then
                        ' Free space is shown in whole MB with the current culture's group
                        ' separator, followed by the drive letter. 51200 MB free on C: shows as
                        ' 51,200, or 51.200 in German.
                        lb.Items.Add(Format(CInt(d.AvailableFreeSpace / 1024 / 1024), "###,###") & " MByte frei auf " & d.Name.Chars(0))
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            lb.Items.Add("Sprache des Betriebssystems " & My.Computer.Info.InstalledUICulture.ToString)
            lb.Items.Add("Sprache der Anwendung " & My.Application.UICulture.ToString)

        Catch ex As Exception

        End Try

        ' GetCurrent runs outside the Try below, so an error there reaches the caller.
        user = System.Security.Principal.WindowsIdentity.GetCurrent()
        Try
            lb.Items.Add("")
            lb.Items.Add("Benutzer")
            lb.Items.Add("angemeldet als " & My.User.CurrentPrincipal.Identity.Name.ToString)

            principal = New WindowsPrincipal(user)

            If principal.Identity.IsAuthenticated Then
                lb.Items.Add("ist authentifiziert")
            Else
                lb.Items.Add("ist NICHT authentifiziert")
            End If

            If principal.IsInRole(WindowsBuiltInRole.Administrator) Then
                lb.Items.Add("ist ADMINISTRATOR")
            End If
            If principal.IsInRole(WindowsBuiltInRole.Guest) Then
                lb.Items.Add("ist GAST")
            End If
            If principal.IsInRole(WindowsBuiltInRole.PowerUser) Then
                lb.Items.Add("ist POWERUSER")
            End If
            If principal.IsInRole(WindowsBuiltInRole.User) Then
                lb.Items.Add("ist USER")
            End If
            If principal.IsInRole(WindowsBuiltInRole.SystemOperator) Then
                lb.Items.Add("ist SYSTEMOPERATOR")
            End If
            If principal.IsInRole(WindowsBuiltInRole.BackupOperator) Then
                lb.Items.Add("ist BACKUPOPERATOR")
            End If

        Catch ex As Exception
        End Try

        Try
            lb.Items.Add("")
            If My.Computer.Network.IsAvailable Then
                ' Lists every address for this host's name. Only link-local IPv6 addresses get the
                ' IPV6 label; all others get the IPV4 label.
                Dim addr As System.Net.IPAddress() = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList
                For Each anIPadr As System.Net.IPAddress In addr
                    If anIPadr.IsIPv6LinkLocal = True Then
                        lb.Items.Add("Netzwerk IPV6 = " & anIPadr.ToString)
                    Else
                        lb.Items.Add("Netzwerk IPV4 = " & anIPadr.ToString)
                    End If
                Next
            Else
                lb.Items.Add("kein Netzwerk aktiv")
            End If

        Catch ex As Exception
        End Try

    End Function
#End Region
#End Region

End Module
