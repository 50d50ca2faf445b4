' Fills the shared grid fxShowVarious with one of several system views (assemblies reported by the
' cache utility, Windows services, processes or drives), and also handles several menu commands of
' the form. The view is chosen by radio buttons that store it in _variousContent, so the click,
' double-click and row-change handlers know how to read the selected row. While ShowGAC rebuilds
' the grid, _variousStatusLoad is True, so row changes fired during the rebuild do not open the
' detail panel. The form also reads and writes the per-user server list XML, and registers or
' unregisters assemblies named in a text file. The register loops call ProgressInit, then
' ProgressSetInfo and ProgressPerformStep for each line, then ProgressClose.
Imports System.IO
Imports System.Environment
Imports System.ServiceProcess
Imports System.xml
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.ComponentModel
Imports C1.Win.C1Ribbon
Imports C1.Win.C1FlexGrid

Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

#Region "Declarations"

#End Region

#Region "Server Kontrolle im frmDialogFull"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Runs the utility returned by GetGACUtility with "/l", parses each listed assembly into four
    ''' semicolon-separated fields and adds them as grid rows. Unless "all" is checked, only names
    ''' containing one of the fixed prefixes searched below are kept. If the utility file does not
    ''' exist, the grid is left untouched.
    ''' </summary>
    Private Sub ShowGAC()
        Dim ProcessOutput As StreamReader
        Dim myProcess As New Process
        Dim lzeilen As String()
        Dim strLine As String
        Dim lsuche As String
        Dim FlexIndex As Integer
        Dim WertMin, WertC1, WertFL, WertMax As Integer
        Dim lspalten As String()
        Dim spalten As String()
        Dim lp As Integer
        Dim lc0 As Integer
        Static isFirstCall As Boolean = True

        myProcess.StartInfo.FileName = GetGACUtility()

        ' Exiting here happens before the wait cursor and progress text are set, so nothing has to
        ' be restored.
        If File.Exists(myProcess.StartInfo.FileName) = False Then Exit Sub

        grpVarious.Text = "Assembly Cache"
        PanelGACInfo.Visible = False
        Cursor = Cursors.WaitCursor

        Me.ProgressSetInfo(My.Resources.AssemblyCacheRead)

        myProcess.StartInfo.Arguments = "/l"
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.StartInfo.CreateNoWindow = True
        myProcess.StartInfo.UseShellExecute = False
        myProcess.Start()
        ProcessOutput = myProcess.StandardOutput()

        ' The whole output is read before Close, so the child process cannot block on a full
        ' output pipe.
        lsuche = ProcessOutput.ReadToEnd()
        myProcess.Close()
        ProcessOutput.Close()


        lzeilen = lsuche.Split(ChrW(13))

        ' Must be set before Clear and the row additions, which move the cursor row and would
        ' otherwise run ShowGACInfo through RowColChange on a half-built grid.
        _variousStatusLoad = True
        FlexIndex = 0
        With fxShowVarious
            .ContextMenuStrip = popUpAssembly
            If .Rows.Count > 0 Then
                ' Remembers the selected row so it can be restored after the reload.
                FlexIndex = .Row
            End If
            .Clear()
            .Cols.Count = 4
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols(0).Caption = "Public Key"
            .Cols(1).Caption = "Assembly-Name"
            .Cols(2).Caption = "Version"
            .Cols(3).Caption = "Culture"
            .Cols(2).TextAlign = TextAlignEnum.LeftCenter
            .Cols(0).Visible = False
            .Cols(3).Visible = False
            .SelectionMode = SelectionModeEnum.Row
        End With


        ' Only when m_StatusZENNELIANet is set, the raw split lines are also written next to the
        ' executable as assemblyCache.txt.
        If GlobalDefinition.m_StatusZENNELIANet = True Then File.WriteAllLines(GlobalFunctions.Addpath(GlobalFunctions.GetCurrentExePath, "assemblyCache.txt"), lzeilen)

        For Each strLine In lzeilen

            lspalten = strLine.Split(ChrW(44))

            ' A usable entry has at least name, version, culture and token fields; headers and
            ' blank lines split into fewer pieces and are skipped.
            If lspalten.Length > 3 Then
                lp = lspalten(2).IndexOf("Culture")
                lc0 = lspalten(3).IndexOf("PublicKeyToken")
                ' Each field keeps the space after its comma, so a real entry finds "Culture" and
                ' "PublicKeyToken" at index 1. A match at index 0, which only a field without that
                ' space would give, is rejected.
                If lp > 0 And lc0 > 0 Then

                    'Suche nach dem letzten Start des Namens
                    WertMin = -1
                    WertC1 = lspalten(0).IndexOf("SandDock")
                    If WertC1 >= 0 Then WertMin = WertC1
                    WertC1 = lspalten(0).IndexOf("Firebird")
                    If WertC1 >= 0 Then WertMin = WertC1
                    WertFL = lspalten(0).IndexOf("FL.")
                    WertC1 = lspalten(0).IndexOf("C1.")
                    ' WertMin holds the position of the later of the first two prefixes found; an
                    ' "FL." match replaces it only when one of those was found too.
                    If WertFL >= 0 And WertMin >= 0 Then WertMin = WertFL
                    If WertMin >= 0 Or WertFL >= 0 Or WertC1 >= 0 Or rbShowVariousAll.Checked Then
                        ' The value from MyMax is the start index used to cut the name out of the
                        ' first field, dropping the text before it.
                        WertMax = MyMax(WertMin, WertFL, WertC1, 2)
                        ' Builds "token;name;version;culture" so the split on ';' yields exactly
                        ' the four grid columns 0 to 3. For example " PublicKeyToken=abc" becomes
                        ' "abc;".
                        strLine = lspalten(3).Replace("PublicKeyToken=", "") & ";"                      'PublicKey abschneiden
                        strLine = strLine & lspalten(0).Substring(WertMax) & ";"
                        strLine = strLine & lspalten(1).Replace("Version=", "")                         'Version Abschneiden()
                        strLine = strLine & ";"
                        strLine = strLine & lspalten(2).Replace("Culture=", "")                         'Culture Abschneiden()
                        spalten = strLine.Split(ChrW(59))
                        C1_FX_AddRowByTextArray(fxShowVarious, spalten)
                    End If
                End If
            End If
        Next

        ' Row 1 is the first data row and is already selected after the reload, so only a later
        ' row that still exists is restored.
        If FlexIndex > 1 And fxShowVarious.Rows.Count > FlexIndex Then fxShowVarious.Row = FlexIndex
        GridAdaptation(fxShowVarious, True)

        Me.ProgressClose()
        Cursor = Cursors.Default

        _variousStatusLoad = False

    End Sub

    ''' <summary>
    ''' Lists services into a three-column grid: service name, a status text from the resources and
    ''' the display name.
    ''' </summary>
    Private Sub ShowServices()
        Dim service As ServiceController
        Dim line As String
        Dim ZENNELIA As Boolean
        Dim Other As Boolean
        Dim spalten As String()

        ' A single snapshot; the status column is not updated while the list is shown. Where the
        ' system lists no services (Mono), the list stays empty.
        Dim ServiceList() As ServiceController = {}
        Try
            ServiceList = ServiceController.GetServices()
        Catch ex As Exception
        End Try
        ZENNELIA = True : Other = True

        grpVarious.Text = My.Resources.Service
        PanelGACInfo.Visible = False
        With fxShowVarious
            .ContextMenuStrip = popupService
            ' The service context menu is attached but disabled in this view.
            .ContextMenuStrip.Enabled = False
            .Clear()

            .Cols.Count = 3
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols(0).Caption = My.Resources.ServerName
            .Cols(1).Caption = My.Resources.ServiceStatus
            .Cols(2).Caption = My.Resources.ServiceDescription
        End With

        ' With "all" checked, Other stays False, ZENNELIA keeps its initial True and every service
        ' is listed. Otherwise only services whose name contains "firebird" in any case are
        ' listed.
        If rbShowVariousAll.Checked Then Other = False

        For Each service In ServiceList

            If Other = True Then
                ZENNELIA = False
                If service.ServiceName.ToLower.IndexOf("firebird") >= 0 Then ZENNELIA = True
            End If

            ' States other than Running, Stopped and Paused, such as the pending ones, all show
            ' the "unknown" resource text.
            If ZENNELIA = True Then
                line = service.ServiceName
                line = line & ChrW(9)
                Select Case service.Status
                Case ServiceControllerStatus.Running
                    line = line & My.Resources.ServerStarted
                Case ServiceControllerStatus.Stopped
                    line = line & My.Resources.ServceStopped
                Case ServiceControllerStatus.Paused
                    line = line & My.Resources.ServerPaused
                Case Else
                    line = line & My.Resources.ServceUnknown
                End Select

                line = line & ChrW(9) & service.DisplayName

                ' The fields are joined with tabs and split again, so a tab inside a display name
                ' would shift the columns.
                spalten = line.Split(ChrW(9))
                C1_FX_AddRowByTextArray(fxShowVarious, spalten)
            End If
        Next

        GridAdaptation(fxShowVarious, True)

    End Sub

    Private Sub cmdServerCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServerCheck.Click
        ' The current server's settings are written to the registry before the ping, and
        ' m_LastPingAction is reset so that PingAction starts from a fresh state.
        m_CurrentServer.SetRegistry()

        GlobalDefinition.m_LastPingAction = False
        PingAction()
    End Sub

    ''' <summary>
    ''' Loads servers from serverList.fml in the user folder, adding one ServerInfo per Server
    ''' element through AddServerObject, and then deletes the file.
    ''' </summary>
    Private Sub ReadServerList()
        Dim lPath As String

        lPath = GlobalFunctions.Addpath(GlobalDefinition.m_PathUserCU, "serverList.fml")
        ' Called with False before the existence check; SaveServerList calls CodingXML with True
        ' after it writes its file.
        ServiceFunctions.CodingXML(lPath, False, Nothing)

        If File.Exists(lPath) = False Then Exit Sub

        Dim fs = New FileStream(lPath, FileMode.Open, FileAccess.Read)
        ' An empty file is closed and kept; only a file that was parsed gets deleted below.
        If fs.Length = 0 Then
            fs.Close()
            Exit Sub
        End If
        fs.Close()

        Dim reader As XmlReader = XmlReader.Create(lPath)
        Dim lvalue As String
        Dim tmpServer As ServerInfo = Nothing

        Try
            While reader.Read
                Select Case reader.NodeType

                    Case XmlNodeType.Element
                        ' Start tags are compared in lower case, so "ServerName" and "servername"
                        ' both match.
                        Select Case reader.Name.ToLower
                            Case "server"
                                ' Every child value is written into the ServerInfo created here. A
                                ' child that appears before any Server element dereferences
                                ' Nothing, and the exception is swallowed by the outer Catch,
                                ' which ends the read with the servers added so far.
                                tmpServer = New ServerInfo(False)
                                tmpServer.SetDataDefaults()
                            Case "servername"
                                tmpServer.name = reader.ReadString
                            Case "serverpublicname"
                                tmpServer.publicName = reader.ReadString
                            Case "user"
                                tmpServer.user = reader.ReadString
                            Case "pw"
                                tmpServer.pw = reader.ReadString
                            Case "projectusealias"
                                ' Val reads the leading number of the text and gives 0 for text
                                ' that does not start with a number.
                                tmpServer.useAlias = Val(reader.ReadString)
                            Case "projectpath", "projectfile"           'Projectpath gilt nur für Componente, in ZENNELIA-Überprüfung ist immer projectfile zu lesen
                                tmpServer.dbDataFile = reader.ReadString
                            Case "projectalias"
                                tmpServer.aliasName = reader.ReadString
                            Case "projectfolderpath"
                                tmpServer.projectFolderPath = reader.ReadString
                            Case "localcomputer"
                                lvalue = reader.ReadString
                                tmpServer.localComputer = Val(lvalue)
                        End Select

                    Case XmlNodeType.EndElement
                        Select Case reader.Name
                            ' End tags are compared case-sensitively, so a record is added only
                            ' when its closing tag is exactly "Server", as SaveServerList writes
                            ' it.
                            Case "Server"
                                If Not tmpServer Is Nothing Then
                                    AddServerObject(tmpServer)
                                End If
                        End Select

                End Select

            End While
        Catch ex As Exception
        End Try
        reader.Close()

        ' The file is deleted after reading, even if parsing stopped early on an exception.
        File.Delete(lPath)

    End Sub

    ''' <summary>
    ''' Writes every entry of serverList to serverList.xml in the user folder as Serverliste/Server
    ''' elements, then passes the file to CodingXML with True. It does nothing when the user folder
    ''' is unset or missing.
    ''' </summary>
    Private Sub SaveServerList()
        If GlobalDefinition.m_PathUserCU = Nothing Then Exit Sub
        If Directory.Exists(GlobalDefinition.m_PathUserCU) = False Then Exit Sub

        Dim serverFile As String = GlobalFunctions.Addpath(GlobalDefinition.m_PathUserCU, "serverList.xml")
        Dim writer As XmlWriter = Nothing
        Dim objServ As ServerInfo
        Dim EX As Exception

        Try
            ' If the writer cannot be created, for example because the file is read-only or
            ' locked, the message is shown and nothing is written.
            writer = XmlWriter.Create(serverFile)
        Catch EX
            'serverList.xml ist geschrieben, sollte als ReadOnly gekennzeichnet sein
            MsgBox(EX.Message)
            Exit Sub
        End Try

        writer.WriteStartDocument()
        writer.WriteStartElement("Serverliste")

        For Each objServ In serverList

            writer.WriteStartElement("Server")
            ' The element names match the lower-cased cases in ReadServerList, with projectFile
            ' being read into dbDataFile.
            writer.WriteElementString("ServerName", objServ.name)
            writer.WriteElementString("ServerPublicName", objServ.publicName)
            writer.WriteElementString("User", objServ.user)
            writer.WriteElementString("PW", objServ.pw)
            writer.WriteElementString("projectFile", objServ.dbDataFile)
            writer.WriteElementString("projectAlias", objServ.aliasName)
            writer.WriteElementString("projectUseAlias", objServ.useAlias.ToString)
            writer.WriteElementString("projectFolderPath", objServ.projectFolderPath)
            writer.WriteElementString("localComputer", objServ.localComputer.ToString)
            writer.WriteEndElement()
        Next

        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()

        ServiceFunctions.CodingXML(serverFile, True, Nothing)

    End Sub

    ''' <summary>
    ''' Keeps the status bar clock current; ProgressPerformStep also updates it.
    ''' </summary>
    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        c1StatusTime.Text = Now.ToString
    End Sub

