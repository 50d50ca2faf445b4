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
End Class
