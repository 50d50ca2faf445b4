Imports Microsoft.Win32

''' <summary>
''' Starts the configuration: /u (or Uninstall=1, which UnInstallZennelia sets) the uninstall dialog,
''' the network client file __$$Zennelia_Network_Client.txt the client installation, anything else
''' the full dialog (Basis reads "-a" itself).
''' </summary>
Module Start
    Private Const DirectoriesKey As String = "HKEY_LOCAL_MACHINE\Software\Valsatec + Beldevan GmbH\Globals\Directories"

    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Dim argument As String = If(args.Length > 0, args(0), "")

        If argument.ToLower = "/u" OrElse CInt(Registry.GetValue(DirectoriesKey, "Uninstall", 0)) = 1 Then
            Registry.SetValue(DirectoriesKey, "Uninstall", 0)
            TorleLix.Zugriff.UninstallDialog()
        ElseIf File.Exists(argument) Then
            ' Lines "programs;<path>" and "root;<path>", written by the server's basic installation.
            Dim paths As New Dictionary(Of String, String)
            For Each line As String In File.ReadAllLines(argument)
                Dim parts() As String = line.Split(";"c)
                If parts.Length = 2 Then paths(parts(0).ToLower) = parts(1)
            Next
            Dim root As String = paths("root")
            TorleLix.Zugriff.ZenneliaClientRegistrySetValues(paths("programs"), root,
                Path.Combine(Path.Combine(root, "User"), Environment.UserName), Path.Combine(root, "Tmp"))
            TorleLix.Zugriff.ClientInstallation()
        Else
            TorleLix.Zugriff.FullDialog()
        End If
    End Sub
End Module
