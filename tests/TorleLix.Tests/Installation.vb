Imports System.Reflection

' The jobs share the configuration's global state (its modules), so they run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A Zennelia installation of the tests' own in a temp folder: program, service, backup and root
' folders, and the Directories keys in a registry of its own (HKLM under MONO_REGISTRY_PATH,
' HKCU under HOME). Mono reads both when the registry is first asked for.
Public Class Installation
    Public Const DirectoriesKey As String = "Software\Valsatec + Beldevan GmbH\Globals\Directories"
    Public Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "TorleLix.Tests." & Guid.NewGuid().ToString("N"))
    Public Shared ReadOnly Programs As String = Path.Combine(Root, "Zennelia.Aktuell")
    Public Shared ReadOnly DataRoot As String = Path.Combine(Root, "ZenneliaStatik")
    Public Shared ReadOnly UserFolder As String = Path.Combine(DataRoot, "User", Environment.UserName)

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
        Environment.SetEnvironmentVariable("HOME", Path.Combine(Root, "home"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"))
        For Each folder In {Programs, Path.Combine(Root, "Zennelia.Service"), Path.Combine(Root, "Zennelia.Backup"), UserFolder,
                            Path.Combine(DataRoot, "Basis"), Path.Combine(DataRoot, "Daten"), Path.Combine(DataRoot, "Tmp")}
            Directory.CreateDirectory(folder)
        Next
        ' The project DLLs are told apart by their sizes: FLDB900.DLL is the one in use.
        Dim mono = Path.GetDirectoryName(GetType(Object).Assembly.Location)
        File.Copy(Path.Combine(mono, "System.Drawing.dll"), Path.Combine(Programs, "FLDB9X.DLL"), True)
        File.Copy(Path.Combine(mono, "System.Drawing.dll"), Path.Combine(Programs, "FLDB900.DLL"), True)
        File.Copy(Path.Combine(mono, "System.Windows.Forms.dll"), Path.Combine(Programs, "FLDB900.900"), True)
        File.Copy(Path.Combine(mono, "System.Data.dll"), Path.Combine(Programs, "FLDB901.DLL"), True)
        File.WriteAllText(Path.Combine(Programs, "fcc.exe"), "")
        ' The Firebird folder that the basic installation sets up, and the service folder's GAC
        ' tool: the stand-ins of the Windows tools.
        Dim stubs = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(New Uri(GetType(Installation).Assembly.CodeBase).LocalPath), "..", "..", "..", "stubs"))
        File.Copy(Path.Combine(stubs, "WindowsTools", "gacutil.exe"), Path.Combine(Root, "Zennelia.Service", "gacutil.exe"))
        Dim firebird = Path.Combine(stubs, "Firebird")
        For Each file In Directory.GetFiles(firebird, "*", SearchOption.AllDirectories)
            Dim target = Path.Combine(Root, "Zennelia.Firebird", file.Substring(firebird.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            IO.File.Copy(file, target)
        Next
        Using key = Registry.LocalMachine.CreateSubKey(DirectoriesKey)
            key.SetValue("ExePath", Programs)
            key.SetValue("RootPath", DataRoot)
            key.SetValue("BasePath", Path.Combine(DataRoot, "Basis"))
            key.SetValue("UserPath", Path.Combine(DataRoot, "User"))
            key.SetValue("DataPath", Path.Combine(DataRoot, "Daten"))
            key.SetValue("TmpPath", Path.Combine(DataRoot, "Tmp"))
        End Using
    End Sub

    ' Runs action and closes each window it opens on the way (message boxes, dialogs); returns
    ' the texts of the message boxes.
    Public Shared Function CloseWindows(action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       Dim text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text IsNot Nothing Then shown.Add(CStr(text.GetValue(form))) Else shown.Add(form.GetType().Name)
                                       form.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return shown
    End Function
End Class
