' Collects entry points in one module. Most members open a configuration, installation, uninstall
' or licence dialog modally and dispose it when it closes. The others pass straight through to
' Basis, licence, ServiceFunctions, GlobalFunctions or the ServerInfo registry wrapper. Each
' server getter creates its own ServerInfo and reads the registry again, so every call returns
' current values, but separate calls are not read together. The GAC routine registers assemblies
' found in the process's working directory.
Imports FL.Tools
Imports System.IO
Imports System.ServiceProcess

''' <summary>
''' Zugriff auf FLTools und FLServeraccess
''' </summary>
''' <remarks>Erfüllung Tool Aktion und Installation Aktion</remarks>
Public Module Zugriff
    ''' <summary>
    ''' Each dialog is created inside Using, so its resources are released as soon as ShowDialog
    ''' returns.
    ''' </summary>
    Public Sub UninstallDialog()
        Using frmDeInstall = New TorleLix.frmDeInstall
            frmDeInstall.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Only shows a fixed message box and opens no dialog.
    ''' </summary>
    Public Sub FullDialog2()

        MsgBox("nur zum test")

    End Sub
    ''' <summary>Vollständiger Konfigurationsdialog</summary>
    Public Sub FullDialog()
        Using frmConfiguration As New frmDialogFull
            frmConfiguration.ShowDialog()
        End Using

    End Sub
    ''' <summary>Basisdialog für Configuration von Zennelia</summary>
    Public Sub DialogBasis()
        Using frmDialogBasis As New frmDialogBasis
            frmDialogBasis.ShowDialog()
        End Using
    End Sub
    ''' <summary>Dialog für Server Konfiguration</summary>
    Public Sub DialogServer()
        Using frmDialogServer As New frmDialogServer
            frmDialogServer.ShowDialog()
        End Using
    End Sub

    ''' <summary>Client Installationsdialog</summary>
    Public Function ClientInstallation() As System.Windows.Forms.DialogResult
        ' The DialogResult is evaluated before the Using block disposes the form, so callers still
        ' receive the user's choice.
        Using frmClientInstall As New frmClientInstall
            Return frmClientInstall.ShowDialog()
        End Using
    End Function

    Public Sub DialogLicenceManager()

        Using frmLicenceManager As New frmLicenceManager
            frmLicenceManager.ShowDialog()
        End Using


    End Sub

    ''' <summary>Basis Initialisation neue Installation</summary>
    Public Sub BasisInit2()
        ' Runs the basic installation with register set to 1 and a new ListBox that is never
        ' placed on a form, so the log lines written to it are never displayed.
        Dim _messageBox As New ListBox
        Basis.BasicInstallation(_messageBox, 1)
    End Sub
    ''' <summary>Basis Initialisation neue Installation</summary>
    ''' <param name="mbox">Protokollausgabe</param>
    ''' <remarks>Darzustellen sind: variante Pfade zu HOME VERSION, ... </remarks>
    Public Sub BasisInit(ByVal mbox As ListBox, Optional ByVal register As Integer = 0)
        Basis.BasicInstallation(mbox, register)
    End Sub

    Public Function UpdateLicence() As String
        Return licence.SSVUpdate()
    End Function

    Public Sub LicenceManager()
        ' Opens the same form as DialogLicenceManager.
        Using frmLicence As New frmLicenceManager
            frmLicence.ShowDialog()
        End Using
    End Sub
    ''' <summary>Server Check lokale Serveradressierung</summary>
    ''' <param name="mbox">Protokollausgabe</param>
    ''' <param name="serverName">Serveradresse</param>
    ''' <returns>Ergebnis des Serverchecks per eServerCheck</returns>
    Public Function CheckServer(ByVal mbox As ListBox, ByVal serverName As String) As Integer
        Return ServiceFunctions.CheckServerResponse(mbox, serverName)
    End Function
    ''' <summary>aktuellen Servernamen</summary>
    Public Function GetCurrentServerName() As String

        ' Each getter repeats the same ServerInfo(False) plus GetRegistry sequence and differs
        ' only in the field it returns.
        Dim serverinfo As New ServerInfo(False)

        serverinfo.GetRegistry()

        Return serverinfo.name

    End Function

    Public Function GetCurrentServerLocal() As Integer

        Dim serverinfo As New ServerInfo(False)

        serverinfo.GetRegistry()

        Return serverinfo.localComputer

    End Function

    Public Function GetCurrentServerAliasStatus() As Integer

        Dim serverinfo As New ServerInfo(False)

        serverinfo.GetRegistry()

        Return serverinfo.useAlias

    End Function

    Public Function GetCurrentServerAliasName() As String

        Dim serverinfo As New ServerInfo(False)

        serverinfo.GetRegistry()

        Return serverinfo.aliasName

    End Function

    Public Function SetServerAccessConfiguration(ByVal servername As String) As Integer
        ' Writes the same value to name and publicName and sets localComputer to 0. Fields not
        ' assigned here keep whatever the ServerInfo(False) constructor gives them, and the result
        ' of SetRegistry is returned unchanged.
        Dim serverinfo As New ServerInfo(False)
        serverinfo.name = servername
        serverinfo.publicName = servername
        serverinfo.localComputer = 0
        Return serverinfo.SetRegistry()
    End Function
    ''' <summary>Setzen der Values im Netzwerk für Client unter UserCurrentverson</summary>
    ''' <param name="programPath">Programmpfad</param>
    ''' <param name="rootPath">Rootpfad, falls keiner gesetzt</param>
    ''' <param name="userPath">Userpfad, falls keiner gesetzt</param>
    ''' <param name="tempPath">Temppfad, falls keiner gesetzt</param>
    Public Function ZenneliaClientRegistrySetValues(ByVal programPath As String, ByVal rootPath As String, ByVal userPath As String, ByVal tempPath As String) As Integer
        ' Existing root, user and temp paths take precedence, and a parameter is used only when
        ' the current value is Nothing or empty. For example, an existing root path is kept even
        ' when rootPath differs. programPath is always passed through as given.
        Dim _rootPath As String = GlobalFunctions.GetRootPath(False)
        Dim _userPath As String = GlobalFunctions.GetUserPath(False)
        Dim _tempPath As String = GlobalFunctions.GetTempPath(False)

        If String.IsNullOrEmpty(_rootPath) Then
            _rootPath = rootPath
        End If
        If String.IsNullOrEmpty(_userPath) Then
            _userPath = userPath
        End If
        If String.IsNullOrEmpty(_tempPath) Then
            _tempPath = tempPath
        End If

        Return GlobalFunctions.SetNetClientInstallation(programPath, _rootPath, _userPath, _tempPath)

    End Function
    ''' <summary>Für alle FL.?? dll und C1.? dll wird der gac Eintrag vorgenommen</summary>
    Public Function ServiceLoadToGAC() As Integer
        ' Searches Environment.CurrentDirectory, not the program path, so the files found depend
        ' on the working directory at call time. The function has no Return statement, so it
        ' yields 0.
        Dim strDirectory As String
        Dim strFiles() As String
        strDirectory = Environment.CurrentDirectory
        strFiles = Directory.GetFiles(strDirectory, "FL.*.DLL")
        LoadToGAC(strFiles)
        strFiles = Directory.GetFiles(strDirectory, "C1.*.DLL")
        LoadToGAC(strFiles)
    End Function
    ''' <summary>
    ''' Passes every file to Assembly_AddToCache with False, and an empty array does nothing.
    ''' </summary>
    Private Sub LoadToGAC(ByVal files() As String)
        For Each strFile As String In files
            GlobalFunctions.Assembly_AddToCache(strFile, False)
        Next
    End Sub

End Module
