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
End Class
