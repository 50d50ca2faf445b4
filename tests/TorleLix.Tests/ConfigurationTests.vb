Imports System.Reflection
Imports TorleLix

' The jobs of ZenneliaConfig's main window and of Zugriff, run in-process on the tests' installation.
Public Class ConfigurationTests
    ''' <summary>
    ''' Reading Installation.UserFolder runs Installation's shared constructor first, so the temp
    ''' installation, its folders and its registry keys are in place before any test body runs.
    ''' </summary>
    Public Sub New()
        Assert.True(Directory.Exists(Installation.UserFolder))
    End Sub

    ''' <summary>
    ''' Shows the main window and pumps the message queue once so that its Load handler has run
    ''' before the caller reads or drives the form; each caller closes the window itself.
    ''' </summary>
    Private Shared Function OpenMainWindow() As frmDialogFull
        Dim form As New frmDialogFull
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Reaches private instance methods of a form by name through reflection; a wrong name makes
    ''' GetMethod return Nothing, so it fails with a NullReferenceException rather than an assertion
    ''' message.
    ''' </summary>
    Private Shared Sub Invoke(form As Object, name As String, ParamArray args() As Object)
        form.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Sub

    <Fact>
    Public Sub MainWindowReadsTheInstallationAndKeepsTheServerList()
        ' Loading the window reads the Directories keys: the program path gets a trailing
        ' separator, and database status 1 is expected with the project DLLs as Installation
        ' copied them (DatabaseModeRadioButtonsCopyTheProjectDll expects 2 after the switch).
        Dim form = OpenMainWindow()
        Assert.StartsWith("ZENNELIA Konfiguration", form.Text)
        Assert.Equal(Installation.Programs & Path.DirectorySeparatorChar, GlobalDefinition.m_PathProgram)
        Assert.Equal(1, GlobalDefinition.m_dbStatus)
        Assert.Contains(form.tbc.TabPages.Cast(Of TabPage), Function(p) p.Name = "tabDataBaseSelection")

        ' As "New server" hands it on after the dialog: defaults, then the user's entries.
        Dim server As New ServerInfo(False)
        server.SetDataDefaults()
        server.name = "fbhost"
        ' AddServerObject is private, so it is reached through Invoke; the file checks after Close
        ' require the list to be on disk as serverList.CCR with no XML copy beside it.
        Invoke(form, "AddServerObject", server)
        form.Close()
        ' The list is kept encoded beside the user's files, and only there.
        Assert.True(File.Exists(Path.Combine(Installation.UserFolder, "serverList.CCR")))
        Assert.False(File.Exists(Path.Combine(Installation.UserFolder, "serverList.xml")))

        ' A second window reads the list back from disk, so the added name must be in the server
        ' combo box; Contains is used because an item's text may hold more than the name.
        Dim again = OpenMainWindow()
        Assert.Contains(again.cbServer.Items.Cast(Of Object), Function(item) item.ToString().Contains("fbhost"))
        again.Close()
    End Sub

    <Fact>
    Public Sub MainWindowOpensWithAnEmptyInstallationHistory()
        ' An empty Label.History in the program folder is the edge case; the window must still be
        ' alive after Load, and Finally removes the file so later tests find no history.
        Dim history = Path.Combine(Installation.Programs, "Label.History")
        File.WriteAllText(history, "")
        Try
            ' Mono ends a window whose Load throws; the program ended with it.
            Dim form = OpenMainWindow()
            Assert.False(form.IsDisposed)
            form.Close()
        Finally
            File.Delete(history)
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseModeRadioButtonsCopyTheProjectDll()
        Dim form = OpenMainWindow()
        ' CloseWindows closes any message box the click raises; the click is expected to copy
        ' FLDB900.900 over FLDB900.DLL, checked by length alone because the two source files
        ' differ in size.
        Dim shown = Installation.CloseWindows(Sub() Invoke(form, "rb900_Click", form.rb900, EventArgs.Empty))
        Assert.Equal(New FileInfo(Path.Combine(Installation.Programs, "FLDB900.900")).Length,
                     New FileInfo(Path.Combine(Installation.Programs, "FLDB900.DLL")).Length)
        Assert.Equal(2, GlobalDefinition.m_dbStatus)
        form.Close()
        ' Puts FLDB9X.DLL back as FLDB900.DLL, because the tests run one after another on the same
        ' installation and the others expect the default DLL.
        File.Copy(Path.Combine(Installation.Programs, "FLDB9X.DLL"), Path.Combine(Installation.Programs, "FLDB900.DLL"), True)
    End Sub

    <Fact>
    Public Sub StartWithTheNetworkClientFileWritesTheClientsPaths()
        ' The client file holds "key;value" lines: one names the server's program folder, the
        ' other its data root.
        Dim clientFile = Path.Combine(Installation.Root, "__$$Zennelia_Network_Client.txt")
        Dim serverPrograms = Path.Combine(Installation.Root, "server", "Zennelia.Aktuell")
        File.WriteAllLines(clientFile, {"programs;" & serverPrograms, "root;" & Path.Combine(Installation.Root, "server", "ZenneliaStatik")})

        ' Main is called by reflection with the client file's path as its only argument, as if the
        ' program were started with it; for windows that are not message boxes CloseWindows
        ' records the type name, so "frmClientInstall" shows that dialog opened.
        Dim shown = Installation.CloseWindows(Sub() Assembly.Load("ZenneliaConfig").GetType("ZenneliaConfig.Start").GetMethod("Main").Invoke(Nothing, {New String() {clientFile}}))

        Assert.Contains("frmClientInstall", shown)
        Using key = Registry.CurrentUser.OpenSubKey(Installation.DirectoriesKey)
            ' The server's program folder; the paths this machine already names stay.
            Assert.Equal(serverPrograms, key.GetValue("ExePath"))
            Assert.Equal(Installation.DataRoot, key.GetValue("RootPath"))
        End Using
        ' Removing the HKCU key lets later lookups fall back to the machine's paths again, as
        ' PathTests relies on.
        Registry.CurrentUser.DeleteSubKeyTree(Installation.DirectoriesKey)
    End Sub

    <Fact>
    Public Sub BasisInitRegistersTheUninstallAndTheLocalServer()
        Dim messages As New ListBox
        ' No server chosen yet, and the demo projects are in place already.
        Registry.LocalMachine.DeleteSubKeyTree("Software\Valsatec + Beldevan GmbH\Globals\Server", False)
        Directory.CreateDirectory(Path.Combine(Installation.DataRoot, "Basis", "Demo"))
        ' BasisInit is run with 1; afterwards the uninstall entry must point at ZenneliaConfig in
        ' the service folder with /u, the current server must be localhost and the log must hold
        ' the finished message.
        Dim shown = Installation.CloseWindows(Sub() Zugriff.BasisInit(messages, 1))

        Dim service = Path.Combine(Installation.Root, "Zennelia.Service")
        Using key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall\Zennelia")
            Assert.Equal(Path.Combine(service, "ZenneliaConfig") & " /u", key.GetValue("UninstallString"))
        End Using
        Assert.Equal("localhost", Zugriff.GetCurrentServerName())
        Assert.Contains(Global.TorleLix.My.Resources.Resources.Basic_Installation_Finished, File.ReadAllText(GlobalFunctions.GetLogFileName()))
    End Sub

    <Fact>
    Public Sub UpdateLicenceWithoutTheLicenceDatabaseChangesNothing()
        ' Without a licence database UpdateLicence must return Nothing and must not leave any .FLZ
        ' file in Basis.
        Assert.Null(Zugriff.UpdateLicence())
        Assert.Empty(Directory.GetFiles(Path.Combine(Installation.DataRoot, "Basis"), "*.FLZ"))
    End Sub

    <Fact>
    Public Sub SaveRestoreCopiesTheSettingsToTheMedium()
        ' Known content lets the copy on the medium be compared by text.
        File.WriteAllText(Path.Combine(Installation.DataRoot, "Basis", "AlvaNoHeader.xml"), "<header/>")
        Dim medium = Directory.CreateDirectory(Path.Combine(Installation.Root, "medium")).FullName
        Dim dialog As New frmSaveRestore
        ' Showing the dialog first matters: PerformClick on a button or radio button acts only
        ' when the control can be selected, which needs it visible.
        dialog.Show()
        dialog.rbSettingsToStick.PerformClick()
        dialog.txTransportPath.Text = medium
        dialog.cmdSaveRestore.PerformClick()
        Assert.Equal("<header/>", File.ReadAllText(Path.Combine(medium, "ZenneliaSettings", "AlvaNoHeader.xml")))
        dialog.Close()
    End Sub

    <Fact>
    Public Sub BackupIsActivatedAndTheInstallationKeptAsBackup()
        ' A backup beside the installation, both of more than ten files (a smaller one is taken
        ' for a leftover and dropped) and with the run-time licence file.
        Dim backup = Directory.CreateDirectory(Path.Combine(Installation.Root, "Zennelia.Backup", "Release-2025")).FullName
        ' The two FLDISK.BIN files differ in content so that each swap can be told apart by
        ' reading the program folder's copy.
        File.WriteAllText(Path.Combine(backup, "FLDISK.BIN"), "backup")
        File.WriteAllText(Path.Combine(Installation.Programs, "FLDISK.BIN"), "current")
        ' With FLDISK.BIN, the ten FLPart files give each folder eleven files, one more than the
        ' ten the comment above names as the limit.
        For i = 1 To 10
            File.WriteAllText(Path.Combine(Installation.Programs, "FLPart" & i & ".TXT"), "")
            File.WriteAllText(Path.Combine(backup, "FLPart" & i & ".TXT"), "")
        Next
        ' activeInstallation names the running installation; it is read back after each activation
        ' through Zugriff_ActiveInstallation.
        Using key = Registry.LocalMachine.CreateSubKey("Software\Valsatec + Beldevan GmbH\Globals\Backup")
            key.SetValue("activeInstallation", "Release-2026")
        End Using

        ' A folder of the installation's name is there already (no backup: it has no FLDISK.BIN);
        ' it is moved aside under a name with the time, here in a culture whose dates have slashes.
        Dim sameName = Directory.CreateDirectory(Path.Combine(Installation.Root, "Zennelia.Backup", "Release-2026")).FullName
        File.WriteAllText(Path.Combine(sameName, "kept.txt"), "")

        Dim form = OpenMainWindow()
        ' Only Release-2025 is offered, because the folder named after the active installation has
        ' no FLDISK.BIN.
        Assert.Equal({"Release-2025"}, form.comboBackup.Items.Cast(Of Object).Select(Function(item) item.ToString()))
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under en-US the time in the moved-aside folder's name is formatted with slashes; the old
        ' culture is restored in Finally so later tests keep it.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Installation.CloseWindows(Sub() Invoke(form, "BackupActivate"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("backup", File.ReadAllText(Path.Combine(Installation.Programs, "FLDISK.BIN")))
        ' After activation the program folder holds the backup's files, the registry names
        ' Release-2025 as active, and exactly one Release-2026-* folder holds kept.txt.
        Assert.Equal("Release-2025", Zugriff_ActiveInstallation())
        Dim aside = Assert.Single(Directory.GetDirectories(Path.Combine(Installation.Root, "Zennelia.Backup"), "Release-2026-*"))
        Assert.True(File.Exists(Path.Combine(aside, "kept.txt")))

        ' The former installation is listed now, and activating it swaps back.
        form.comboBackup.SelectedItem = form.comboBackup.Items.Cast(Of Object).Single(Function(item) item.ToString() = "Release-2026")
        ' The second activation swaps back: the program folder holds "current" again and
        ' Release-2025 is once more a backup folder with its FLDISK.BIN.
        Installation.CloseWindows(Sub() Invoke(form, "BackupActivate"))
        Assert.Equal("current", File.ReadAllText(Path.Combine(Installation.Programs, "FLDISK.BIN")))
        Assert.True(File.Exists(Path.Combine(Installation.Root, "Zennelia.Backup", "Release-2025", "FLDISK.BIN")))
        form.Close()
    End Sub

    <Fact>
    Public Sub MaintenanceDeletesTheUsersCfgAndXmlFiles()
        ' keep.txt is neither CFG nor XML and must survive; the list shows the names without
        ' extension, sorted here so the listing order does not matter.
        For Each name In {"FCC.CFG", "GalnoRio.Layout.XML", "keep.txt"}
            File.WriteAllText(Path.Combine(Installation.UserFolder, name), "")
        Next
        Dim form = OpenMainWindow()
        Invoke(form, "ShowListBoxCFG")
        Assert.Equal({"FCC", "GalnoRio.Layout"}, form.chkListCFG.Items.Cast(Of String).OrderBy(Function(name) name))
        form.chkCFGRemoveAll.Checked = True
        ' With remove-all checked, the delete handler must empty the list.
        Invoke(form, "cmdDeleteCFG_Click", form.cmdDeleteCFG, EventArgs.Empty)
        Assert.Empty(form.chkListCFG.Items)
        Assert.True(File.Exists(Path.Combine(Installation.UserFolder, "keep.txt")))
        form.Close()
    End Sub

    <Fact>
    Public Sub ShowLogsOpensTheLogsAndTheStatusReportAsTheSuiteNamesThem()
        For Each name In {"ZenneliaSetup.log", "JalbeRa.log", "ZenneliaConfig.log"}
            File.WriteAllText(Path.Combine(Installation.Programs, name), "")
        Next
        File.WriteAllText(Path.Combine(Installation.UserFolder, "ZenneliaStatus.TXT"), "")
        ' Notepad, first on the PATH here, notes each file it is given.
        Dim tools = Directory.CreateDirectory(Path.Combine(Installation.Root, "tools")).FullName
        Dim opened = Path.Combine(tools, "opened.txt")
        ' The script appends its first argument to opened.txt; chmod makes it runnable, and PATH
        ' entries are joined with ":" as on Unix.
        File.WriteAllText(Path.Combine(tools, "notepad.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(tools, "notepad.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", tools & ":" & Environment.GetEnvironmentVariable("PATH"))

        Dim form = OpenMainWindow()
        Installation.CloseWindows(Sub() Invoke(form, "cmdDiagnostic_ShowProtocol_Click", form.cmdDiagnostic_ShowProtocol, EventArgs.Empty))
        form.Close()
        ' The viewers start as separate processes, so the test polls up to 50 times at 100 ms,
        ' about five seconds, for four lines; names are sorted because the start order may vary.
        For i = 1 To 50
            If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 4 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"JalbeRa.log", "ZenneliaConfig.log", "ZenneliaSetup.log", "ZenneliaStatus.TXT"},
                     File.ReadAllLines(opened).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub StatusReportWithoutTheServiceFolderSaysWhatStoppedIt()
        Dim service = Path.Combine(Installation.Root, "Zennelia.Service")
        ' Renaming the folder makes the analysis find it missing; Finally moves it back even if
        ' the analysis throws, and the report's last line must name that folder.
        Directory.Move(service, service & ".away")
        Try
            diagnostic.Diagnostic_InstallationAnalysis()
        Finally
            Directory.Move(service & ".away", service)
        End Try
        Assert.Contains(service, File.ReadAllLines(Path.Combine(Installation.UserFolder, "ZenneliaStatus.TXT")).Last())
    End Sub

    <Fact>
    Public Sub LicenceManagerFindsNoLicenceWhereNoneIsInstalled()
        Dim manager As New frmLicenceManager
        ' Show runs inside CloseWindows because loading the manager may open message boxes; both
        ' grids then hold only their header row.
        Dim shown = Installation.CloseWindows(Sub() manager.Show())
        ' Only the header rows: there is no licence here, and the manager makes none.
        Assert.Equal(1, manager.fxLicenceActive.Rows.Count)
        Assert.Equal(1, manager.fxLicenceSaved.Rows.Count)
        manager.Close()
        Assert.Empty(Directory.GetFiles(Path.Combine(Installation.DataRoot, "Basis"), "*.FLZ"))
    End Sub

    <Fact>
    Public Sub SystemTabListsTheGacNoServicesAndTheDisks()
        Dim form = OpenMainWindow()
        ' Every item is shown before ShowGAC; counting starts at row 1 to skip the header, and
        ' System.Drawing must be listed in column 1.
        form.rbShowVariousAll.Checked = True
        Invoke(form, "ShowGAC")
        Assert.Contains(Enumerable.Range(1, form.fxShowVarious.Rows.Count - 1), Function(row) CStr(form.fxShowVarious(row, 1)).Trim() = "System.Drawing")
        Invoke(form, "ShowServices")
        ' No services are listed here, so only the header row is left.
        Assert.Equal(1, form.fxShowVarious.Rows.Count)
        Invoke(form, "ShowDrives")
        ' On Linux the root "/" is expected among the drives in column 0.
        Assert.Contains(Enumerable.Range(1, form.fxShowVarious.Rows.Count - 1), Function(row) CStr(form.fxShowVarious(row, 0)) = "/")
        form.Close()
    End Sub

    <Fact>
    Public Sub KillingAProcessThatHasEndedAsksNothing()
        ' "true" ends at once, so its id no longer names a running process and ProcessStop must
        ' open no window at all.
        Dim ended = Process.Start("true")
        ended.WaitForExit()
        Dim form = OpenMainWindow()
        Assert.Empty(Installation.CloseWindows(Sub() Invoke(form, "ProcessStop", CLng(ended.Id), True)))

        ' One that ends while the question is shown is reported as ended, for a kill and a close.
        For Each absolute In {True, False}
            ' "sleep 300" stays alive while ProcessStop asks; every 100 ms the timer kills it and
            ' then closes each window other than the main form, so it has ended before the
            ' question is answered.
            Dim running = Process.Start("sleep", "300")
            Dim boxes = 0
            Dim answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
                                            If Not running.HasExited Then running.Kill() : running.WaitForExit()
                                            boxes += 1
                                            box.Close()
                                        Next
                                    End Sub
            answer.Start()
            Try
                ' Called by reflection directly rather than through Invoke, because the Boolean
                ' result is checked; it must be True.
                Assert.True(CBool(form.GetType().GetMethod("ProcessStop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {CLng(running.Id), absolute})))
            Finally
                answer.Dispose()
            End Try
            ' Two windows are closed: the question and the report that the process has ended, and
            ' the main form must still be shown.
            Assert.Equal(2, boxes)
            Assert.True(form.Visible)
        Next
        form.Close()
    End Sub

    <Fact>
    Public Sub StartWithSlashUOrTheUninstallMarkOpensTheUninstallDialog()
        Dim main = Assembly.Load("ZenneliaConfig").GetType("ZenneliaConfig.Start").GetMethod("Main")
        ' The argument /u alone opens the uninstall dialog.
        Assert.Contains("frmDeInstall", Installation.CloseWindows(Sub() main.Invoke(Nothing, {New String() {"/u"}})))

        ' UnInstallZennelia starts it without arguments after writing Uninstall=1, which is reset.
        Registry.LocalMachine.OpenSubKey(Installation.DirectoriesKey, True).SetValue("Uninstall", 1)
        ' With Uninstall=1 and no arguments Main must open the uninstall dialog too, and the value
        ' must read 0 afterwards.
        Assert.Contains("frmDeInstall", Installation.CloseWindows(Sub() main.Invoke(Nothing, {New String() {}})))
        Assert.Equal(0, Registry.LocalMachine.OpenSubKey(Installation.DirectoriesKey).GetValue("Uninstall"))
    End Sub

    <Fact>
    Public Sub UninstallKeepsAnOptionUntickedWithTheKeyboard()
        Dim dialog As New frmDeInstall
        Installation.CloseWindows(Sub() dialog.Show())
        Dim options = dialog.chkDeInstallOptions
        ' A function rather than a stored index, because the list is built again when the radio
        ' button changes and the index is looked up anew.
        Dim server = Function() options.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString() = Global.TorleLix.My.Resources.Resources.RemoceDatabaseServer)
        options.SelectedIndex = server()
        ' The space key toggles the selected item's check mark, with no change of selection.
        options.SetItemChecked(options.SelectedIndex, False)
        ' The list is built again from the options the uninstall runs.
        dialog.rbDeInstall_Part.Checked = True
        ' After the rebuild the server option must still be unchecked.
        Assert.False(options.GetItemChecked(server()))
        dialog.Close()
    End Sub

    ''' <summary>
    ''' Reads the active installation's name straight from the machine's backup key for the backup
    ''' test.
    ''' </summary>
    Private Shared Function Zugriff_ActiveInstallation() As String
        Return CStr(Registry.LocalMachine.OpenSubKey("Software\Valsatec + Beldevan GmbH\Globals\Backup").GetValue("activeInstallation"))
    End Function
End Class