#End Region

#Region "Form Events"


    Private Sub StatusInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusInfo.TextChanged
        ' Repaints the status line at once so new text shows even while a long operation holds the
        ' UI thread.
        StatusLine.Refresh()
    End Sub

#End Region

#Region "Subroutine Dialog Options"

    Private Sub cmdDialogRegSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lfrmSetting As New frmSettings
        Style.SetStyleToControl(lfrmSetting)
        ' The registry view is refreshed only when the settings dialog is confirmed with OK.
        If lfrmSetting.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ShowRegistryZennelia()
        End If
    End Sub


    Private Sub cmdSQLScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lfrmTest As New frmSQLScript

        Style.SetStyleToControl(lfrmTest)

        lfrmTest.ShowDialog()
    End Sub

    Private Sub fxRegistryOpen(ByRef fx As C1FlexGrid)
        Dim process As New Process

        ' The registry key path is taken from column 0 of the selected row and handed to
        ' RegistryLastKey before regedit.exe is started.
        Dim key As String = fx(fx.RowSel, 0).ToString

        GlobalFunctions.RegistryLastKey(key)


        process.StartInfo.FileName = "regedit.exe"
        process.Start()

    End Sub

    Private Sub fxRegistryLM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxRegistryLM.Click
        _MouseModifierActive = False
    End Sub

    ''' <summary>
    ''' Opens Explorer rooted at the path in column 2 of the selected row. A path that contains
    ''' "Zennelia.Aktuell" after its first character is replaced by m_PathProgramRoot, and a path
    ''' equal to GetProgramPath(False) is left unchanged.
    ''' </summary>
    Private Sub fxregistryStartExplorer(ByVal fx As C1FlexGrid)
        Dim process As New Process
        Dim s As String
        s = fx(fx.RowSel, 2).ToString

        If s = GetProgramPath(False) Then

        ElseIf s.IndexOf("Zennelia.Aktuell") > 0 Then
            s = GlobalDefinition.m_PathProgramRoot
        End If

        If Directory.Exists(s) = True Then
            ' "/e,/root," opens Explorer in tree view with the given folder as its root.
            process.StartInfo.Arguments = "/e,/root," & s
            process.StartInfo.FileName = "explorer.exe"
            process.Start()
        Else
            ' The "%s" placeholder in the resource text is replaced with the path that was not
            ' found.
            MsgBox(My.Resources.PathDoesNotExist.Replace("%s", s))
        End If
    End Sub

    Private Sub AppMenuConfigHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppMenuConfigHelp.Click
        ShowWindowsDataWithApplication(GlobalFunctions.Addpath(GlobalFunctions.GetCurrentExePath, "ZENNELIADatabase.PDF"))
    End Sub

    Private Sub AppMenuHTMZenneliaHomepage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppMenuHTMZenneliaService.Click
        ShowWindowsDataWithApplication("www.vendor.example/service.htm")
    End Sub


    Private Sub AppMenuLayoutSilver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppMenuLayoutSilver.Click
        ' After the layout constant is stored globally, both this form and m_frmAddServer are
        ' restyled so they look the same.
        GlobalDefinition.m_VisualLayout = mC_Layout_Office2007Silver
        SetLayoutFullDialog()
        Style.SetStyleToControl(Me)
        Style.SetStyleToControl(m_frmAddServer)
    End Sub

    Private Sub AppMenuColorBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppMenuColorBlue.Click
        GlobalDefinition.m_VisualLayout = mC_Layout_Office2007Blue
        SetLayoutFullDialog()
        Style.SetStyleToControl(Me)
        Style.SetStyleToControl(m_frmAddServer)
    End Sub

    Private Sub AppMenuHTMZenneliaHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppMenuHTMZenneliaHome.Click
        ShowWindowsDataWithApplication("www.vendor.example")
    End Sub

    Private Sub cmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds each file from GetZenneliaAssemblyFileList that passes VerifyDLLToGAC to the assembly
    ''' cache. Rejected files do not advance the progress bar. Each file is logged to
    ''' _globalProtocol when that log exists.
    ''' </summary>
    Private Sub AssemblyLoadZENNELIAEnvironmentFromDialog()
        Dim filelist As String()
        Dim file As String
        Dim datei As String
        Dim c1_progress As clsC1Progress
        Dim lComment As String

        filelist = GetZenneliaAssemblyFileList()
        If filelist Is Nothing Then Exit Sub
        If filelist.Length = 0 Then Exit Sub

        c1_progress = New clsC1Progress(C1Status, 0, filelist.Length)
        lComment = My.Resources.Basic_Component_To_GAC
        c1_progress.SetRemark = lComment
        For Each file In filelist
            If VerifyDLLToGAC(file) = True Then
                datei = Path.GetFileName(file)
                c1_progress.PerformStep(0, datei)
                If GlobalDefinition._globalProtocol IsNot Nothing Then GlobalDefinition._globalProtocol.WriteLine(lComment & " : " & datei)
                GlobalFunctions.Assembly_AddToCache(file, False)
            End If
        Next file
        c1_progress.Close()
    End Sub

    ''' <summary>
    ''' Each line of AssemblyToRegistry.txt is a file-name pattern, searched recursively under the
    ''' Zennelia.Net folder of the program path. Only the first match of each pattern is registered,
    ''' and patterns with no match still advance the progress bar.
    ''' </summary>
    Private Sub AssemblyRegASMFromDialog()
        Dim lsArr() As String, lsuchtext As String
        Dim lspath As String
        Dim lsPfad As String
        Dim lzeilen() As String
        Dim lkomment As String

        lspath = GetZenneliaServicePath()
        If Directory.Exists(lspath) = False Then Exit Sub
        lspath = Path.Combine(lspath, "AssemblyToRegistry.txt")
        If File.Exists(lspath) = False Then Exit Sub
        lzeilen = File.ReadAllLines(lspath)
        If lzeilen.Length = 0 Then Exit Sub

        C1RemarkLeft.Text = "Register Assembly"
        lsPfad = Path.Combine(GetProgramPath(False), "Zennelia.Net")
        If Directory.Exists(lsPfad) = False Then Exit Sub

        lkomment = My.Resources.ComponentRegister
        ' The maximum is one above the number of lines, so after the loop the bar stops one step
        ' short of full. For 3 lines the maximum is 4 and the final value is 3.
        Me.ProgressInit(0, lzeilen.Length + 1)
        For Each lsuchtext In lzeilen
            lsArr = Directory.GetFiles(lsPfad, lsuchtext, SearchOption.AllDirectories)
            Me.ProgressSetInfo(lkomment & lsuchtext)
            If lsArr.Length > 0 Then
                GlobalFunctions.Assembly_AddToRegistry(lsArr(0), True, True)
            End If
            Me.ProgressPerformStep()
        Next
        Me.ProgressClose()
    End Sub

    ''' <summary>
    ''' Mirrors AssemblyRegASMFromDialog with the third argument False. It searches under
    ''' m_PathProgram instead of GetProgramPath(False).
    ''' </summary>
    Private Sub AssemblyRegASMUnregister()
        Dim lsArr() As String, lsuchtext As String
        Dim lspath As String
        Dim lsPfad As String
        Dim lzeilen() As String
        Dim lkomment As String

        lspath = GetZenneliaServicePath()
        lspath = Path.Combine(lspath, "AssemblyToRegistry.txt")

        If File.Exists(lspath) = False Then Exit Sub
        lzeilen = File.ReadAllLines(lspath)
        If lzeilen.Length = 0 Then Exit Sub

        lsPfad = Path.Combine(GlobalDefinition.m_PathProgram, "Zennelia.Net")

        If Directory.Exists(lsPfad) = False Then Exit Sub

        C1RemarkLeft.Text = "Unregister Assembly"
        lkomment = My.Resources.ComponentRegistryOff
        Me.ProgressInit(0, lzeilen.Length + 1)
        For Each lsuchtext In lzeilen
            lsArr = Directory.GetFiles(lsPfad, lsuchtext, SearchOption.AllDirectories)
            Me.ProgressSetInfo(lkomment & lsuchtext)
            If lsArr.Length > 0 Then
                GlobalFunctions.Assembly_AddToRegistry(lsArr(0), True, False)
            End If
            Me.ProgressPerformStep()
        Next
        Me.ProgressClose()

    End Sub

#End Region


    Private Sub rdShowAssemblies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdShowAssemblies.Click
        _variousContent = GlobalDefinition.eVariousContent.assemblies
        ' Each view switch resets the filter radio to the restricted choice before the grid is
        ' refilled, so a new view never opens on the full list.
        rbShowVariousFRILOonly.Checked = True 'Die Anzeige der gesamten GAC ist Blödsinn
        ShowGAC()
    End Sub

    Private Sub rdShowProcesses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdShowProcesses.Click
        _variousContent = GlobalDefinition.eVariousContent.processes
        rbShowVariousFRILOonly.Checked = True
        ShowProcesses()
    End Sub

    Private Sub rbShowDisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbShowDisk.Click
        _variousContent = GlobalDefinition.eVariousContent.disks
        rbShowVariousFRILOonly.Checked = True
        ShowDrives()
    End Sub

    Private Sub rdShowServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdShowServices.Click
        _variousContent = GlobalDefinition.eVariousContent.services
        rbShowVariousFRILOonly.Checked = True
        ShowServices()
    End Sub


    Private Sub fxShowVarious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fxShowVarious.Click

        ' Only the assemblies view has a detail panel; other views ignore single clicks.
        Select Case _variousContent
            Case GlobalDefinition.eVariousContent.assemblies
                ShowGACInfo()
            Case Else
        End Select
    End Sub

    Private Sub fxShowVarious_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fxShowVarious.DoubleClick
        Dim gacFile() As String
        Dim file As String
        Dim myProcess As Process
        Dim Valu As String

        Select Case _variousContent
            Case GlobalDefinition.eVariousContent.assemblies
                With fxShowVarious
                    Valu = Trim(.Item(.Row, 1).ToString)
                End With

                ' Searches only by name, with no version or key, and opens Explorer in the folder
                ' of the first hit.
                gacFile = GACSearch(Valu, Nothing, Nothing)
                If gacFile Is Nothing OrElse gacFile.Length = 0 Then Exit Sub
                file = Path.GetDirectoryName(gacFile(0))
                If file Is Nothing Then Exit Sub

                myProcess = New Process

                myProcess.StartInfo.Arguments = file
                myProcess.StartInfo.FileName = "explorer.exe"
                myProcess.Start()

            Case GlobalDefinition.eVariousContent.disks
                ' In the drives view, column 0 holds the drive path handed to ExplorerStarten.
                ExplorerStarten(fxShowVarious.Item(fxShowVarious.Row, 0).ToString())
        End Select


    End Sub

    Private Sub fxShowVarious_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fxShowVarious.KeyUp
        ' Ctrl+Shift+N sets the machine-wide policy value EnableLinkedConnections to DWORD 1.
        ' Opening the key for writing needs rights under HKEY_LOCAL_MACHINE; a SecurityException
        ' is shown as a message.
        If e.Control = True And e.KeyCode = Keys.N And e.Shift = True Then
            Dim lpKey As String
            Dim lpValue As String
            Dim lRegKey As Microsoft.Win32.RegistryKey

            lpKey = "Software\Microsoft\Windows\CurrentVersion\Policies\System"
            lpValue = "EnableLinkedConnections"

            Try
                lRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(lpKey, True)
            Catch ex As System.Security.SecurityException
                MsgBox(ex.Message)
                Exit Sub
            End Try
            lRegKey.SetValue(lpValue, 1, Microsoft.Win32.RegistryValueKind.DWord)
            lRegKey.Close()

            MsgBox(My.Resources.MessageEnableLinkedConnection)
        End If

    End Sub

    Private Sub fxShowVarious_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fxShowVarious.MouseDown
        ' Moves the selection to the row under the mouse, so the context menu opened by a right
        ' click applies to that row.
        fxShowVarious.RowSel = fxShowVarious.MouseRow
    End Sub

    Private Sub fxShowVarious_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fxShowVarious.RowColChange

        ' Ignored while ShowGAC is rebuilding the grid.
        If _variousStatusLoad = True Then Exit Sub

        Select Case _variousContent
            Case GlobalDefinition.eVariousContent.assemblies
                ShowGACInfo()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Fills the detail panel for the selected assembly row from the files found by GACSearch for
    ''' its name, version and key. A Nothing result leaves the panel as it was. An empty result
    ''' shows the "not in cache" texts. A hit shows file size, date and file version.
    ''' </summary>
    Private Sub ShowGACInfo()
        Dim gacFile() As String
        Dim infoDatei As String
        Dim name, vers, token, publikey As String
        Dim LzF As System.IO.FileInfo
        Dim FvI As FileVersionInfo

        If _variousStatusLoad = True Then Exit Sub
        PanelGACInfo.Visible = True

        With fxShowVarious
            ' Reads the four columns in the order ShowGAC wrote them: column 0 holds the token
            ' text, and column 3 holds the culture.
            publikey = Trim(.Item(.Row, 0).ToString)
            name = Trim(.Item(.Row, 1).ToString)
            vers = Trim(.Item(.Row, 2).ToString)
            token = Trim(.Item(.Row, 3).ToString)
        End With

        gacFile = GACSearch(name, vers, publikey)

        If gacFile Is Nothing Then Exit Sub

        If gacFile.Length = 0 Then
            txVarious1.Text = name
            txVarious2.Text = "-------------------------"
            txVarious3.Text = My.Resources.VariousLine1
            txVarious4.Text = My.Resources.VariousLine2
            txVarious6.Text = My.Resources.VariousLine3
            Exit Sub
        End If
        ' Selects the first returned path that contains the version text.
        infoDatei = GACGetAssemblyByVersion(gacFile, vers)
        If System.IO.File.Exists(infoDatei) = True Then
            LzF = New IO.FileInfo(infoDatei)
            FvI = FileVersionInfo.GetVersionInfo(infoDatei)
            txVarious1.Text = LzF.Name
            ' "###,###" groups thousands, so 12345 bytes shows as "12,345 Byte" with the current
            ' culture's separator, and 0 bytes shows as an empty number.
            txVarious2.Text = LzF.Length.ToString("###,###") & " Byte"
            txVarious3.Text = LzF.LastWriteTime.ToString
            txVarious4.Text = vers
            txVarious5.Text = FvI.FileVersion
            txVarious6.Text = publikey
            txVarious7.Text = token
        Else
            txVarious1.Text = My.Resources.VariousNotFound
            txVarious2.Text = "???"
            txVarious3.Text = "???"
            txVarious4.Text = "???"
            txVarious6.Text = "???"
            txVarious7.Text = "???"
        End If
    End Sub

