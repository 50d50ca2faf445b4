''' <summary>
''' Gathers diagnostic information about the installation and either mails it or shows it.
''' Diagnostic_InstallationAnalysis writes a text report to the file named by
''' GetZenneliaStatusFilename. The report covers paths, folder access rights, system and framework
''' data, drives, licence data and file versions. It then closes the report and opens it with its
''' associated application. Diagnostic_MailToZennelia takes the client number from the licence file
''' for the mail subject and runs the analysis first if no report exists yet. It then zips the
''' report with whichever log, licence and INI files exist and attaches the zip to a mail.
''' Diagnostic_ShowLogFiles opens the logs it finds in Notepad. Every use of the licence API follows
''' the order Open, queries, Close, and queries run only after Open returned 0.
''' </summary>
Module diagnostic

    Public Sub Diagnostic_MailToZennelia()

        Dim oMail As New Zennelia.API.Mail
        Dim sBody As String
        Dim sSub As String
        Dim iNumber As Integer
        Dim sLicFileName = IO.Path.Combine(GetProgramPath(False), "FLDISK.BIN")
        iNumber = Zennelia.API.FLDisk.Open(sLicFileName)
        Dim sFileName As String

        ' Placeholder suffix for the mail subject, kept when Open fails. When Open returned 0 it
        ' is replaced by the client number, and the licence file is closed again before the
        ' licence API is used anywhere else.
        sSub = "*********"
        If iNumber = 0 Then
            sSub = Zennelia.API.FLDisk.ClientNumber()
            Zennelia.API.FLDisk.Close()
        Else
            MsgBox(My.Resources.Resources.RunTimeLicenceNotFound)
        End If

        ' **************************************************
        ' Liste der zu versendenden Files erstellen
        ' **************************************************

        Dim oZip As New C1.C1Zip.C1ZipFile(IO.Path.Combine(GetUserPath(True), "ZenneliaDiagnostic.zip"), True)

        ' With no report on disk, the full analysis runs first, and that also opens the report on
        ' screen. GetZenneliaStatusFilename may return Nothing; File.Exists then gives False, so
        ' the report is left out of the zip.
        sFileName = GetZenneliaStatusFilename()
        If Not IO.File.Exists(sFileName) Then
            Diagnostic_InstallationAnalysis()
        End If
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        ' From here on, each file goes into the zip only if it exists, and missing ones are
        ' skipped without notice. Program-folder files come first, then the licence archive from
        ' the base folder, then the user-folder logs and INI files.
        sFileName = IO.Path.Combine(GetProgramPath(False), "JalbeRa.log")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetProgramPath(False), "ZenneliaSetup.log")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetProgramPath(False), "ZenneliaConfig.log")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetProgramPath(False), "FLDisk.BIN")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetBasePath(True), "FLDisk.FLZ")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetProgramPath(False), "FLKeys.INI")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetUserPath(True), "DBReport.LOG")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetUserPath(True), "DBHistory.LOG")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetUserPath(True), "DBHistory.INI")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetUserPath(True), "DocMan.INI")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        sFileName = IO.Path.Combine(GetUserPath(True), "FCC.Log")
        If IO.File.Exists(sFileName) Then oZip.Entries.Add(sFileName)

        ' The zip is attached by its path only after all entries have been added.
        oMail.Attach(oZip.FileName)

        oMail.AddRecip("Zennelia Service Team", "service@support.example", False)

        sBody = ""
        sBody &= My.Resources.Resources.DiagnosticCustomComputer & vbCrLf & vbCrLf
        sBody &= My.Resources.Resources.AdditionRemarks & vbCrLf & vbCrLf

        ' The subject is a localized prefix followed by the client number or the asterisks. The
        ' body is two localized text blocks, each followed by a blank line.
        oMail.Send(My.Resources.Resources.DiagnosticForCustom & sSub, sBody, 9)

    End Sub

    Public Sub Diagnostic_ShowLogFiles()

        Dim i As Integer
        Dim sFolder As String
        Dim sFileName As String

        ' i counts the files actually opened. If it is still 0 after all checks, a not-found
        ' message is shown instead.
        sFolder = m_PathProgram
        i = 0

        ' Looked up whatever the case of the name on disk, so "zenneliasetup.log" is found as
        ' well. If no file matches, the combined path fails the Exists check.
        sFileName = FileOfAnyCase(sFolder, "ZenneliaSetup.Log")
        If IO.File.Exists(sFileName) Then
            Call ShowDataWithNotepad(sFileName)
            i += 1
        End If

        sFileName = FileOfAnyCase(sFolder, "JalbeRa.Log")
        If IO.File.Exists(sFileName) Then
            Call ShowDataWithNotepad(sFileName)
            i += 1
        End If

        sFileName = FileOfAnyCase(sFolder, "ZenneliaConfig.Log")
        If IO.File.Exists(sFileName) Then
            Call ShowDataWithNotepad(sFileName)
            i += 1
        End If

        ' Only the user path is checked here, not the temp fallback used by
        ' GetZenneliaStatusFilename.
        sFileName = FileOfAnyCase(GetUserPath(True), "ZenneliaStatus.txt")
        If IO.File.Exists(sFileName) Then
            Call ShowDataWithNotepad(sFileName)
            i += 1
        End If

        If i = 0 Then
            Dim frm As New frmMessage
            frm.ShowMessage(My.Resources.Resources.LogFilesNotFound, 2)
        End If

    End Sub


    ''' <summary>The file of that name in the folder whatever the case of its letters, else the name in the folder.</summary>
    Private Function FileOfAnyCase(ByVal folder As String, ByVal name As String) As String
        ' Lists every file in the folder and compares lower-cased names; the first match gives its
        ' full path. If(x, y) returns y only when x is Nothing. Example: with "JALBERA.LOG" on
        ' disk, asking for "JalbeRa.Log" returns folder\JALBERA.LOG; with no match it returns
        ' folder\JalbeRa.Log.
        Return If(IO.Directory.GetFiles(folder).FirstOrDefault(Function(f) LCase(IO.Path.GetFileName(f)) = LCase(name)), IO.Path.Combine(folder, name))
    End Function

    Private Function GetZenneliaStatusFilename() As String

        ' The user path wins and the temp path is the fallback. If neither is set, the user sees a
        ' message and callers get Nothing.
        If GetUserPath(True) IsNot Nothing Then
            Return IO.Path.Combine(GetUserPath(True), "ZenneliaStatus.TXT")
        ElseIf GetTempPath(True) IsNot Nothing Then
            Return IO.Path.Combine(GetTempPath(True), "ZenneliaStatus.TXT")
        Else
            MsgBox("User Path not found")
            Return Nothing
        End If

    End Function

    Public Sub Diagnostic_InstallationAnalysis()

        Dim d As System.IO.DriveInfo
        Dim dr As System.IO.DriveInfo()
        Dim iFreeDisk As Long
        Dim iTotalSize As Long
        Dim sPathStatus As String = GetZenneliaStatusFilename()

        Dim m_SW As System.IO.StreamWriter = Nothing
        Try
            ' False means overwrite, so each run replaces the previous report. If the writer
            ' cannot be created (Nothing path, missing folder, no rights), the analysis ends
            ' without a report and without setting m_AnalysisDone.
            m_SW = New System.IO.StreamWriter(sPathStatus, False)
        Catch ex As Exception
            ' Error
        End Try

        If m_SW Is Nothing Then Exit Sub
        Try

        m_SW.WriteLine("System Protocol created at " & Date.Now.ToString)
        HorizontalLine(m_SW, "=")
        m_SW.WriteLine("Zennelia System Settings")
        HorizontalLine(m_SW, "-")
        m_SW.WriteLine("Programs  : " & GlobalFunctions.GetProgramPath(False))
        m_SW.WriteLine("Root      : " & GlobalFunctions.GetRootPath(True))
        m_SW.WriteLine("Base      : " & GlobalFunctions.GetBasePathLM())
        m_SW.WriteLine("User      : " & GlobalFunctions.GetUserPathLM())
        m_SW.WriteLine("Temp      : " & GlobalFunctions.GetTempPathLM())
        m_SW.WriteLine("Base/CU   : " & GlobalFunctions.GetBasePathCU())
        m_SW.WriteLine("User/CU   : " & GlobalFunctions.GetUserPathCU())
        m_SW.WriteLine("Temp/CU   : " & GlobalFunctions.GetTempPathCU())
        m_SW.WriteLine("Data/CU   : " & GlobalFunctions.GetDataPathCU())
        m_SW.WriteLine("Service   : " & GlobalFunctions.GetZenneliaServicePath())
        m_SW.WriteLine("Default   : " & GlobalFunctions.GetValidDataPath())
        m_SW.WriteLine("Install   : " & GlobalFunctions.GetJalbeRaationEnviromentPath())

        m_SW.WriteLine("")

        m_SW.WriteLine("Access Rights to Zennelia Folders")
        HorizontalLine(m_SW, "-")
        WriteAccessRights(m_SW)

        m_SW.WriteLine("")

        m_SW.WriteLine("General System Information")
        HorizontalLine(m_SW, "-")
        m_SW.WriteLine("Machinename               : " & System.Environment.MachineName.ToString)
        m_SW.WriteLine("Username                  : " & GlobalFunctions.GetUserName)
        m_SW.WriteLine("Operating System          : " & Environment.OSVersion.ToString())
        m_SW.WriteLine("Operating System Name     : " & My.Computer.Info.OSFullName)
        m_SW.WriteLine("Operating System Version  : " & My.Computer.Info.OSVersion)
        m_SW.WriteLine("Operating System Platform : " & System.Environment.OSVersion.Platform.ToString)
        m_SW.WriteLine("Service Pack              : " & Environment.OSVersion.ServicePack.ToString())
        m_SW.WriteLine("CLR Version               : " & System.Environment.Version.ToString)
        m_SW.WriteLine("Available Physical Memory : " & My.Computer.Info.AvailablePhysicalMemory.ToString)
        m_SW.WriteLine("Total Physical Memory     : " & My.Computer.Info.TotalPhysicalMemory.ToString)
        m_SW.WriteLine("Installed Culture         : " & My.Computer.Info.InstalledUICulture.ToString)
        m_SW.WriteLine("Network                   : " & My.Computer.Network.IsAvailable.ToString)
        m_SW.WriteLine("Local Time                : " & My.Computer.Clock.LocalTime.ToString)

        m_SW.WriteLine("")

        m_SW.WriteLine("Framework Versions")
        HorizontalLine(m_SW, "-")
        WriteFrameWorkVersions(m_SW)

        m_SW.WriteLine("")

        m_SW.WriteLine("System Folder Paths")
        HorizontalLine(m_SW, "-")
        m_SW.WriteLine("Common Application Data   : " & system.environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
        m_SW.WriteLine("Program Files             : " & system.environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
        m_SW.WriteLine("Startmenu                 : " & system.environment.GetFolderPath(Environment.SpecialFolder.StartMenu))
        m_SW.WriteLine("Desktop                   : " & system.environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        m_SW.WriteLine("System                    : " & system.environment.GetFolderPath(Environment.SpecialFolder.System))

        m_SW.WriteLine("")

        m_SW.WriteLine("Current Drive Information")
        HorizontalLine(m_SW, "-")
        dr = System.IO.DriveInfo.GetDrives()
        For Each d In dr
            ' Pads the drive type name to 12 characters so the tab columns line up. Example:
            ' "Fixed" (5 characters) gets 7 spaces; names of 12 or more characters get none.
            Dim iLen As Integer = System.Math.Max(12 - d.DriveType.ToString().Length, 0)
            Dim sDrive = d.DriveType.ToString() & StrDup(iLen, " ")
            If d.IsReady = True Then
                ' Bytes to megabytes, with CInt rounding. Example: 10,737,418,240 bytes / 1024 /
                ' 1024 = 10240, printed as "10,240 MB" under an English culture. A value of 0
                ' prints as " MB", because "#" shows nothing for zero.
                iFreeDisk = CInt(CDbl(d.AvailableFreeSpace) / 1024 / 1024)
                iTotalSize = CInt(CDbl(d.TotalSize) / 1024 / 1024)
                m_SW.WriteLine(sDrive & vbTab & d.Name.ToString() & vbTab & iFreeDisk.ToString("#,#,# MB") & vbTab & iTotalSize.ToString("#,#,# MB"))
            Else
                m_SW.WriteLine(sDrive & vbTab & d.Name.ToString() & " not ready")
            End If
        Next d

        m_SW.WriteLine("")
        m_SW.WriteLine(My.Resources.Resources.ContentsOfLicenceFileFLDISKBIN)
        HorizontalLine(m_SW, "-")
        Call WriteLicenceInfo(m_SW)
        m_SW.WriteLine("")

        m_SW.WriteLine(My.Resources.Resources.InstalledPrograms)
        HorizontalLine(m_SW, "-")
        Call WriteFileInfo(m_SW, GetProgramPath(False), "*.EXE")
        m_SW.WriteLine("")

        m_SW.WriteLine(My.Resources.Resources.InstalledLibrariesDLL)
        HorizontalLine(m_SW, "-")
        Call WriteFileInfo(m_SW, GetProgramPath(False), "*.DLL")
        m_SW.WriteLine("")

        m_SW.WriteLine(My.Resources.Resources.InstalledLibrariesOCX)
        HorizontalLine(m_SW, "-")
        Call WriteFileInfo(m_SW, GetProgramPath(False), "*.OCX")
        m_SW.WriteLine("")

        m_SW.WriteLine(My.Resources.Resources.InstalledServiceFunctions)
        HorizontalLine(m_SW, "-")
        Call WriteFileInfo(m_SW, GetZenneliaServicePath, "*.*")
        Catch ex As Exception
            ' A failure in any section writes only its message and skips the rest of the sections,
            ' so a partial report ends with the exception text.
            m_SW.WriteLine(ex.Message)
        Finally
            ' Closing here makes sure the report is complete on disk before it is opened below or
            ' zipped by the mail routine.
            m_SW.Close()
        End Try

        ' File im Editor anzeigen: the .TXT opens with its associated program.
        ShowWindowsDataWithApplication(GetZenneliaStatusFilename())

        ' Set after every run that opened the report, even when a section ended in an exception.
        m_AnalysisDone = True

    End Sub


    Private Function WriteFrameWorkVersions(ByVal wr As IO.StreamWriter) As Int32

        Dim List As New List(Of String)

        ' GetInstalledFrameWorkVersions fills the list, and each entry becomes one line of the
        ' report.
        Call GetInstalledFrameWorkVersions(List, True)

        Dim s As String
        For Each s In List
            wr.WriteLine(s)
        Next

    End Function

    Private Sub WriteFileInfo(ByVal wr As IO.StreamWriter, ByVal folder As String, ByVal search As String)

        ' Only the top folder is searched, names matched whatever their case. GetFiles throws
        ' when the folder does not exist.
        Dim files() As String = IO.Directory.GetFiles(folder).Where(Function(f) LCase(f) Like LCase(search)).ToArray()
        Dim fs As IO.FileInfo
        Dim sSize As String
        Dim sVersion As String
        Dim sName As String
        Dim iLen As Integer
        Dim fVerInfo As FileVersionInfo

        For Each s As String In files
            fs = New IO.FileInfo(s)
            fVerInfo = FileVersionInfo.GetVersionInfo(s)
            ' Pads the name with dots so the date column lines up. Example: "App.exe" (7
            ' characters) becomes "App.exe " plus 33 dots; names of 40 or more characters get no
            ' dots.
            iLen = System.Math.Max(40 - fs.Name.Length, 0)
            sName = fs.Name & " " & StrDup(iLen, ".")
            If fVerInfo.FileVersion Is Nothing Then
                sVersion = "no Version"
            Else
                sVersion = fVerInfo.FileVersion.ToString
                sVersion = sVersion.Replace(",", ".")
                sVersion = sVersion.Replace(" ", "")
            End If
            ' Formats the size with group separators and right-aligns it to 10 characters.
            ' Example: 1234567 becomes "1,234,567" (9 characters) with 1 leading space. A
            ' zero-length file gives "" and 10 spaces.
            sSize = (fs.Length).ToString("#,#,#")
            iLen = System.Math.Max(10 - sSize.Length, 0)
            sSize = StrDup(iLen, " ") & sSize
            wr.WriteLine(sName & vbTab & fs.LastWriteTime.ToString & vbTab & sSize & vbTab & sVersion)
        Next

    End Sub

    Private Function WriteGACInfo(ByVal wr As IO.StreamWriter) As Long

        Static boolInit = True

        Dim iLen As Integer
        Dim gacUtility As Process = New Process()
        Dim s, sName, sVersion As String
        Dim a(), b() As String

        gacUtility.StartInfo.FileName = GetGACUtility()

        ' If the utility path returned by GetGACUtility does not exist, nothing is written and the
        ' function returns its default of 0.
        If (IO.File.Exists(gacUtility.StartInfo.FileName) = False) Then
            Exit Function
        End If

        gacUtility.StartInfo.Arguments = "/l"
        gacUtility.StartInfo.RedirectStandardOutput = True
        gacUtility.StartInfo.CreateNoWindow = True
        gacUtility.StartInfo.UseShellExecute = False
        gacUtility.Start()

        ' Get a StreamReader class that can be used to read the output stream.
        Dim myStreamReader As System.IO.StreamReader = gacUtility.StandardOutput
        ' All output is read before the process object is closed, which needs the redirect and
        ' UseShellExecute = False set above.
        s = myStreamReader.ReadToEnd()
        gacUtility.Close()
        myStreamReader.Close()


        a = s.Split(vbCrLf)

        For Each s In a
            b = s.Split(",")
            iLen = System.Math.Max(60 - b(0).Length, 0)
            sName = b(0) & StrDup(iLen, ".")
            wr.Write(sName)
            If b.Length > 1 Then
                sVersion = b(1).Replace("Version=", "")
                sVersion = sVersion.Replace(vbLf, "")
                wr.WriteLine(vbTab & sVersion)
            Else
                wr.WriteLine("")
            End If
        Next

    End Function

    Private Sub WriteLicenceInfo(ByVal wr As IO.StreamWriter)

        Dim i As Integer
        Dim s As String
        Dim sLicFileName = IO.Path.Combine(GetProgramPath(False), "FLDisk.BIN")

        ' Prüfen OB die Lizenzdatei vorhanden ist
        If IO.File.Exists(sLicFileName) Then
            Dim x = Zennelia.API.FLDisk.Open(sLicFileName)
            ' 0 means the licence file was opened. Any other result, or a missing file, writes one
            ' explanatory line and skips all licence queries.
            If x = 0 Then
            Else
                wr.WriteLine("No Licence Information available - open licencefile failed")
                Exit Sub
            End If
        Else
            wr.WriteLine("No Licence Information available - licencefile not found")
            Exit Sub
        End If

        ' All queries must run between Open and Close. The value from BuildDate is the one printed
        ' on the "expires on" line.
        i = Zennelia.API.FLDisk.CountLicenses()
        s = Zennelia.API.FLDisk.BuildDate()

        wr.WriteLine("Licence File for <" & Zennelia.API.FLDisk.ClientName() & ">")
        wr.WriteLine("Licence for custom number <" & Zennelia.API.FLDisk.ClientNumber().ToString() & ">")

        If Zennelia.API.FLDisk.IsSSV() > 0 Then
            wr.WriteLine("Software Service is active")
        Else
            wr.WriteLine("No Software Service")
        End If

        wr.WriteLine("Your Licence expires on <" & s & ">")
        wr.WriteLine("You have <" & i.ToString() & "> licenced Computers")
        wr.WriteLine("You have <" & Zennelia.API.FLDisk.ProgramCount().ToString() & "> licenced Programs.")

        wr.WriteLine("Detailed further Information are sent with Licencefile FLDisk.FLZ")
        ' Closed only on the success path, after the last query.
        Zennelia.API.FLDisk.Close()

    End Sub

    Private Function GetCustomNumber() As Integer

        Dim sLicFileName = IO.Path.Combine(GetProgramPath(False), "FLDisk.BIN")
        ' Prüfen OB die Lizenzdatei vorhanden ist
        If IO.File.Exists(sLicFileName) Then
            Dim x = Zennelia.API.FLDisk.Open(sLicFileName)
            ' CInt turns the client number string into the result, e.g. "10452" gives 10452. When
            ' Open fails, no Return runs and the function yields Integer's default of 0, the same
            ' as for a missing file.
            If x = 0 Then
                Dim sNumber As String = Zennelia.API.FLDisk.ClientNumber()
                Zennelia.API.FLDisk.Close()
                Return CInt(sNumber)
            End If
        Else
            Return 0
        End If

    End Function

    Private Sub WriteAccessRights(ByVal wr As IO.StreamWriter)

        Dim s As String

        ' Probes the base, user, temp, data and program folders in turn and writes one line for
        ' each.
        s = AccessRightsForFolder(GetBasePath(True))
        wr.WriteLine("Base     : " & s)

        s = AccessRightsForFolder(GetUserPath(True))
        wr.WriteLine("User     : " & s)

        s = AccessRightsForFolder(GlobalFunctions.GetTempPath(True))
        wr.WriteLine("Temp     : " & s)

        s = AccessRightsForFolder(GetDataPath(True))
        wr.WriteLine("Data     : " & s)

        s = AccessRightsForFolder(GetProgramPath(False))
        wr.WriteLine("Programs : " & s)

    End Sub

    Private Function AccessRightsForFolder(ByVal path As String) As String

        ' A missing folder is reported as text, so the report still gets a line for it.
        If System.IO.Directory.Exists(path) = False Then
            Return "Directory Not Found"
        Else
            Return AccessRightsWithTry(path)
        End If

    End Function


    Private Function AccessRightsWithTry(ByVal path As String) As String

        If System.IO.Directory.Exists(path) = False Then
            Return "Directory Not Found"
        End If

        Dim sRet As String
        Dim sDir, sDir2 As String
        Dim sFile As String

        sDir = IO.Path.Combine(path, "$$ZenneliaTestDir")
        ' sDir is already rooted, so Path.Combine returns it unchanged and sDir2 ends up as
        ' path\$$ZenneliaTestDir\$$ZenneliaTestFile, a file inside the test folder.
        sDir2 = IO.Path.Combine(path, sDir)
        sDir2 = IO.Path.Combine(sDir2, "$$ZenneliaTestFile")
        sFile = IO.Path.Combine(path, "$$ZenneliaTestFile")

        ' Builds a slash-separated summary. Example for full access:
        ' "Directory/List/Create/Delete/Files/Write/Delete". A folder that can be listed but not
        ' written gives "Directory/List/NoCreate/NoDelete/Files/NoWrite/Delete".
        sRet = "Directory"

        Try
            Dim directories() As String = System.IO.Directory.GetDirectories(path)
            Dim files() As String = System.IO.Directory.GetFiles(path)
            sRet &= "/List"
        Catch ex As Exception
            sRet &= "/NoAccess"
        End Try

        Try
            ' /Create is reported only if both the test folder and a file inside it could be made.
            System.IO.Directory.CreateDirectory(sDir)
            Dim f As System.IO.FileStream = IO.File.Create(sDir2)
            f.Close()
            sRet &= "/Create"
        Catch ex As Exception
            sRet &= "/NoCreate"
        End Try

        Try
            ' Recursive delete removes the test folder and its file. If the folder was never
            ' created, Delete throws and "/NoDelete" is appended.
            System.IO.Directory.Delete(sDir, True)
            sRet &= "/Delete"
        Catch ex As Exception
            sRet &= "/NoDelete"
        End Try

        sRet &= "/Files"

        Try
            ' /Write needs create, close and delete of the test file all to succeed in this one
            ' block.
            Dim f As IO.FileStream = IO.File.Create(sFile)
            f.Close()
            IO.File.Delete(sFile)
            sRet &= "/Write"
        Catch ex As Exception
            sRet &= "/NoWrite"
        End Try

        Try
            ' File.Delete does not throw for a missing file. So this step reports "/Delete" even
            ' when the file was already removed above or never created.
            IO.File.Delete(sFile)
            sRet &= "/Delete"
        Catch ex As Exception
            sRet &= "/NoDelete"
        End Try

        Return sRet

    End Function

End Module
