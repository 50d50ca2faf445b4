Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

' Runs UnInstallZennelia's Main as its user starts it, in a registry and data folder of the test's own.
Public Class UninstallTests
    ''' <summary>
    ''' SetExePath writes ExePath under this key in HKEY_LOCAL_MACHINE, and the compiled tool reads
    ''' its Uninstall value from the same key, so Main and the tool meet in one place.
    ''' </summary>
    Private Const DirectoriesKey As String = "Software\Valsatec + Beldevan GmbH\Globals\Directories"
    ''' <summary>
    ''' A new GUID per run gives the registry, data folder and install tree a folder no earlier run
    ''' has touched.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "UnInstallZennelia.Tests." & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' A shared constructor runs before any member of the class is used, so both variables are set
    ''' before the first test touches the registry or a special folder.
    ''' </summary>
    Shared Sub New()
        ' Mono reads both once the registry or the special folder is first asked for.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"))
    End Sub

    ' Calls Main and closes each message box it shows; returns the texts shown.
    Private Shared Function RunMain() As List(Of String)
        Dim shown As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' The forms are copied to a list first, because closing one
                                   ' removes it from OpenForms while it is being walked.
                                   For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' A Windows Forms Timer ticks only while a message loop
                                       ' runs, and a shown message box runs one, so this fires
                                       ' while Main is blocked in that box; the text comes from
                                       ' the form's private msgbox_text field.
                                       shown.Add(CStr(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)))
                                       form.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            Assembly.Load("UnInstallZennelia").GetType("UnInstallZennelia.main").GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        Finally
            ' Disposing stops the timer, so it cannot close forms in a later test.
            timer.Dispose()
        End Try
        Return shown
    End Function

    Private Shared Sub SetExePath(exePath As String)
        Using key = Registry.LocalMachine.CreateSubKey(DirectoriesKey)
            ' Passing Nothing removes ExePath; False keeps DeleteValue from throwing when the
            ' value is already missing.
            If exePath Is Nothing Then key.DeleteValue("ExePath", False) Else key.SetValue("ExePath", exePath)
        End Using
    End Sub

    <Fact>
    Public Sub UninstallRunsTheConfigurationToolAndRemovesTheCache()
        Dim service = Directory.CreateDirectory(Path.Combine(Root, "inst", "Zennelia.Service")).FullName
        Dim marker = Path.Combine(Root, "tool-ran.txt")
        Dim tool As New CompilerParameters With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(service, "ZenneliaConfig.exe")}
        ' The compiled program writes its domain's friendly name and the Uninstall value (0 if
        ' absent) to the marker file, so the test learns which program ran and what the registry
        ' held at that moment.
        Dim result = New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(tool,
            "class P { static void Main() { System.IO.File.WriteAllText(@""" & marker & """, System.AppDomain.CurrentDomain.FriendlyName + "" Uninstall="" + " &
            "Microsoft.Win32.Registry.GetValue(@""HKEY_LOCAL_MACHINE\" & DirectoriesKey & """, ""Uninstall"", 0)); } }")
        Assert.False(result.Errors.HasErrors)
        ' ExePath names Zennelia.Aktuell with a trailing separator; the tool is expected in the
        ' sibling folder Zennelia.Service.
        SetExePath(Path.Combine(Root, "inst", "Zennelia.Aktuell") & "/")

        Assert.Empty(RunMain())

        ' The tool, in its own domain, sees the mark that opens its uninstall dialog.
        Assert.Equal("ZenneliaConfig Uninstall=1", File.ReadAllText(marker))
        Assert.False(Directory.Exists(Path.Combine(Root, "data", "Zennelia", "___Cache")))
    End Sub

    <Fact>
    Public Sub WithoutInstallationOrToolItSaysSo()
        SetExePath(Nothing)
        Assert.Equal({"Keine ZENNELIA-Installation gefunden."}, RunMain())

        ' This folder has no Zennelia.Service tool, so Main reaches the second message.
        SetExePath(Path.Combine(Root, "elsewhere", "Zennelia.Aktuell"))
        Assert.Equal({"ZenneliaConfig zur Deinstallation ist nicht vorhanden."}, RunMain())
    End Sub
End Class
