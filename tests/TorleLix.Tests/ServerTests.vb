Imports TorleLix

' The server checks against the local Firebird server (Debian's, started by stubs/Firebird/start-firebird.sh).
Public Class ServerTests
    Public Sub New()
        Assert.True(Directory.Exists(Installation.UserFolder))
    End Sub

    <Fact>
    Public Sub CheckServerFindsTheLocalServerAndNotAnUnknownOne()
        Dim messages As New ListBox
        Assert.Equal(1, Zugriff.CheckServer(messages, "localhost"))

        messages.Items.Clear()
        Assert.Equal(-1, Zugriff.CheckServer(messages, "nohost.invalid"))
        Assert.Contains(messages.Items.Cast(Of String), Function(m) m.Contains("nohost.invalid"))
    End Sub

    <Fact>
    Public Sub FullCheckFindsTheUserAndCreatesOpensAndDropsATestDatabase()
        Dim messages As New ListBox
        Dim firebird As New clsFirebird(GlobalFunctions.GetFBInstallPath(), messages)
        Assert.Equal(clsFirebird.EnumUserStatus.exist, firebird.CheckZenneliaUser(False))

        Dim server As New ServerInfo(False)
        server.SetDataDefaults()
        server.SetLocalServerDefaults()
        ' The test database goes beside the data file, in a folder the server may write to.
        server.dbDataFile = Path.Combine(Path.GetTempPath(), "ZenneliaDB.FFD")
        GlobalDefinition.m_Firebird_Status = 1
        GlobalDefinition.m_FirebirdZenneliaUser = True
        Assert.True(ServiceFunctions.FirebirdCreateDatabaseCheck(server, 1, messages), String.Join(vbLf, messages.Items.Cast(Of String)))
        Assert.Empty(Directory.GetFiles(Path.GetTempPath(), "*.FBTest"))
    End Sub

    <Fact>
    Public Sub DatabaseServerIsInstalledAndRunsTheSqlScriptsOfTheSqlRunner()
        Dim messages As New ListBox
        Dim firebird As New clsFirebird(GlobalFunctions.GetFBInstallPath(), messages)
        firebird.InstallRegistry()
        firebird.InstallService()
        Dim running As New clsFBRunning
        Assert.True(running.installed)
        Assert.Equal("running", running.status)
        Assert.Equal(GlobalFunctions.GetFBInstallPath(), GlobalFunctions.GetFBRunningPath())
        ' Made without an install path, the object works on the running server's folder.
        Assert.Equal(clsFirebird.EnumServerStatus.Running, New clsFirebird(Nothing, messages).ServerRunning())

        ' A database of the test's own, and a script in a folder as the runner's file dialog lists it.
        Dim database = Path.Combine(Path.GetTempPath(), "TorleLix.Tests." & Guid.NewGuid().ToString("N") & ".fdb")
        Dim connection = "DataSource=localhost;Database=" & database & ";User=zenneliaSTD;Password=<FIREBIRD_PASSWORD>;Pooling=false"
        FirebirdSql.Data.FirebirdClient.FbConnection.CreateDatabase(connection)
        Dim script = Path.Combine(Installation.Root, "check.sql")
        File.WriteAllText(script, "SELECT 'torlelix-script' FROM RDB$DATABASE;" & vbLf)
        GlobalDefinition.m_CurrentServer = New ServerInfo(False) With {.name = "localhost", .useAlias = 0, .dbDataFile = database}
        Try
            Dim runner As New frmSQLScript
            runner.Show()
            runner.listSQLScriptFiles.Items.Add(script)
            runner.listSQLScriptFiles.SelectedIndex = 0
            runner.cmdSQLExecute.PerformClick()
            Dim results = runner.ListSQLResults.Items.Cast(Of String).ToList()
            Assert.True(results.Any(Function(line) line.Contains("torlelix-script")), String.Join(vbLf, results))

            ' A script for a database that joins adjacent strings fails in each statement, and its
            ' error listing, which repeats each long text, is more than a pipe holds; the run still
            ' ends well within the minute that the runner waits for isql.
            Dim longText = "'" & New String("x"c, 1000) & "'"
            Dim longScript = Path.Combine(Installation.Root, "long.sql")
            File.WriteAllText(longScript, String.Concat(Enumerable.Repeat("SELECT 'Text' " & longText & " FROM RDB$DATABASE;" & vbLf, 80)) &
                                          "SELECT 'torlelix-long' FROM RDB$DATABASE;" & vbLf)
            runner.listSQLScriptFiles.Items.Add(longScript)
            runner.listSQLScriptFiles.SelectedIndex = 1
            Dim watch = Stopwatch.StartNew()
            runner.cmdSQLExecute.PerformClick()
            results = runner.ListSQLResults.Items.Cast(Of String).ToList()
            Assert.True(watch.ElapsedMilliseconds < GlobalDefinition.mC_ProcessWaitTimeMax \ 2, watch.Elapsed.ToString())
            Assert.Equal(80, results.Where(Function(line) line.Contains(longText)).Count())
            Assert.Contains(results, Function(line) line.Contains("torlelix-long"))
            runner.Close()
        Finally
            FirebirdSql.Data.FirebirdClient.FbConnection.DropDatabase(connection)
        End Try

        firebird.UnInstallService()
        Assert.False(New clsFBRunning().installed)

        ' With the server removed, the runner lists that it cannot run the script.
        Dim withoutServer As New frmSQLScript
        withoutServer.Show()
        withoutServer.listSQLScriptFiles.Items.Add(script)
        withoutServer.cmdRunAll.PerformClick()
        Assert.Contains("Keine Ausführung möglich.", withoutServer.ListSQLResults.Items.Cast(Of String))
        withoutServer.Close()
    End Sub

    <Fact>
    Public Sub ServerDialogOffersTheInstallWhereNoServerIsInstalled()
        ' No instance is named and the installer's folder holds none, so the Firebird folder is unknown.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Firebird Project", False)
        Dim dialog As New frmDialogServer
        Dim shown = Installation.CloseWindows(Sub() dialog.Show())
        Assert.Contains("Es ist noch kein Server installiert.", shown)
        Assert.True(dialog.rbServerInstall.Checked)
        dialog.Close()
    End Sub
End Class
