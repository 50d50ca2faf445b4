Imports System.Threading.Tasks
Imports TorleLix

' The helpers of ServiceFunctions that run the service tools and read what they write.
Public Class ServiceFunctionTests
    Public Sub New()
        Assert.True(Directory.Exists(Installation.UserFolder))
    End Sub

    <Fact>
    Public Sub ToolMessagesAreReadWhenTheToolWritesMoreThanAPipeHolds()
        ' A tool that writes 200 000 characters to its output and one line to its error stream.
        Dim tool As New Process
        tool.StartInfo.FileName = "/bin/sh"
        tool.StartInfo.Arguments = "-c ""head -c 200000 /dev/zero | tr '\0' x; echo; echo warning >&2"""
        tool.StartInfo.RedirectStandardOutput = True
        tool.StartInfo.RedirectStandardError = True
        tool.StartInfo.UseShellExecute = False
        tool.Start()
        Try
            Dim lines As ListBox = Nothing
            Dim reading = Task.Run(Sub()
                                       lines = New ListBox
                                       ServiceFunctions.ShowProcessMessage(tool, lines)
                                   End Sub)
            Assert.True(reading.Wait(20000))
            Assert.Equal({"warning", New String("x"c, 200000)}, lines.Items.Cast(Of String))
        Finally
            If Not tool.HasExited Then tool.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub DemoProjectsInstallWithoutAListPastAnImportThatFails()
        ' A demo archive in the installer's folder and an import tool that cannot be started (it
        ' is not executable); the machine's folders are left as they were found.
        Dim demo = GlobalFunctions.GetInstallationDemoPath()
        Dim madeFolder = Path.GetDirectoryName(demo)
        If Directory.Exists(madeFolder) Then madeFolder = If(Directory.Exists(demo), Nothing, demo)
        Directory.CreateDirectory(demo)
        Dim archive = Path.Combine(demo, "TorleLix.Tests." & Guid.NewGuid().ToString("N") & ".archive")
        File.WriteAllText(archive, "")
        Dim tool = Path.Combine(Installation.Root, "Zennelia.Service", "FLImport.EXE")
        File.WriteAllText(tool, "")
        Try
            GlobalFunctions.SetAllPathValues()
            Dim installed As Boolean
            Dim shown = Installation.CloseWindows(Sub() installed = ServiceFunctions.InstallDemoProjects(Nothing))
            Assert.True(installed)
            Assert.Equal({Global.TorleLix.My.Resources.Resources.DemoProjectsLoaded}, shown)
        Finally
            File.Delete(tool)
            File.Delete(archive)
            If madeFolder IsNot Nothing Then Directory.Delete(madeFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DemoProjectImportGetsTheProjectPathWithItsSpacesAsOneArgument()
        ' The import tool notes each argument it gets in brackets and succeeds with three.
        Dim tool = Path.Combine(Installation.Root, "Zennelia.Service", "FLImport.EXE")
        File.WriteAllText(tool, "#!/bin/sh" & vbLf & "printf '[%s]' ""$@""" & vbLf & "[ $# -eq 3 ]" & vbLf)
        Process.Start("chmod", "+x " & tool).WaitForExit()
        Dim archive = Path.Combine(Installation.Root, "Demo Projekt.archive")
        File.WriteAllText(archive, "")
        Dim log = Path.Combine(Installation.UserFolder, "ZenneliaConfig.Log")
        Try
            GlobalFunctions.SetAllPathValues()
            ' The folder as the installer writes it, ending with a separator.
            Dim projects = Path.Combine(Installation.Root, "Demo Daten") & "/"
            Assert.True(ServiceFunctions.DemoProjectLoadToDB(archive, projects, "Demo", True))
            Assert.EndsWith("[" & archive & "][" & projects & "][Demo]", File.ReadAllText(log))
            ' A Windows folder ends with a backslash, which must not take the closing quote along.
            Assert.True(ServiceFunctions.DemoProjectLoadToDB(archive, "D:\Demo Daten\", "Demo", True))
            Assert.EndsWith("[" & archive & "][D:\Demo Daten\][Demo]", File.ReadAllText(log))
        Finally
            File.Delete(tool)
            File.Delete(archive)
        End Try
    End Sub
End Class
