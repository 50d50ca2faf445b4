Imports System.IO
Imports Microsoft.Win32

Module main

    Sub Main()
        Dim fileRegistry$   ' Registry
        Dim dirRoot$        ' Zennelia-Root
        Dim dirUser$        ' User Settings
        Dim dirCache$       ' Zennelia-Cache
        Dim configExe$      ' Configurationsdatei

        ' Ermitteln von Installationsdirectories 
        fileRegistry = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Valsatec + Beldevan GmbH\Globals\Directories", "ExePath", "???")

        ' Nothing means the key is missing; "???" means only the ExePath value is missing.
        If fileRegistry Is Nothing OrElse fileRegistry = "???" Then
            MsgBox("Keine ZENNELIA-Installation gefunden.")
            Return
        End If
        ' Without this, the cut below would stop at the trailing backslash and leave the folder
        ' unchanged.
        If fileRegistry.EndsWith("\") OrElse fileRegistry.EndsWith("/") Then
            fileRegistry = fileRegistry.Substring(0, fileRegistry.Length - 1)
        End If
        ' Parent of ExePath: "C:\A\Bin\" gives "C:\A", "/opt/A/Bin/" gives "/opt/A".
        dirRoot = fileRegistry.Substring(0, fileRegistry.LastIndexOfAny("\/".ToCharArray()))  ' Wert aus Registry nach root beschneiden
        Dim dirService$ = Path.Combine(dirRoot, "Zennelia.Service")
        dirUser = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        dirCache = Path.Combine(dirUser, "Zennelia", "___Cache")

        ' Konfigurationsdateien
        configExe = Path.Combine(dirService, "ZenneliaConfig.exe.config")

        ' Programm-Exe angeben
        Dim pgmZenneliaConfig$ = Path.Combine(dirService, "ZenneliaConfig.exe")
        If Not File.Exists(pgmZenneliaConfig) Then
            MsgBox("ZenneliaConfig zur Deinstallation ist nicht vorhanden.")
            Return
        End If

        ' Starten und warten, bis Programm fertig
        Dim dom As AppDomain
        Dim setup As New AppDomainSetup()
        setup.ApplicationName = "ZenneliaConfig"
        setup.ApplicationBase = dirService
        ' The tool runs from copies placed in dirCache, so its installed files stay deletable.
        setup.ShadowCopyFiles = "true"
        setup.CachePath = dirCache
        ' The tool reads its own config file, not this helper's.
        setup.ConfigurationFile = configExe
        dom = AppDomain.CreateDomain("ZenneliaConfig", AppDomain.CurrentDomain.Evidence, setup)

        Dim areg$ = "Software\Valsatec + Beldevan GmbH\Globals\Directories"
        Dim mode% = 1
        Dim cust$ = "Uninstall"
        Try
            ' Written before the tool starts; if writing fails, the tool is not run. Flushed, as the
            ' tool's new domain reads the registry from disk, where Mono writes it seconds later.
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(areg)
                key.SetValue(cust, mode)
                key.Flush()
            End Using
            ' Installer auführen
            dom.ExecuteAssembly(pgmZenneliaConfig)
        Catch ex As Exception
            Dim mess$ = "Fehler bei der Ausführung der De-Installation"
            mess += ex.Message
            MsgBox(mess)
        End Try

        ' Applikationsdomäne entladen
        AppDomain.Unload(dom)

        ' Cache-Directory löschen
        If Directory.Exists(dirCache) Then
            ' The domain is unloaded first, which releases the shadow copies in this folder.
            Directory.Delete(dirCache, True)
        End If

    End Sub

End Module
