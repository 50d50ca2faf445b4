Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ZallaVo

' One class, so that the tests, which share ZallaVo's module fields and the registry, run one after
' another.
Public Class ZallaVoTests
    ''' <summary>
    ''' The process id keeps concurrent test processes apart, while every test in one process shares
    ''' this folder.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "zallavo-tests-" & Process.GetCurrentProcess().Id)
    Private Const HKLMDirs As String = "HKEY_LOCAL_MACHINE\Software\Valsatec + Beldevan GmbH\Globals\Directories"
    Private Const HKCUDirs As String = "HKEY_CURRENT_USER\Software\Valsatec + Beldevan GmbH\Globals\Directories"

    ' Mono keeps the registry in files: its machine and user stores, the desktop and the local
    ' application data go to folders of the tests' own before anything reads them.
    Shared Sub New()
        ' KeyHandler is Mono's registry implementation; setting its private machine_store and
        ' user_store fields redirects only this process, which is why RunZallaVo gives each child
        ' MONO_REGISTRY_PATH instead.
        Dim keyHandler As Type = GetType(Registry).Assembly.GetType("Microsoft.Win32.KeyHandler")
        keyHandler.GetField("machine_store", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Path.Combine(Root, "machine"))
        keyHandler.GetField("user_store", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Path.Combine(Root, "user"))
        ' Local application data resolves under XDG_DATA_HOME, so the VirtualStore of the clean-up
        ' test lies in Root/local.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "local"))
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.Combine(Root, Environment.UserName, "Desktop"))
    End Sub

    ' An empty registry and module fields as a new ZallaVo process has them.
    Private Shared Sub StartClean()
        ' Module fields keep their values from test to test in one process, so the move counters
        ' go back to zero here.
        _movePrograms = 0 : _moveBase = 0 : _moveUser = 0 : _moveTemp = 0
        ' False makes DeleteSubKeyTree silent when the key is already absent.
        Registry.LocalMachine.DeleteSubKeyTree("Software\Valsatec + Beldevan GmbH", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Valsatec + Beldevan GmbH", False)
    End Sub

    ' Runs ZallaVo.exe as its user does, from a folder of its own that holds copies of the built
    ' files and the two programs it starts (scripts that leave started.txt beside them), with a
    ' registry and a home of its own, started in that folder or in workDir. Returns the exit code.
    Private Shared Function RunZallaVo(name As String, arg As String, Optional licenceHint As Boolean = False, Optional workDir As String = Nothing) As Integer
        ' Each run gets a folder named by name, and Started reads the marker from that same
        ' folder.
        Dim d As String = Path.Combine(Root, name)
        Directory.CreateDirectory(d)
        ' Copies the test output, which includes ZallaVo.exe and its assemblies; True overwrites
        ' files left by an earlier run.
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(f, Path.Combine(d, Path.GetFileName(f)), True)
        Next
        For Each program In {"JalbeRa.exe", "ZenneliaConfig.exe"}
            ' Each script writes $0, the path it was started with, into started.txt beside itself,
            ' so the marker shows which copy was run.
            File.WriteAllText(Path.Combine(d, program), "#!/bin/sh" & vbLf & "echo $0 > ""$(dirname ""$0"")/started.txt""" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(d, program) & """").WaitForExit()
        Next
        If licenceHint Then
            ' This folder and values.xml follow Mono's file layout for
            ' HKEY_LOCAL_MACHINE\system\controlset001, giving the child a Zennelia value of 1
            ' through its MONO_REGISTRY_PATH.
            Dim key As String = Path.Combine(d, "reg", "LocalMachine", "system", "controlset001")
            Directory.CreateDirectory(key)
            File.WriteAllText(Path.Combine(key, "values.xml"), "<values><value name=""Zennelia"" type=""int"">1</value></values>")
        End If
        ' The exe path is quoted; arg is appended as given, so an empty arg leaves only a trailing
        ' space.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(d, "ZallaVo.exe") & """ " & arg)
        psi.UseShellExecute = False
        ' workDir lets a test start the launcher from a folder other than its own, to show it
        ' finds its programs beside itself.
        psi.WorkingDirectory = If(workDir, d)
        psi.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(d, "reg")
        ' HOME is set to the run folder, so whatever the child resolves from its home stays in the
        ' test's folder.
        psi.EnvironmentVariables("HOME") = d
        Using pr As Process = Process.Start(psi)
            ' After Kill a second WaitForExit is needed before ExitCode can be read.
            If Not pr.WaitForExit(60000) Then pr.Kill()
            pr.WaitForExit()
            Return pr.ExitCode
        End Using
    End Function

    Private Shared Function Started(name As String) As String
        Dim marker As String = Path.Combine(Root, name, "started.txt")
        ' A missing marker yields an empty string, so EndsWith fails with a plain message instead
        ' of an exception.
        Return If(File.Exists(marker), File.ReadAllText(marker).Trim(), "")
    End Function

    <Fact>
    Public Sub AdminCheck_RootIsAdministrator_AndTheRefusalHasItsText()
        ' The check must report an administrator exactly when the tests run as root.
        Assert.Equal(Environment.UserName = "root", Main.IsUserAdmin())
        Assert.Contains("administrator", ZallaVo.My.Resources.NoAdminRights)
    End Sub

    <Fact>
    Public Sub CleanVirtualStore_RemovesTheVendorKeyAndTheZenneliaFolders()
        Registry.ClassesRoot.CreateSubKey("VirtualStore\Machine\Software\Valsatec + Beldevan GmbH\Globals").Close()
        ' Same folder as XDG_DATA_HOME plus VirtualStore, where CleanVirtualStore looks.
        Dim store As String = Path.Combine(Root, "local", "VirtualStore")
        Directory.CreateDirectory(Path.Combine(store, "ZENNELIA"))
        Directory.CreateDirectory(Path.Combine(store, "Program Files", "ZENNELIA.Service"))
        ' This folder must survive, showing that only the ZENNELIA folders are removed.
        Directory.CreateDirectory(Path.Combine(store, "Program Files", "Other"))

        Service.CleanVirtualStore()

        Assert.Null(Registry.ClassesRoot.OpenSubKey("VirtualStore\Machine\Software\Valsatec + Beldevan GmbH"))
        Assert.False(Directory.Exists(Path.Combine(store, "ZENNELIA")))
        Assert.False(Directory.Exists(Path.Combine(store, "Program Files", "ZENNELIA.Service")))
        Assert.True(Directory.Exists(Path.Combine(store, "Program Files", "Other")))
    End Sub

    <Fact>
    Public Sub LicenceRefresh_FailsQuietly_AndTheLauncherEndsWithZero()
        ' With the hint value present the launcher tries the licence refresh, and the run must
        ' still end with 0.
        Assert.Equal(0, RunZallaVo("licence", "", licenceHint:=True))
    End Sub

    <Fact>
    Public Sub SwitchI_StartsJalbeRaBesideZallaVo()
        Assert.Equal(0, RunZallaVo("install", "/i"))
        ' Ending in /install/ proves the copy in the launcher's own folder was started.
        Assert.EndsWith("/install/JalbeRa.exe", Started("install"))
    End Sub

    <Fact>
    Public Sub SwitchC_StartsZenneliaConfigBesideZallaVo_AlsoFromAnotherFolder()
        Assert.Equal(0, RunZallaVo("config", "/c"))
        Assert.EndsWith("ZenneliaConfig.exe", Started("config"))
        Dim elsewhere As String = Path.Combine(Root, "elsewhere")
        Directory.CreateDirectory(elsewhere)
        ' Started from another folder, the launcher must still pick ZenneliaConfig.exe from its
        ' own folder.
        Assert.Equal(0, RunZallaVo("config2", "/c", workDir:=elsewhere))
        Assert.EndsWith("/config2/ZenneliaConfig.exe", Started("config2"))
    End Sub

    <Fact>
    Public Sub UpdateExePathRequired_OnlyForAnExePathWithoutZenneliaAktuell()
        StartClean()
        ' No ExePath at all requires no update.
        Assert.False(UpdateExePathRequired())
        Registry.SetValue(HKLMDirs, "ExePath", "/opt/zennelia/")
        Assert.True(UpdateExePathRequired())
        ' The upper-case spelling still counts, so the name is matched regardless of case.
        Registry.SetValue(HKLMDirs, "ExePath", "/opt/zennelia/ZENNELIA.AKTUELL/")
        Assert.False(UpdateExePathRequired())
    End Sub

    <Fact>
    Public Sub Dialog_ProposesUserAndTempUnderTheBaseFoldersParent_AndCancelChangesNothing()
        StartClean()
        Dim o As String = Path.Combine(Root, "propose")
        Directory.CreateDirectory(Path.Combine(o, "prog"))
        Directory.CreateDirectory(Path.Combine(o, "statik", "Basis"))
        ' Both paths end with a separator, as the installer writes them.
        Registry.SetValue(HKLMDirs, "ExePath", o & "/prog/")
        Registry.SetValue(HKLMDirs, "BasePath", o & "/statik/Basis/")
        Using f As New frmInstallAdaptation
            f.Show()
            ' The log field is set once the form is shown, so the clicks that follow write their
            ' log into the test folder.
            _ZenneliaLogFile = Path.Combine(o, "FileAdaptation.txt")
            Assert.Equal(o & "/prog/", f.txExe.Text)
            ' The new program folder is ExePath with Zennelia.Aktuell appended.
            Assert.Equal(o & "/prog/Zennelia.Aktuell/", _exePathZenneliaAktuell)
            Assert.Equal(o & "/statik/Basis/", f.txBase.Text)
            ' User and Tmp are proposed beside Basis: o/statik/Basis/ has parent o/statik/, giving
            ' o/statik/User/ and o/statik/Tmp/.
            Assert.Equal(o & "/statik/User/", f.txUser.Text)
            Assert.Equal(o & "/statik/Tmp/", f.txTemp.Text)
            Assert.False(f.cmdSetBase.Visible)
            Assert.True(f.cmdSetUser.Visible)
            f.cmdCancel.PerformClick()
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
        End Using
        ' After Cancel the registry still holds the old ExePath.
        Assert.Equal(o & "/prog/", Registry.GetValue(HKLMDirs, "ExePath", Nothing))
        ' The write probe leaves the proposed folders behind, empty.
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(o, "prog", "Zennelia.Aktuell")))
    End Sub

    ' An old-style installation: programs, base data, user profiles and temp all in one folder.
    <Fact>
    Public Sub Dialog_OK_MovesTheOldInstallation_RegistersAndRewritesRegistryAndLinks()
        StartClean()
        Dim o As String = Path.Combine(Root, "move")
        Dim p As String = Path.Combine(o, "prog")
        Dim n As String = Path.Combine(p, "Zennelia.Aktuell")
        For Each d In {"DEU/hilfe", "Basis/proj1", "User/p1", "Tmp"}
            Directory.CreateDirectory(Path.Combine(p, d))
        Next
        ' The list mixes files of the installation's list, a foreign ini, a .pro file, help in a
        ' language folder, base data, a project, profiles and temp, one of each case asserted
        ' below.
        For Each f In {"borlndmm.dll", "flactiveb900.ocx", "custom.ini", "x.pro", "DEU/hilfe/a.hlp", "Basis/AlvaNo1.dat", "Basis/other.txt",
                       "Basis/proj1/FLProjekte.dat", "User/p1/DBHistory.INI", "User/p1/u.dat", "Tmp/a.TMP"}
            File.WriteAllText(Path.Combine(p, f), f)
        Next
        ' The batch file names the control under the old folder; after OK it must name the new
        ' one.
        File.WriteAllText(Path.Combine(p, "FLReg.BAT"), """regsvr32.exe"" /s """ & p & "/flactiveb900.ocx""" & vbCrLf)
        Registry.SetValue(HKLMDirs, "ExePath", p & "/")
        Registry.SetValue(HKLMDirs, "BasePath", p & "/Basis/")
        Registry.SetValue(HKLMDirs, "UserPath", p & "/User/")
        ' RootPath is the parent under which Basis, User and Tmp are created.
        Registry.SetValue(HKLMDirs, "RootPath", o & "/statik/")
        Registry.SetValue(HKCUDirs, "TmpPath", p & "/Tmp/")
        Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Directory.CreateDirectory(desktop)
        Dim link As String = Path.Combine(desktop, "Zennelia.lnk")
        File.WriteAllText(link, "")
        ' The desktop link points into the old folder and must be rewritten to the new one.
        Dim shortcut As New Zennelia.Common.ShellShortcut(link)
        shortcut.Path = p & "/borlndmm.dll"
        shortcut.Save()
        ' regsvr32.exe, the stand-in, lies beside the tests and is started from the current folder.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory

        Dim log As List(Of String)
        Using f As New frmInstallAdaptation
            f.Show()
            _ZenneliaLogFile = Path.Combine(o, "FileAdaptation.txt")
            f.cmdOK.PerformClick()
            ' The info list is read before Continue, which ends the dialog with OK.
            log = f.ListBoxInfo.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList()
            f.cmdContinue.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            f.Close()
        End Using

        Assert.Equal(n & "/", Registry.GetValue(HKLMDirs, "ExePath", Nothing))
        ' The new ExePath goes to the machine key and the user key alike.
        Assert.Equal(n & "/", Registry.GetValue(HKCUDirs, "ExePath", Nothing))
        Assert.Equal(o & "/statik/Basis/", Registry.GetValue(HKLMDirs, "BasePath", Nothing))
        Assert.Equal(o & "/statik/User/", Registry.GetValue(HKLMDirs, "UserPath", Nothing))
        Assert.Equal(o & "/statik/Tmp/", Registry.GetValue(HKCUDirs, "TmpPath", Nothing))
        ' Files of the installation's list move, others are copied, .pro files stay.
        Assert.True(File.Exists(Path.Combine(n, "borlndmm.dll")) And Not File.Exists(Path.Combine(p, "borlndmm.dll")))
        Assert.True(File.Exists(Path.Combine(n, "custom.ini")) And File.Exists(Path.Combine(p, "custom.ini")))
        Assert.True(File.Exists(Path.Combine(p, "x.pro")) And Not File.Exists(Path.Combine(n, "x.pro")))
        Assert.True(File.Exists(Path.Combine(n, "DEU", "hilfe", "a.hlp")) And Not Directory.Exists(Path.Combine(p, "DEU")))
        ' Base data and project files move, other base files stay; profiles move; temp files stay.
        Assert.True(File.Exists(Path.Combine(o, "statik", "Basis", "AlvaNo1.dat")) And File.Exists(Path.Combine(o, "statik", "Basis", "proj1", "FLProjekte.dat")))
        Assert.True(File.Exists(Path.Combine(p, "Basis", "other.txt")))
        Assert.True(File.Exists(Path.Combine(o, "statik", "User", "p1", "u.dat")) And Not File.Exists(Path.Combine(p, "User", "p1", "u.dat")))
        Assert.True(Directory.Exists(Path.Combine(o, "statik", "Tmp")) And File.Exists(Path.Combine(p, "Tmp", "a.TMP")))
        ' FLReg.BAT points at the new folder, RegFiles.TXT names what was registered.
        Assert.Contains(n.ToLower() & "/flactiveb900.ocx", File.ReadAllText(Path.Combine(n, "FLReg.BAT")))
        Assert.Equal("flactiveb900.ocx", File.ReadAllText(Path.Combine(n, "RegFiles.TXT")).Trim())
        ' The registration line in the dialog's info list must name the control in the new folder.
        Assert.Contains("register sucess : " & n & "/flactiveb900.ocx", log)
        Assert.Equal(n & "/borlndmm.dll", New Zennelia.Common.ShellShortcut(link).Path)
        Assert.Contains("Start der Anpassung", File.ReadAllText(Path.Combine(o, "FileAdaptation.txt")))
    End Sub

    ' A help file that cannot move because the new folder already has one, and a link on the
    ' all-users desktop, where the installer puts its links.
    <Fact>
    Public Sub Dialog_OK_KeepsLanguageFilesThatCouldNotMove_AndRewritesTheAllUsersDesktopLink()
        StartClean()
        Dim o As String = Path.Combine(Root, "keep")
        Dim p As String = Path.Combine(o, "prog")
        Dim n As String = Path.Combine(p, "Zennelia.Aktuell")
        Directory.CreateDirectory(Path.Combine(p, "DEU", "hilfe"))
        Directory.CreateDirectory(Path.Combine(n, "DEU", "hilfe"))
        File.WriteAllText(Path.Combine(p, "DEU", "hilfe", "a.hlp"), "old")
        ' Different contents tell the copies apart, so the assert below can show the old one was
        ' not overwritten.
        File.WriteAllText(Path.Combine(n, "DEU", "hilfe", "a.hlp"), "new")
        Registry.SetValue(HKLMDirs, "ExePath", p & "/")
        Registry.SetValue(HKLMDirs, "RootPath", o & "/statik/")
        ' The link lies on the all-users desktop rather than the user's own.
        Dim link As String = Path.Combine(Zennelia.Environment.GetSpecialFolderPath(Zennelia.Environment.SpecialFolder.CommonDesktopdirectory), "GalnoRio.lnk")
        Dim shortcut As New Zennelia.Common.ShellShortcut(link)
        shortcut.Path = p & "/GalnoRio.exe"
        shortcut.Save()

        Using f As New frmInstallAdaptation
            f.Show()
            _ZenneliaLogFile = Path.Combine(o, "FileAdaptation.txt")
            f.cmdOK.PerformClick()
            f.Close()
        End Using

        ' The target already held a.hlp, so the old file stays in place with its content
        ' unchanged.
        Assert.Equal("old", File.ReadAllText(Path.Combine(p, "DEU", "hilfe", "a.hlp")))
        Assert.Equal(n & "/GalnoRio.exe", New Zennelia.Common.ShellShortcut(link).Path)
    End Sub
End Class
