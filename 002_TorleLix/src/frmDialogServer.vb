' Lets an administrator install, uninstall, start or stop a Firebird server and write the database
' alias that points at the Zennelia database file. On load the form checks admin rights, finds the
' server install folder, wraps it in a clsFirebird and turns the reported server status into an
' fbStatus. SetActionStatus then enables only the radio buttons that fit that state and preselects
' mAction. cmdInstallServer_Click carries out mAction and ends each branch with a new
' SetActionStatus call, so the enabled actions follow the server state. Progress text goes to the
' infoInstallServer list through LocalMessage.
Imports System.Windows.Forms
Imports System.IO


Friend Class frmDialogServer

    ''' <summary>
    ''' Created in frmServer_Load and replaced after an install with an instance for the newly
    ''' chosen folder; the install, status and alias handlers all work on this one object.
    ''' </summary>
    Private mFBserver As clsFirebird

    '**************************************************************************************
    '*
    '* Private Declarations
    '*
    Private mFBServerZenneliaStatus As Boolean = True

    ''' <summary>
    ''' Server state as seen by the form; SetActionStatus maps each value to the set of actions the
    ''' user may choose.
    ''' </summary>
    Enum fbStatus
        noStatus
        installed
        notInstalled
        serviceStopped
        serviceStarted
    End Enum
    ''' <summary>
    ''' The action the install button will run; set by SetActionStatus and by the four radio button
    ''' Click handlers.
    ''' </summary>
    Enum fbAction
        noaction
        installieren
        deinstallieren
        serviceStop
        serviceStart
    End Enum
    Private mActionStatus As fbStatus
    Private mAction As fbAction

    '**************************************************************************************
    '*
    '* Handlers
    '*
    Private Sub frmServer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        System.Windows.Forms.Application.EnableVisualStyles()

        ' Without admin rights the form closes before any clsFirebird is created, so mFBserver is
        ' still Nothing at that point.
        CheckAdminStatus()
        If Not m_ProgramAdminStatus Then
            MsgBox(My.Resources.AdminRequired)
            Me.Close()
            Return
        End If
        txPathServerProgram.Enabled = False

        Dim InstallServerPath As String
        Dim testAliasConf As String
        Dim aliasloaded As Boolean

        'Programm Status laden
        InstallServerPath = Me.GetFBServerInstallPath()

        ' infoInstallServer is handed over so the server class can report into the same list the
        ' form writes to.
        mFBserver = New clsFirebird(InstallServerPath, infoInstallServer)

        ' Each reported status selects a radio button and an fbStatus; PerformClick raises the
        ' radio's Click handler, which sets mAction, and SetActionStatus then sets the same action
        ' again, so both paths agree, for example Stopped gives serviceStart.
        Select Case mFBserver.ServerRunning

            Case clsFirebird.EnumServerStatus.notinstalled

                ' In the not-installed case the tool and user checks run, but their results are
                ' not used here.
                mFBserver.CheckFirebirdTools()
                mFBserver.CheckZenneliaUser(True)
                rbServerInstall.PerformClick()
                Call SetActionStatus(fbStatus.notInstalled)

            ' The Zennelia user is checked only when the server is already running.
            Case clsFirebird.EnumServerStatus.Running
                Call CheckZenneliaUser(mFBserver)
                rbServerUnInstall.PerformClick()
                Call SetActionStatus(fbStatus.installed)

            Case clsFirebird.EnumServerStatus.Stopped
                rbServerServiceStart.PerformClick()
                Call SetActionStatus(fbStatus.serviceStopped)

            Case clsFirebird.EnumServerStatus.unknown
                LocalMessage(My.Resources.Server_Status_Not_Available)
                LocalMessage(My.Resources.Server_Firebird_Installation_Not_Available)

                rbServerInstall.PerformClick()
                Call SetActionStatus(fbStatus.noStatus)
        End Select

        ' Enabled after every status, including unknown, where the install action is preselected.
        cmdInstallServer.Enabled = True

        'Path darstellen:
        txPathServerProgram.Text = InstallServerPath

        'AliasInfo aus DB File lesen (falls vorhanden)
        testAliasConf = mFBserver.AliasInfoFromFile


        ' A Nothing or empty alias entry counts as not loaded. In that case the default data
        ' folder and "ZenneliaDB.FFD" are shown.
        aliasloaded = True

        'Teste:
        If testAliasConf Is Nothing Then
            aliasloaded = False
        ElseIf testAliasConf.Length = 0 Then
            aliasloaded = False
        End If

        If Not aliasloaded Then

            'Firebird Database anzeigen
            txPathDB.Text = GetFBServerDataPath()
            txNameDB.Text = "ZenneliaDB.FFD"
        Else

            'Database Files anzeigen
            txPathDB.Text = Path.GetDirectoryName(testAliasConf)
            ' A loaded alias path is split into folder and file name, for example
            ' "D:\Data\ZenneliaDB.FFD" gives "D:\Data" and "ZenneliaDB.FFD".
            txNameDB.Text = Path.GetFileName(testAliasConf)
        End If
        ' The alias name is fixed and does not come from the alias file that was read above.
        txAliasDB.Text = "FRILODATABASE"
        ' The return value is not used here; cmdServerStatus_Click treats a negative result as
        ' "not installed".
        mFBserver.ServerInfo()
    End Sub

    ''' <summary>
    ''' Only the none and unknown user states show a message box; added and exist pass silently.
    ''' </summary>
    Private Sub CheckZenneliaUser(ByVal fbServer As clsFirebird)

        Select Case fbServer.CheckZenneliaUser(True)
            Case clsFirebird.EnumUserStatus.added
            Case clsFirebird.EnumUserStatus.exist
            Case clsFirebird.EnumUserStatus.none
                MsgBox(My.Resources.Server_User_Entry_Not_Available)
            Case clsFirebird.EnumUserStatus.unknown
                MsgBox(My.Resources.Server_User_Database_Not_Available)
        End Select
    End Sub


    '--------------------------------------------------------------------------------------------
    ' Name: SetActionStatus
    ' Beschreibung: Setzt die Variable mActionStatus und gibt die zum Status passenden Aktionen frei.
    Private Sub SetActionStatus(ByVal status As fbStatus)

        ' All action controls are disabled first so that each case enables only its own, for
        ' example serviceStopped enables uninstall, service start and the alias save button, while
        ' installed enables service stop and uninstall.
        mActionStatus = status

        'Dem User alle folgenden Aktionen vorerst untersagen:
        rbServerServiceStart.Enabled = False
        rbServerServiceStop.Enabled = False
        rbServerUnInstall.Enabled = False
        rbServerInstall.Enabled = False

        txPathServerProgram.Enabled = False
        cmdFolderProgram.Enabled = False

        cmdAliasSave.Enabled = False

        Select Case status
            Case fbStatus.installed
                'Aktion bei nur deinstallieren:
                rbServerServiceStop.Enabled = True
                rbServerUnInstall.Enabled = True
                rbServerUnInstall.Checked = True

                mAction = fbAction.deinstallieren

            Case fbStatus.noStatus, fbStatus.notInstalled
                'Aktion bei nur installieren:
                rbServerInstall.Enabled = True
                rbServerInstall.Checked = True
                mAction = fbAction.installieren

                txPathServerProgram.Enabled = True
                cmdFolderProgram.Enabled = True

            Case fbStatus.serviceStopped
                rbServerUnInstall.Enabled = True
                rbServerServiceStart.Enabled = True
                rbServerServiceStart.Checked = True
                mAction = fbAction.serviceStart

                cmdAliasSave.Enabled = True
            Case fbStatus.serviceStarted
                rbServerUnInstall.Enabled = True
                rbServerServiceStop.Enabled = True
                rbServerServiceStop.Checked = True
                mAction = fbAction.serviceStop
        End Select
    End Sub

    ''' <summary>
    ''' Refresh repaints the list at once so messages show during long operations; setting TopIndex
    ''' to Count - 2 scrolls the list so the last two entries are at the top, for example with five
    ''' entries TopIndex becomes 3.
    ''' </summary>
    Private Sub LocalMessage(ByVal text As String)

        With Me.infoInstallServer
            .Items.Add(text)
            .Refresh()
            If .Items.Count > 1 Then
                .TopIndex = .Items.Count - 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Prefers the path clsFBRunning reports and falls back to the Program Files folder, so the
    ''' load handler always gets a path to show and to build clsFirebird with.
    ''' </summary>
    Private Function GetFBServerInstallPath() As String

        Dim fbFound As New clsFBRunning

        Dim strPath As String
        strPath = fbFound.path
        ' When clsFBRunning gives no path, the default Program Files\Zennelia.Firebird folder is
        ' offered.
        If strPath Is Nothing Then

            Dim svPath As String

            svPath = Nothing
            svPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            svPath = Path.Combine(svPath, "Zennelia.Firebird")

            Return svPath
        End If
        Return strPath
    End Function

    Private Function GetFBServerDataPath() As String
        Dim svPath As String
        svPath = GetJalbeRaationEnviromentPath()

        Return svPath
    End Function


    ''' <summary>
    ''' The first drive whose root the path starts with decides the result: network, CD and
    ''' removable drives show a message and give False, a fixed drive gives True. Any other drive
    ''' type leaves the loop, and reaching the end of the function returns the Boolean default,
    ''' False.
    ''' </summary>
    Public Function CheckLocalPath(ByVal path As String) As Boolean
        Dim sDrive() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives

        Dim itm As System.IO.DriveInfo

        Dim status As Boolean

        status = True

        'Laufwerk nachschauen
        For Each itm In sDrive

            ' A match at index 0 means the path begins with the drive's root name, for example
            ' "D:\Data" with drive "D:\".
            If path.IndexOf(itm.ToString) = 0 Then

                Select Case itm.DriveType

                    Case IO.DriveType.Network
                        MsgBox(My.Resources.Server_Net_Disk_Not_Allowed)
                        Return False

                    Case IO.DriveType.CDRom
                        MsgBox(My.Resources.Server_Fixed_Disk_Required)
                        Return False

                    Case IO.DriveType.Removable
                        MsgBox(My.Resources.Server_Removable_Disk_Not_Allowed)
                        Return False

                    Case IO.DriveType.Fixed
                        Return True

                    Case Else
                        Exit For

                End Select
            End If
        Next

    End Function


    ''' <summary>
    ''' Runs the action in mAction. The message list is cleared first, so only the output of this
    ''' run is shown.
    ''' </summary>
    Private Sub cmdInstallServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstallServer.Click

        Dim pathServer As String
        Dim srfn As String

        infoInstallServer.Items.Clear()


        Select Case mAction
            Case fbAction.installieren

                pathServer = txPathServerProgram.Text

                'Installieren
                ServerSettings.FirebirdInstall(pathServer, infoInstallServer)

                'Instanz beschaffen
                mFBserver = New clsFirebird(pathServer, infoInstallServer)

                'Alias-Datei anlegen und füllen
                srfn = txPathDB.Text
                ' The alias file name is the data folder joined with the database name, for
                ' example "D:\Data" and "ZenneliaDB.FFD" give "D:\Data\ZenneliaDB.FFD".
                srfn = Path.Combine(srfn, txNameDB.Text)

                ' The alias is written through the new instance, so it relates to the folder just
                ' installed into.
                If mFBserver.AliasInfoToFile(srfn) Then

                    LocalMessage(My.Resources.Server_Alias_Written_To_File)

                Else

                    LocalMessage(My.Resources.Server_Error_During_Write_Of_Alias)

                End If

                ' The form switches to the installed state only if the server reports Running
                ' after the install; otherwise the install action stays selected.
                If mFBserver.ServerRunning = clsFirebird.EnumServerStatus.Running Then
                    SetActionStatus(fbStatus.installed)
                    rbServerUnInstall.PerformClick()
                End If


            Case fbAction.deinstallieren
                ' Answering anything but Yes leaves the method before any service or file is
                ' touched.
                If Not mFBServerZenneliaStatus Then
                    Dim s As String = ""
                    s = s & My.Resources.Server_Firebird_Uninstall_001 & vbCrLf
                    s = s & My.Resources.Server_Firebird_Uninstall_002 & vbCrLf & vbCrLf
                    s = s & My.Resources.Server_Firebird_Uninstall_003 & vbCrLf

                    If MsgBox(s, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return

                End If

                ' The service is stopped before it is uninstalled, and registry entries and files
                ' are removed last.
                mFBserver.StopService()
                mFBserver.UnInstallService()
                mFBserver.UnInstallRegistry()
                mFBserver.RemoveFiles()
                SetActionStatus(fbStatus.notInstalled)
                rbServerInstall.PerformClick()

            ' After starting or stopping, the state is set to the opposite action, so the next
            ' click reverses it.
            Case fbAction.serviceStart
                mFBserver.StartService()
                SetActionStatus(fbStatus.serviceStarted)
                rbServerServiceStop.PerformClick()

            Case fbAction.serviceStop
                mFBserver.StopService()
                SetActionStatus(fbStatus.serviceStopped)
                rbServerServiceStart.PerformClick()
        End Select
    End Sub


    ''' <summary>
    ''' The Click handlers only change mAction; choosing install also lets the user edit the server
    ''' path again.
    ''' </summary>
    Private Sub rbServerInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbServerInstall.Click
        mAction = fbAction.installieren
        txPathServerProgram.Enabled = True
    End Sub
    Private Sub rbServerServiceStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbServerServiceStart.Click
        mAction = fbAction.serviceStart
    End Sub
    Private Sub rbServerServiceStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbServerServiceStop.Click
        mAction = fbAction.serviceStop
    End Sub
    Private Sub rbServerUnInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbServerUnInstall.Click
        mAction = fbAction.deinstallieren
    End Sub

    ''' <summary>
    ''' Shows the current date and time in the status field on each timer tick.
    ''' </summary>
    Private Sub TimerStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        c1StatusTime.Text = Now.ToString
    End Sub

    Private Sub cmdServerStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServerStatus.Click
        Dim dbPath As String

        infoInstallServer.Items.Clear()

        ' A negative ServerInfo result ends the report before the user and alias checks.
        If mFBserver.ServerInfo() < 0 Then
            infoInstallServer.Items.Add(My.Resources.Server_Firebird_Not_Installed)
            Return
        End If

        If mFBserver.ServerRunning() = clsFirebird.EnumServerStatus.Running Then
            ' Only the exist and none states add a line; any other user state adds nothing.
            Select Case mFBserver.CheckZenneliaUser(False)
                Case clsFirebird.EnumUserStatus.exist
                    infoInstallServer.Items.Add(My.Resources.ZenneliaUser_002)
                Case clsFirebird.EnumUserStatus.none
                    infoInstallServer.Items.Add(My.Resources.Server_Zennelia_User_Not_Available)
            End Select
        End If

        ' Without a running-server path no alias file can be located, so the alias part of the
        ' report is skipped.
        dbPath = GetFBRunningPath()

        If dbPath Is Nothing Then Return
        dbPath = Path.Combine(dbPath, "aliases.conf")

        Dim AliasContent As String
        Dim Content() As String
        Dim Item As String

        AliasContent = ServerSettings.ServerGetAliasContent(dbPath)
        LocalMessage(My.Resources.Server_Alias_Info)

        ' Long alias text is wrapped at backslashes: pieces are added back with a trailing "\"
        ' until the line is longer than 60 characters, then it is shown with "..." and the next
        ' line starts with "...\". For example pieces of 30, 25 and 10 characters reach 68
        ' characters on the third piece and are shown as one line.
        Content = AliasContent.Split("\"c)
        AliasContent = ""
        For Each Item In Content
            AliasContent += Item & "\"
            If AliasContent.Length > 60 Then
                LocalMessage(AliasContent & "...")
                AliasContent = "...\"
            End If
        Next
        LocalMessage(AliasContent)

    End Sub

    ''' <summary>
    ''' Starts the dialog in the default Program Files folder; a chosen folder is accepted only when
    ''' CheckLocalPath allows its drive.
    ''' </summary>
    Private Sub cmdFolderProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolderProgram.Click

        Dim programPath As String

        programPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)


        FolderSelect.SelectedPath = Path.Combine(programPath, "Zennelia.Firebird")
        FolderSelect.RootFolder = Environment.SpecialFolder.MyComputer

        If FolderSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Me.CheckLocalPath(FolderSelect.SelectedPath) Then

                txPathServerProgram.Text = FolderSelect.SelectedPath
            End If
        End If

    End Sub

    ''' <summary>
    ''' The data folder is chosen in the same way, starting from the environment path, and must also
    ''' pass CheckLocalPath.
    ''' </summary>
    Private Sub cmdFolderData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolderData.Click

        FolderSelect.SelectedPath = GetJalbeRaationEnviromentPath()
        FolderSelect.RootFolder = Environment.SpecialFolder.MyComputer

        If FolderSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Me.CheckLocalPath(FolderSelect.SelectedPath) Then

                txPathDB.Text = FolderSelect.SelectedPath

            End If
        End If

    End Sub
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub txPathServerProgram_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPathServerProgram.LostFocus
    End Sub


    ''' <summary>
    ''' Writes the alias for the folder and file name in the text boxes, joined as in the install
    ''' branch; without a server object it only reports that the server is not installed.
    ''' </summary>
    Private Sub cmdAliasSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAliasSave.Click

        Dim resultString As String

        If mFBserver Is Nothing Then
            LocalMessage(My.Resources.Server_Not_Installed)
            Return
        End If

        With Me
            resultString = .txPathDB.Text
            resultString = IO.Path.Combine(resultString, .txNameDB.Text)
        End With

        If mFBserver.AliasInfoToFile(resultString) Then

            LocalMessage(My.Resources.Server_Alias_Written_To_File)

        Else

            LocalMessage(My.Resources.Server_Error_During_Write_Of_Alias)

        End If

    End Sub

    ''' <summary>
    ''' Opens aliases.conf from the running server's folder in Notepad; cmdServerStatus_Click reads
    ''' the same file for its report.
    ''' </summary>
    Private Sub cmdAliasShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAliasShow.Click
        Dim dbPath As String

        dbPath = GetFBRunningPath()

        If dbPath Is Nothing Then
            MsgBox(My.Resources.Server_Not_Installed)
            Return
        End If

        dbPath = Path.Combine(dbPath, "aliases.conf")
        ServiceFunctions.ShowDataWithNotepad(dbPath)
    End Sub

End Class
