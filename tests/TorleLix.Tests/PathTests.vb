Imports TorleLix

' The rules by which the configuration finds its folders in the registry.
Public Class PathTests
    ''' <summary>
    ''' Reading Installation.UserFolder runs Installation's shared constructor first, so the
    ''' registry and folders exist before any test body.
    ''' </summary>
    Public Sub New()
        Assert.True(Directory.Exists(Installation.UserFolder))
    End Sub

    <Fact>
    Public Sub UsersOwnFolderComesFromHkcuElseFromTheMachinesUserFolder()
        ' GetUserPath(True) takes an HKCU UserPath when one is set and otherwise the machine's
        ' user folder; GetUserPath(False) ignores HKCU, and deleting the HKCU tree restores the
        ' fallback.
        Assert.Equal(Installation.UserFolder, GlobalFunctions.GetUserPath(True))
        Dim own = Path.Combine(Installation.Root, "own")
        GlobalFunctions.ZenneliaGlobalsSetPathCU(own, "UserPath")
        Try
            Assert.Equal(own, GlobalFunctions.GetUserPath(True))
            Assert.Equal(Installation.UserFolder, GlobalFunctions.GetUserPath(False))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(Installation.DirectoriesKey)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutProgramPathTheConfigurationSaysSoAndStops()
        Using key = Registry.LocalMachine.OpenSubKey(Installation.DirectoriesKey, True)
            key.DeleteValue("ExePath")
        End Using
        Try
            Dim result As Boolean = True
            ' Without ExePath, SetAllPathValues must return False after exactly one message box;
            ' Finally writes ExePath back and rereads all paths for the later tests.
            Dim shown = Installation.CloseWindows(Sub() result = GlobalFunctions.SetAllPathValues())
            Assert.False(result)
            Assert.Equal({Global.TorleLix.My.Resources.Resources.ConfigMustHaveProgramPath}, shown)
        Finally
            Registry.LocalMachine.OpenSubKey(Installation.DirectoriesKey, True).SetValue("ExePath", Installation.Programs)
            GlobalFunctions.SetAllPathValues()
        End Try
        Assert.Equal(Installation.Programs & Path.DirectorySeparatorChar, GlobalDefinition.m_PathProgram)
        ' The root is the program folder's parent: Programs is Root plus Zennelia.Aktuell, so
        ' m_PathProgramRoot is Root with a trailing separator.
        Assert.Equal(Installation.Root & Path.DirectorySeparatorChar, GlobalDefinition.m_PathProgramRoot)
    End Sub

    <Fact>
    Public Sub EditingAPathWritesItUnderHklm()
        Dim temp = Directory.CreateDirectory(Path.Combine(Installation.Root, "temp2")).FullName
        ' keyType "HKLM" sends the value to the machine key; OK must give DialogResult.OK,
        ' GetTempPathLM must then return the new folder, and Finally writes back the original Tmp
        ' path.
        Dim dialog As New frmRegSetting With {.keyType = "HKLM", .KeyName = "TmpPath", .KeyValue = temp}
        dialog.Show()
        dialog.cmdOK.PerformClick()
        Try
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal(temp, GlobalFunctions.GetTempPathLM())
        Finally
            GlobalFunctions.ZenneliaGlobals_SetValueLM("Directories", "TmpPath", Path.Combine(Installation.DataRoot, "Tmp"))
        End Try
    End Sub
End Class
