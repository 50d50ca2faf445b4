' Startup dispatcher for the installation tools. Main requires administrator rights, clears
' virtualized registry and folder leftovers, and may refresh the licence. It shows the adaptation
' dialog when Service.UpdateExePathRequired asks for it, then starts the installer or the
' configuration program according to the command-line switches. The constants build the registry
' key paths and folder names used by the helpers in Service, and the public fields hold path and
' move state shared through the module.
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports TorleLix

Module Main
    Public Const mC_RY_Key_HKLM As String = "HKEY_LOCAL_MACHINE"
    Public Const mC_RY_Key_HKCU As String = "HKEY_CURRENT_USER"
    Public Const mC_RY_Key_Zennelia As String = "Valsatec + Beldevan GmbH"
    Public Const mC_RY_Key_Software_Zennelia As String = "Software\" & mC_RY_Key_Zennelia

    'Schlüssel Globals
    Public Const mC_RY_Key_Globals As String = "Globals"
    Public Const mC_RY_Key_ZenneliaGlobals As String = mC_RY_Key_Software_Zennelia & "\" & mC_RY_Key_Globals

    'Schlüssel Directories 
    Public Const mC_RY_Key_Directories As String = "Directories"
    ''' <summary>
    ''' Resolves to Software\&lt;vendor key&gt;\Globals\Directories. UpdateExePathRequired prefixes
    ''' it with HKEY_LOCAL_MACHINE to read the ExePath value.
    ''' </summary>
    Public Const mc_RY_Key_ZenneliaDirectories As String = mC_RY_Key_ZenneliaGlobals & "\" & mC_RY_Key_Directories

    Public Const mC_RY_Key_Backup As String = "Backup"
    Public Const mC_RY_Key_Server As String = "Server"

    'Der Schlüssel "ServerLocal" unter "Directories" wird im Normalfall nicht versehene Einträge des Strings in
    'HKLM\Software\Valsatec + Beldevan GmbH\Globals\Directories überschreiben
    Public Const mC_RY_Key_ServerOnly As String = "ServerLocal"
    Public Const mC_RY_Item_RootPath As String = "RootPath"
    Public Const mC_RY_Item_ExePath As String = "ExePath"
    Public Const mC_RY_Item_UserPath As String = "UserPath"
    Public Const mC_RY_Item_BasePath As String = "BasePath"
    Public Const mC_RY_Item_DataPath As String = "DataPath"
    Public Const mC_RY_Item_TempPath As String = "TmpPath"
    Public Const mC_RY_Item_ShellPath As String = "ShellPath"

    Public Const mC_Folder_Base As String = "Basis"
    Public Const mC_Folder_Data As String = "Daten"
    Public Const mC_Folder_User As String = "User"
    Public Const mC_Folder_Temp As String = "Tmp"
    Public Const mC_Folder_ZenneliaStatik As String = "ZenneliaStatik"
    Public Const mC_ZenneliaAktuell As String = "Zennelia.Aktuell"
    Public Const mc_RefFileName As String = "FileListZennelia.txt"
    Public Const mc_LogFileName As String = "FileAdaptation.txt"
    Public _exePath As String
    Public _exePathZenneliaAktuell As String
    Public _userPath As String
    Public _basePath As String
    Public _rootPath As String
    ''' <summary>
    ''' Declared without initializers, so all four start at 0, like the matching Save fields.
    ''' </summary>
    Public _moveBase, _moveTemp, _moveUser, _movePrograms As Integer
    Public _moveBaseSave As Integer = 0
    Public _moveTempSave As Integer = 0
    Public _moveUserSave As Integer = 0
    Public _moveProgramsSave As Integer = 0
    Public _cu_userPath As String
    Public _cu_exePath As String
    Public _cu_tempPath As String
    Public _cu_DataPath As String
    Public _checkListFiles As List(Of String)

    Public _AdminStatus As Boolean

    Public _zenneliaDataRoot As String
    Public _pathUserNeu As String
    Public _pathTempNeu As String
    Public _pathBaseNeu As String
    Public _testMode As Boolean
    Public _ZenneliaLogFile As String
    ''' <summary>
    ''' A separator of 100 dashes.
    ''' </summary>
    Public _line As String = StrDup(100, "-")
    Public _StartInstallation As Boolean = True

    <STAThread()> _
    Sub Main()
        ' This check runs before anything else. A failed check, including an exception inside
        ' IsUserAdmin, ends the process with exit code 0.
        If Not IsUserAdmin() Then
            MsgBox(My.Resources.NoAdminRights)
            Environment.Exit(0)
        End If

        ' Runs only once rights are confirmed, because it deletes under HKEY_CLASSES_ROOT and in
        ' the user's VirtualStore. Its errors are swallowed.
        Call CleanVirtualStore()

        Application.EnableVisualStyles()
        Dim args As String()
        args = Environment.GetCommandLineArgs()
        Dim li As Integer = 0

        Try
            ' A missing key makes GetValue return the default 0. A value that cannot become an
            ' Integer throws, is ignored here, and li stays 0.
            li = Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001", "Zennelia", 0)
        Catch ex As Exception
        End Try

        Try
            Dim commonAppdata As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            commonAppdata = System.IO.Path.Combine(commonAppdata, "Zennelia", "DBSSV.CCR")
            ' Or evaluates both sides. The licence update runs when either the marker file exists
            ' or the registry value is positive.
            If System.IO.File.Exists(commonAppdata) Or li > 0 Then
                TorleLix.Zugriff.UpdateLicence()
            End If
        Catch ex As Exception
        End Try
        Dim arg As String
        ' This is True when /d is passed, or when ExePath is set but lacks Zennelia.Aktuell. Any
        ' dialog result other than OK ends the program.
        If UpdateExePathRequired() Then
            Dim fiadap As New frmInstallAdaptation
            If fiadap.ShowDialog <> DialogResult.OK Then
                Environment.Exit(0)
            End If
        End If

        Dim pr As New Process

        ' The first element is the executable path, which falls into Case Else. ExitCode ends up
        ' as the value set by the last argument handled.
        For Each arg In args
            Select Case arg
                Case "/i", "/I"
                    Try
                        ' The installer is expected beside this executable. If it is missing, %s
                        ' in the message is replaced by the full path, ExitCode becomes -1, and
                        ' Exit For stops processing the remaining arguments.
                        pr.StartInfo.FileName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "JalbeRa.exe")
                        If Not File.Exists(pr.StartInfo.FileName) Then
                            Dim st As String = My.Resources.ProgramNotFound
                            MsgBox(st.Replace("%s", pr.StartInfo.FileName))
                            Environment.ExitCode = -1
                            Exit For
                        End If
                        pr.Start()
                        Environment.ExitCode = 0
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Environment.ExitCode = -1
                    End Try
                Case "/c", "/C"
                    ' Looked up next to this executable like the installer, but not checked for
                    ' existence first.
                    pr.StartInfo.FileName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "ZenneliaConfig.exe")
                    pr.Start()
                    Environment.ExitCode = 0
                Case Else
                    Environment.ExitCode = 0
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the current token is in the built-in Administrators role. Under UAC,
    ''' a non-elevated token therefore yields False.
    ''' </summary>
    Function IsUserAdmin() As Boolean
        Try
            Dim user As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim principal As New System.Security.Principal.WindowsPrincipal(user)
            Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

End Module
