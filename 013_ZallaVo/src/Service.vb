Imports System
Imports System.IO
Imports Microsoft.Win32
Imports FL.Tools.Base
Imports System.Windows.Forms
''' <summary>
''' Helpers for virtual store cleanup, special folders, registry reads and shell shortcuts.
''' </summary>
Module Service


    ''' <summary>
    ''' löscht VirtualStore
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CleanVirtualStore() As Integer
        ' This key lies under HKEY_CLASSES_ROOT. The whole tree is removed, and a missing key or
        ' any other error is ignored.
        Dim key As String = "VirtualStore\Machine\Software\Valsatec + Beldevan GmbH"
        Try
            Registry.ClassesRoot.DeleteSubKeyTree(key)
        Catch ex As Exception
            'fehler
        End Try

        Try
            Dim dir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            dir = System.IO.Path.Combine(dir, "VirtualStore")
            ' Folders whose names start with ZENNELIA are matched at every depth below
            ' VirtualStore. The first failing deletion ends the loop, and the remaining matches
            ' stay.
            Dim dirs() As String = System.IO.Directory.GetDirectories(dir, "ZENNELIA*", System.IO.SearchOption.AllDirectories)
            Dim str As String
            If dirs.Length > 0 Then
                For Each str In dirs
                    If Directory.Exists(str) Then Directory.Delete(str, True)
                Next
            End If
        Catch ex As Exception

        End Try

    End Function
    Public Function GetSpecialDir_User_Desktop() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    End Function

    ''' <summary>
    ''' The common desktop special folder, e.g. C:\Users\Public\Desktop, where the installer puts
    ''' its desktop links.
    ''' </summary>
    Public Function GetSpecialDir_AllUser_Desktop() As String
        Return Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.CommonDesktopdirectory)
    End Function

    Public Function GetSpecialDir_User_Programs() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
    End Function
    ''' <summary>
    ''' On major version 6 and later, the per-user roaming application data prefix is swapped for
    ''' common application data, e.g. ...\AppData\Roaming\Microsoft\Windows\Start Menu\Programs
    ''' becomes C:\ProgramData\Microsoft\Windows\Start Menu\Programs.
    ''' Earlier versions take the common programs special folder.
    ''' </summary>
    Public Function GetSpecialDir_AllUser_Programs() As String
        Dim userAppDir As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim commonAppDir As String
        Dim userProgramsDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Programs)


        commonAppDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Dim dirAll As String = userProgramsDir.Replace(userAppDir, commonAppDir)

        If CheckVista() Then
            Return dirAll
        Else
            Return Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.CommonPrograms)
        End If
    End Function

    Public Function CheckVista() As Boolean
        If Environment.OSVersion.Version.Major >= 6 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Any failure sets _StartInstallation to False, and nothing here sets it back. If the probe
    ''' folder already holds other files, deleting it fails and the result is False.
    ''' </summary>
    Public Function AdminStatus(Optional ByVal path As String = Nothing) As Boolean
        'Schreiben einer Testdatei um zu prüfen, ob das User-Konto entsprechende Rechte hat
        Dim testDir As String
        Dim dirP As String
        If String.IsNullOrEmpty(path) Then
            dirP = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Else
            dirP = path
        End If

        Try
            testDir = IO.Path.Combine(dirP, "$$FLCheck")
            IO.Directory.CreateDirectory(testDir)
            Dim testFile As String = IO.Path.Combine(testDir, "$$FLCheck.txt")
            Dim sw As New System.IO.StreamWriter(testFile)
            sw.WriteLine("Check")
            sw.Close()
            System.IO.File.Delete(testFile)
            System.IO.Directory.Delete(testDir)
            Return True
        Catch ex As Exception
            _StartInstallation = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The switch /d forces True. Otherwise the result is True only when ExePath is set and does
    ''' not contain Zennelia.Aktuell, compared without regard to case.
    ''' </summary>
    Friend Function UpdateExePathRequired() As Boolean
        'Für unabhängige Installation aber über den Dispatcher gestartet
        Dim arg As String
        Dim args As String()
        args = Environment.GetCommandLineArgs()
        For Each arg In args
            Select Case arg
                Case "/d", "/D"
                    Return True
                Case Else
            End Select
        Next
        'Prüfung ob die Servervariablen schon existieren und unvollständig sind
        Dim keyname As String = mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories
        Dim valuename As String = mC_RY_Item_ExePath
        Dim ExePath As String
        Try
            ExePath = GetRegEntry(keyname, valuename)
        Catch ex As Exception
            Return False
        End Try

        ' A missing key or value gives Nothing here, so no adjustment is asked for.
        If String.IsNullOrEmpty(ExePath) Then
            Return False
        Else
            If ExePath.ToLower.Contains(mC_ZenneliaAktuell.ToLower) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The result always ends with a backslash unless it is empty or Nothing.
    ''' </summary>
    Function GetRegEntry(ByVal keyname, ByVal valuename) As String
        'Abruf eines Registry-Eintrags mit Similification
        Dim val As String = Microsoft.Win32.Registry.GetValue(keyname, valuename, Nothing)
        Return cs(val)

    End Function
    ''' <summary>
    ''' Appends exactly one path separator when it is missing, e.g. C:\Zennelia becomes C:\Zennelia\.
    ''' Empty and Nothing are returned unchanged.
    ''' </summary>
    Public Function cs(ByVal path As String) As String
        If Not String.IsNullOrEmpty(path) Then
            If Not path.EndsWith(IO.Path.DirectorySeparatorChar) Then
                path = path & IO.Path.DirectorySeparatorChar
            End If
        End If
        Return path
    End Function

    ''' <summary>
    ''' Removes only one trailing path separator, so C:\x\\ becomes C:\x\.
    ''' </summary>
    Public Function rs(ByVal path As String) As String
        If Not String.IsNullOrEmpty(path) Then
            If path.EndsWith(IO.Path.DirectorySeparatorChar) Then
                path = path.Substring(0, path.Length - 1)
            End If
        End If
        Return path
    End Function


    Public Function ShortCutGetValues(ByVal slinkfile As String, ByRef targetfile As String, _
                                      ByRef arguments As String, ByRef description As String, ByRef workingdir As String) As Boolean
        'Abrufwerte aus Verknüpfung
        Try
            ' These are cleared first so they stay Nothing on failure. The description is not
            ' cleared and keeps the caller's value.
            targetfile = Nothing
            arguments = Nothing
            workingdir = Nothing
            If Not File.Exists(slinkfile) Then Return False
            Dim shl As New Zennelia.Common.ShellShortcut(slinkfile)
            With shl
                arguments = .Arguments
                description = .Description
                workingdir = .WorkingDirectory
                targetfile = .Path
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With Modify set, the link must already exist. Empty optional arguments leave the existing
    ''' values in place, and the icon defaults to the target at index 0.
    ''' </summary>
    Function ShortcutCreate(ByVal sLinkFile As String, ByVal sTargetFile As String, ByVal Modify As Boolean, _
Optional ByVal sArguments As String = "", Optional ByVal sDescription As String = "", _
Optional ByVal sWorkingDir As String = "", Optional ByVal sIconFile As String = "") As Boolean
        'Erzeugung einer Verknüpfung
        Dim create As Boolean
        Dim ShortcutObj As Zennelia.Common.ShellShortcut
        Dim Filenum As Short
        Try
            If Modify Then
                If Not IO.File.Exists(sLinkFile) Then
                    Return False
                Else
                    create = False
                End If
            Else
                create = True
            End If
            If create Then
                ' An empty file is written first, truncating any existing link, before the
                ' shortcut object opens the path.
                Filenum = FreeFile()
                FileOpen(Filenum, sLinkFile, OpenMode.Output)
                FileClose(Filenum)
            End If
            ShortcutObj = New Zennelia.Common.ShellShortcut(sLinkFile)
            With ShortcutObj
                If sIconFile.Length > 0 Then
                    .IconPath = sIconFile
                    .IconIndex = 0
                Else
                    .IconPath = sTargetFile
                    .IconIndex = 0
                End If
                If sArguments.Length > 0 Then
                    .Arguments = sArguments
                End If
                If sDescription.Length > 0 Then
                    .Description = sDescription
                End If
                If sWorkingDir.Length > 0 Then
                    .WorkingDirectory = sWorkingDir
                End If
                .Path = sTargetFile
                .Save()
            End With
            Return True
        Catch ex As Exception
            ' The link file is deleted on failure only when it was created here.
            If create AndAlso File.Exists(sLinkFile) Then
                File.Delete(sLinkFile)
            End If
            Return False
        End Try
    End Function

End Module