#Region "GAC anzeigen"

    Public Function GACGetAssemblyByVersion(ByVal files() As String, ByVal version As String) As String
        Dim testFile As String
        For Each testFile In files
            If testFile.IndexOf(version) > 0 Then Return testFile
        Next
        Return Nothing
    End Function

#End Region

#Region "Progress"

    Public Sub ProgressInit(ByVal minWert As Integer, ByVal maxWert As Integer)
        ' A negative maximum is ignored and the bar stays hidden.
        If maxWert < 0 Then Exit Sub
        C1StatusProgressBar.Visible = True
        C1StatusProgressBar.Maximum = maxWert
        C1StatusProgressBar.Minimum = minWert
        C1StatusProgressBar.Value = minWert
        ' A zero maximum is raised to 1 so the bar still has a range to show.
        If C1StatusProgressBar.Maximum = 0 Then C1StatusProgressBar.Maximum = 1
    End Sub

    Public Sub ProgressSetInfo(ByVal infoText As String)
        c1StatusInfoRight.Visible = True
        c1StatusInfoRight.Text = infoText
        C1Status.Refresh()
    End Sub

    Public Sub ProgressPerformStep()
        ' The value is capped at Maximum, so extra steps do not raise an out-of-range error.
        If C1StatusProgressBar.Value < C1StatusProgressBar.Maximum Then
            C1StatusProgressBar.Value += 1
        End If
        c1StatusTime.Text = Now
        C1Status.Refresh()
    End Sub

    Public Sub ProgressClose()
        c1StatusInfoRight.Visible = False
        C1StatusProgressBar.Visible = False
        C1Status.Refresh()
    End Sub

#End Region

#Region "Aufrufen vom Windows Explorer"

    ''' <summary>
    ''' Opens Explorer at the common application data folder, or at its Zennelia subfolder when that
    ''' folder exists.
    ''' </summary>
    Private Sub ShowWindowsExplorerInstallation()
        Dim startpath As String

        startpath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        If Directory.Exists(GlobalFunctions.Addpath(startpath, "Zennelia")) = True Then startpath = GlobalFunctions.Addpath(startpath, "Zennelia")
        ShowWindowsExplorer(startpath, False)
    End Sub


#End Region

End Class
