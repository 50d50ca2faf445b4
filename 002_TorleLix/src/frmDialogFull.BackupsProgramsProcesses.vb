' Manages installation backups, the program-folder file list, running processes, drives and
' assembly removal, filling C1FlexGrid controls from tab-separated rows split into cells.
' Activating a normal backup swaps folders on disk: the current program folder is moved aside
' under the active installation name, the chosen backup is moved into m_PathProgram, then
' registration and the environment are renewed. A reference backup is not moved; the stored
' executable paths are re-pointed to its folder instead. The process view keeps each matching
' process id in a hidden column that close and kill read back, and ShowVarious reloads whichever
' view _variousContent names.
Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

#Region " Declarations "
    ' Private declarations.
    Private a As Boolean
#End Region

#Region " ShowBackup "
    ''' <summary>Ein Backup aktivieren</summary>
    Private Sub BackupActivate()
        Dim i As Integer
        Dim currentInstallationName As String
        Dim LiteralReturn As String

        If comboBackup.Items.Count = 0 Then Exit Sub
        Dim BackupItem As clsBackupObject = CType(comboBackup.SelectedItem, clsBackupObject)

        ' Reference backups leave the disk untouched and go through BackupActivateReference, which
        ' only changes the stored paths and registration.
        If BackupItem.reference Then
            BackupActivateReference(CType(comboBackup.SelectedItem, clsBackupObject))
            Exit Sub
        End If

        ' Nur auf dem Client zulassen und nur für Aktuell-Installation (andere Installationen wollen wir ja nicht sichern, wenn 
        ' sie aktuell sind, sonst verlieren wir den Status)
        If CheckNetPath(GetProgramPath(False)) = 1 Then Exit Sub
        If Not GetProgramPath(False).Contains("Zennelia.Aktuell") Then Exit Sub

        ' Alle Variablen neu belegen
        Dim parentPath As String = GetParentPath(BackupItem.folderPath)
        Dim destinationBackupFolder As String
        Dim backupName As String = BackupItem.BackupName
        Dim workingFolder As String
        Dim backupPath As String

        ' The display name may carry the current-marker resource; everything from its first
        ' position on is cut so the name matches the folder. Because the test is i > 0, a name
        ' that starts with the marker is left whole.
        i = backupName.IndexOf(My.Resources.current)
        If i > 0 Then backupName = backupName.Substring(0, i)
        backupPath = System.IO.Path.Combine(parentPath, backupName)

        ' Checked before anything is renamed, so a missing backup leaves the current installation
        ' untouched.
        If Not System.IO.Directory.Exists(backupPath) Then
            MsgBox(My.Resources.Backup_Selected_Not_Found)
            Exit Sub
        End If

        ' An active process ends the method silently, before any folder is moved.
        If ZENNELIAProcessActive() Then Exit Sub

        ' Hat Programm eine aktive Installation?
        currentInstallationName = ZenneliaGetActiveInstallation()

        ' In VB a string compared with Nothing also equals "", so an empty stored name takes this
        ' branch too and gets a generated default name.
        Select Case currentInstallationName
            Case Nothing
                ' Registry weg (gelöscht oder instabil). Zennelia 2010 nimmt den Namen mit yyyymmdd-yyyyMMdd
                currentInstallationName = GetDefaultInstallationName()
            Case "0"
                ' "0". Es wurde i.d.R. explizit "unknown" übergeben. da es sich um eine Backup-Installation handelt
                currentInstallationName = ""
        End Select

        ' Wenn es in Aktuell mehr als 10 Dateien sind, handelt es sich eindeutig um eine aktive Installation
        i = ActiveInstallationFileCount()
        If i > 0 Then
            ' Nein. Wir haben eine leere Installation. Wie kann das sein?
            If i > 10 Then
                If currentInstallationName.Length = 0 Then currentInstallationName = GetDefaultInstallationName()
            Else
                ' Versuchen leerzuräumen
                Try
                    ' A failed delete is swallowed and the name stays unchanged, so the folder is
                    ' then handled as an installation that still exists.
                    System.IO.Directory.Delete(m_PathProgram, True)
                    currentInstallationName = ""
                Catch ex As Exception
                End Try
            End If
        End If

        workingFolder = m_PathProgram
        ' backupPath now names the target for saving the current installation, built from the
        ' cleaned installation name under the same parent as the selected backup.
        backupPath = System.IO.Path.Combine(parentPath, CheckValidPathName(currentInstallationName))

        ' With an empty name the program folder is not moved aside. Directory.Move fails when the
        ' target exists, so if the folder is still there, the later move of the backup shows the
        ' source/target message and stops.
        If currentInstallationName.Length > 0 Then
            ' Zennelia ist "eigentlich" nicht installation, da es schon eine Installation mit diesem Namen gibt.
            ' Wir benennen also die aktuelle Installation mit Datumsanhang um, damit sich kein Datenverlust ergibt
            If System.IO.Directory.Exists(backupPath) Then
                ' The timestamp depends on the current culture. Colons, slashes, dots and blanks are
                ' removed so it can be appended to a folder name after a "-".
                Dim sAppend As String = Now.ToString()
                sAppend = sAppend.Replace(":", "")
                sAppend = sAppend.Replace("/", "")
                sAppend = sAppend.Replace(".", "")
                sAppend = sAppend.Replace(" ", "")
                Dim newName As String = backupPath & "-" & sAppend
                Try
                    ' A failed rename only shows a message and the method goes on; the next move
                    ' then targets a folder that still exists and fails in turn.
                    System.IO.Directory.Move(backupPath, newName)
                Catch ex As Exception
                    LiteralReturn = My.Resources.Error_Directory_Move
                    LiteralReturn = LiteralReturn.Replace("%s", backupPath)
                    MsgBox(LiteralReturn)
                End Try
            End If

            Try
                ' Moving the working folder away frees m_PathProgram for the backup. If this
                ' fails, the method stops before the backup folder is touched.
                System.IO.Directory.Move(workingFolder, backupPath)
            Catch ex As Exception
                LiteralReturn = My.Resources.Quelle & " <" & workingFolder & ">" & vbCrLf
                LiteralReturn &= My.Resources.Ziel & " <" & backupPath & ">" & vbCrLf
                LiteralReturn &= ex.Message
                MsgBox(LiteralReturn)
                Exit Sub
            End Try
        End If

        ' Backup-Folder holen
        workingFolder = System.IO.Path.Combine(parentPath, backupName)
        backupPath = m_PathProgram

        ' Das passende Backup aktivieren
        Try
            System.IO.Directory.Move(workingFolder, backupPath)
        Catch ex As Exception
            LiteralReturn = My.Resources.Quelle & " <" & workingFolder & ">" & vbCrLf
            LiteralReturn &= My.Resources.Ziel & " <" & backupPath & ">" & vbCrLf
            LiteralReturn &= ex.Message
            MsgBox(LiteralReturn)
            Exit Sub
        End Try

        ' Runs only after both moves succeeded. The stored active name is set first, then
        ' registration, the backup list, assembly registration and the environment are renewed,
        ' and the view returns to the first tab.
        ZenneliaSetActiveInstallation(backupName, True)
        Swap.RegistrateInstallation(Me, Nothing, True)
        BackupSelectionInit()

        AssemblyRegASMFromDialog()
        AssemblyLoadZENNELIAEnvironmentFromDialog()

        SetPanelActiveInstallation()

        m_LastPingAction = False
        tbc.TabPages(0).Select()

    End Sub

    ''' <summary>
    ''' Unregistration runs before the stored paths change, and registration runs after
    ''' SetAllPathValues, so each step works on the state in place at that moment.
    ''' </summary>
    Private Sub BackupActivateReference(ByVal selectedBackup As clsBackupObject)
        ' Referenz-backup aktivieren
        Dim path1 As String
        Dim path2 As String

        Swap.RegistrateInstallation(Me, Nothing, False)

        AssemblyRegASMUnregister()

        ' In der Lokalen Maschine zurücksetzen, falls etwas angepasst ist, was nicht geladen werden sollte (.NET settings)
        path1 = GetProgramPath(False)
        ' ExePathLocal is written only for a local "Zennelia.Aktuell" path. Any other active path
        ' leaves the stored value as it is.
        If path1.Contains("Zennelia.Aktuell") AndAlso CheckNetPath(path1) = 0 Then
            ZenneliaGlobals_SetValueLM("Directories", "ExePathLocal", path1)
        End If

        ' The reference folder is written as ExePath for both the local machine and the current
        ' user before the path values are recomputed from them.
        path2 = selectedBackup.folderPath
        ' Im Lokalen User setzen, dass dann die Swap direkt funktioniert. Wird dafür ausgelesen.
        ZenneliaGlobals_SetValueLM("Directories", "ExePath", path2)
        ZenneliaGlobals_SetValueCU("Directories", "ExePath", path2)

        SetAllPathValues()

        Swap.RegistrateInstallation(Me, Nothing, True)

        AssemblyRegASMFromDialog()
        AssemblyLoadZENNELIAEnvironmentFromDialog()

        SetStatus()

        ' Gets both the old program path and the reference folder, so links can be moved from one
        ' to the other.
        SetAllZenneliaLinks(path1, path2)

        BackupSelectionInit()

        SetPanelActiveInstallation()
    End Sub

    ''' <summary>Ermittelt den Default-Installationsnmae</summary>
    Private Function GetDefaultInstallationName() As String
        Dim installation_Name As String

        ' "hh" is the 12-hour clock, so two times 12 hours apart on the same day give the same
        ' suffix. The result has the form ZENNELIA-<8-digit date>-<6 digits>.
        installation_Name = "ZENNELIA-" & Format(Today, "yyyyMMdd") & "-" & Format(Now, "hhmmss")
        Return installation_Name
    End Function

    Private Sub cmdBackupRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupRemove.Click
        If comboBackup.Items.Count = 0 Then Exit Sub

        Dim i As Integer
        ' Removal always looks under m_PathProgramRoot\Zennelia.Backup, not under the parent of
        ' the item's folderPath used for activation.
        Dim basePath As String = System.IO.Path.Combine(m_PathProgramRoot, "Zennelia.Backup")
        ' Uses the display text of the item rather than its BackupName, and cuts at the fixed text
        ' "(aktuell)" instead of the resource used during activation.
        Dim backupName As String = comboBackup.SelectedItem.ToString
        Dim path As String
        Dim question As String
        i = backupName.IndexOf("(aktuell)")


        If i > 0 Then backupName = backupName.Substring(0, i)
        path = System.IO.Path.Combine(basePath, backupName)

        If Not System.IO.Directory.Exists(path) Then
            MsgBox(My.Resources.Backup_Selected_Not_Found)
            Exit Sub
        End If

        question = My.Resources.Backup_Installation_Delete
        question = question.Replace("%s", backupName)
        ' The folder is deleted recursively only after a Yes. The backup list is rebuilt whether
        ' or not the delete threw.
        If MsgBox(question, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                System.IO.Directory.Delete(path, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            BackupSelectionInit()
        End If
    End Sub
#End Region

#Region " ShowZENNELIAProgrammeFolder "
    ''' <summary>DLL und EXEs in m_PathProgramme anzeigen.</summary>
    Private Sub ShowZENNELIAPrograms()
        Dim myCursor As Cursor = Cursor.Current
        Dim fileName As String
        Dim maxWidth As Integer
        Dim fDet As System.IO.FileInfo
        Dim myEntry As String
        Dim myEntryAsVersion As String
        Dim myEntrySplit() As String
        Dim FileVersionInfo As System.Diagnostics.FileVersionInfo
        Dim myFiles() As String

        ' The wait cursor is set before any checks, and the saved cursor is restored only at the
        ' normal end of the listing.
        Cursor.Current = Cursors.WaitCursor

        If m_InstallStatus = eInstallStatus.NotPresent Then Exit Sub

        ' Anzahl der Dateien im Fremd-Programmverzeichnis ermitteln
        ' The pattern (*.EXE, *.DLL) is matched without regard to case, as on Windows.
        myFiles = System.IO.Directory.GetFiles(m_PathProgram).Where(Function(f) LCase(f) Like LCase(m_ComponentSelection)).ToArray()
        ' With no matching files the previous listing rows are removed and the method ends early.
        If myFiles.Length = 0 Then
            fxProgramme.Rows.Count = fxProgramme.Rows.Fixed
            Exit Sub
        End If

        Dim fxDest As C1.Win.C1FlexGrid.C1FlexGrid

        fxDest = fxProgramme
        ' The grid is rebuilt from scratch each time: four columns, one fixed header row, no fixed
        ' column.
        fxDest.Clear()
        fxDest.Cols.Count = 4
        fxDest.Rows.Count = 1
        fxDest.Rows.Fixed = 1
        fxDest.Cols.Fixed = 0
        fxDest.Cols(0).Caption = My.Resources.File_Programme
        fxDest.Cols(1).Caption = My.Resources.File_Size
        fxDest.Cols(2).Caption = My.Resources.File_Datum
        fxDest.Cols(3).Caption = My.Resources.File_internal_Version
        fxSetColAlign(fxProgramme, 2, eFlexAlign.MiddleRight)
        fxSetColAlign(fxProgramme, 3, eFlexAlign.MiddleRight)
        ' The range is the file count, but steps are performed only when the version column is
        ' requested.
        ProgressInit(0, myFiles.Length)
        fxDest.Redraw = False
        For Each fileName In myFiles
            fDet = New System.IO.FileInfo(fileName)
            myEntry = ""
            myEntry &= System.IO.Path.GetFileName(fDet.Name)
            ' Each row is built as one tab-separated string and split again into the four cells.
            ' The date text follows the current culture.
            myEntry &= vbTab & fDet.Length
            myEntry &= vbTab & fDet.LastWriteTime
            If chkVersion.Checked Then
                ProgressPerformStep()
                FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(fileName)
                ' VB string comparison treats Nothing and "" as equal, so a file with an empty
                ' version string also shows "n.a.".
                If Not FileVersionInfo.FileVersion = Nothing Then
                    myEntryAsVersion = ""
                    myEntryAsVersion &= FileVersionInfo.FileMajorPart
                    myEntryAsVersion &= "." & FileVersionInfo.FileMinorPart
                    myEntryAsVersion &= "." & FileVersionInfo.FileBuildPart
                    myEntryAsVersion &= "." & FileVersionInfo.FilePrivatePart
                    myEntryAsVersion = myEntryAsVersion.Replace(" ", "")
                    myEntryAsVersion = myEntryAsVersion.Replace(",", ".")
                    myEntry &= vbTab & myEntryAsVersion
                Else
                    myEntry &= vbTab & "n.a."
                End If
            Else
                ' Without the version option the fourth cell gets a placeholder, and no file is
                ' opened for version data.
                myEntry &= vbTab & "..."
            End If

            myEntrySplit = myEntry.Split(vbTab)
            C1_FX_AddRowByTextArray(fxProgramme, myEntrySplit)
        Next
        ' The name column is fitted to its content first and then capped at 150 pixels.
        GridAdaptation(fxProgramme, True)
        maxWidth = 150
        If fxDest.Cols(0).Width > maxWidth Then
            fxDest.Cols(0).Width = maxWidth
        End If
        fxDest.Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        fxDest.Cols(3).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        fxDest.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 0)
        fxDest.Redraw = True

        ProgressClose()
        ' Marks the list as filled. The radio handlers set this flag before calling, and it ends
        ' True after every completed listing.
        m_ListeProgramme = True
        Cursor.Current = myCursor
    End Sub

    Private Sub chkVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVersion.Click
        ' Rebuilds the whole listing so the version column is filled or replaced by the
        ' placeholder.
        ShowZENNELIAPrograms()
    End Sub

    Private Sub fxProgramme_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxProgramme.DoubleClick
        Dim fxSender As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        ' The text of whichever cell is selected is used as the file name, so only the name column
        ' leads to an existing file.
        Dim myText As String = fxSender(fxSender.RowSel, fxSender.ColSel).ToString
        programStart(myText)
    End Sub

    Private Sub programStart(ByVal pName As String)
        Dim myProcess As New System.Diagnostics.Process

        ' Starting is refused unless the installation status is Active; every other state shows
        ' the installation fault message.
        If m_InstallStatus <> eInstallStatus.Active Then
            MessageInstallationFault("PRG")
            Exit Sub
        End If

        Dim _ZenneliaEXE As String = Addpath(m_PathProgram, pName)

        If Not System.IO.File.Exists(_ZenneliaEXE) Then
            Dim question As String = My.Resources.ZenneliaProgramNotFound
            MsgBox(question.Replace("%s", _ZenneliaEXE))
            Exit Sub
        End If

        myProcess.StartInfo.FileName = _ZenneliaEXE
        ' The program folder is the working directory, so relative paths used by the started
        ' program resolve there.
        myProcess.StartInfo.WorkingDirectory = m_PathProgram
        myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        Try
            myProcess.Start()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & vbCrLf & My.Resources.ZenneliaProgramStartFailed)
        End Try


    End Sub

    ''' <summary>Programmverzeichnis im Explorer öffnen</summary>
    Private Sub cmdZENNELIAProgramme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myProcess As System.Diagnostics.Process
        Dim pathAktuell As String = GetShellPath()

        myProcess = New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "explorer.exe"
            ' Explorer's /e,/root switches open a tree view rooted at the shell path.
            myProcess.StartInfo.Arguments = "/e,/root," & pathAktuell
            myProcess.Start()
        Catch ex As Exception
            MsgBox(ex.Message & AddMessage(My.Resources.ProgramFolderOpenFailed))
        End Try
    End Sub

    ''' <summary>Liste nur der dll anzeigen</summary>
    Private Sub rbListDLL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbListDLL.Click
        m_ComponentSelection = "*.DLL"

        ' The flag is set False when the list type changes and True when the same type is chosen
        ' again; the listing is rebuilt in both cases.
        If Not m_ListeProgrammeTyp = mC_ListeProgrammeDLL Then
            m_ListeProgrammeTyp = mC_ListeProgrammeDLL
            m_ListeProgramme = False
        Else
            m_ListeProgramme = True
        End If
        ShowZENNELIAPrograms()
    End Sub
    ''' <summary>Alle Files anzeigen</summary>
    Private Sub rbListAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' "*.*" with Like matches only paths that contain a dot somewhere, so it lists every file
        ' whose full path has one.
        m_ComponentSelection = "*.*"

        If Not m_ListeProgrammeTyp = mC_ListeProgrammeALL Then
            m_ListeProgrammeTyp = mC_ListeProgrammeALL
            m_ListeProgramme = False
        Else
            m_ListeProgramme = True
        End If
        ShowZENNELIAPrograms()
    End Sub
    ''' <summary>Liste nur der Programme anzeigen</summary>
    Private Sub rbListPRG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbListPRG.Click
        ' Same pattern as the other list handlers, with the EXE filter.
        m_ComponentSelection = "*.EXE"

        If Not m_ListeProgrammeTyp = mC_ListeProgrammePRG Then
            m_ListeProgrammeTyp = mC_ListeProgrammePRG
            m_ListeProgramme = False
        Else
            m_ListeProgramme = True
        End If
        ShowZENNELIAPrograms()
    End Sub
#End Region

#Region " ShowProcesses "
    ''' <summary>Laufende Processe und privat Memory anzeigen</summary>
    Private Sub ShowProcesses()
        Dim myProcesses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses
        Dim hide_Irrelevant_Processes As Boolean
        Dim doInsert As Boolean
        Dim zenneliaRoot As Boolean
        Dim Entry() As String

        grpVarious.Text = My.Resources.processes

        PanelGACInfo.Visible = False

        ' Column 3 exists only to hold process ids for close and kill, so it is hidden. The
        ' process context menu is attached here.
        With fxShowVarious
            .ContextMenuStrip = popupProcess
            .Clear()
            .Cols.Count = 4
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols(0).Caption = My.Resources.ProcessView_000
            .Cols(1).Caption = My.Resources.ProcessView_001
            .Cols(2).Caption = My.Resources.ProcessView_002
            .Cols(3).Caption = My.Resources.ProcessView_003
            .Cols(3).Visible = False
        End With


        ' When rbShowVariousFRILOonly is checked, only rows with zenneliaRoot set or with
        ' m_ProcessList = 1 are inserted. Otherwise every process with a readable path is listed.
        If rbShowVariousFRILOonly.Checked Then
            hide_Irrelevant_Processes = False
        Else
            hide_Irrelevant_Processes = True
        End If
        Dim varStr As String
        Dim priv As Long
        Dim window As String
        Dim process As System.Diagnostics.Process
        ' MainModule throws for processes whose module cannot be read; their path becomes empty
        ' and they are skipped entirely.
        For Each process In myProcesses
            Try
                varStr = process.MainModule.FileName & vbCrLf
            Catch ex As Exception
                varStr = ""
            End Try

            ' The match is a case-insensitive substring of the module path. Processes whose path
            ' contains "firebird" never count as zenneliaRoot.
            If varStr.ToLower.IndexOf(m_PathProgram.ToLower) < 0 Then
                zenneliaRoot = False
            ElseIf varStr.ToLower.IndexOf("firebird") < 0 Then
                zenneliaRoot = True
            Else
                ' Nicht anzeigen
                zenneliaRoot = False
            End If
            If Not varStr = "" Then
                ' Bytes are divided twice by 1024 and rounded to a Long, e.g. 157,286,400 bytes
                ' give 150. With "###,###" a value of 0 shows no digits, only " MB".
                priv = process.PrivateMemorySize64 / 1024 / 1024
                varStr = process.ProcessName & vbTab & Format(priv, "###,### MB")
                varStr &= vbTab
                window = process.MainWindowTitle
                ' The window title is shortened through MyMin with 30 as the bound, so long titles
                ' do not widen the column.
                If window.Length > 0 Then varStr &= window.Substring(0, MyMin(window.Length, 30))
                If zenneliaRoot Then
                    ' Only zenneliaRoot rows carry the process id in the hidden column 3, which
                    ' GetProcessID reads for close and kill.
                    varStr &= vbTab & process.Id
                End If
                Entry = varStr.Split(vbTab)
                doInsert = False
                If zenneliaRoot Then doInsert = True
                If m_ProcessList = mC_ProcessListALL Then doInsert = True
                If hide_Irrelevant_Processes = True Then doInsert = True
                If doInsert Then C1_FX_AddRowByTextArray(fxShowVarious, Entry)
            End If
        Next

        ' Column widths are fitted after all rows are added.
        GridAdaptation(fxShowVarious, True)

    End Sub
#End Region

#Region " ShowDrives "
    ''' <summary>Laufwerke auflisten</summary>
    Private Sub ShowDrives()

        Dim drive As System.IO.DriveInfo
        Dim drives() As System.IO.DriveInfo
        Dim myEntry As String
        Dim DriveType As String
        Dim Entry() As String
        Dim uncPath As String

        ' The group caption is set twice; the later DiskView_Header value is the one that shows.
        grpVarious.Text = My.Resources.Disks

        PanelGACInfo.Visible = False

        With fxShowVarious
            ' No context menu here, so the process close and kill entries cannot be reached from
            ' the drive view.
            .ContextMenuStrip = Nothing
            .Clear()
            .Cols.Count = 4
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols(0).Caption = My.Resources.DiskView_000
            .Cols(1).Caption = My.Resources.DiskView_001
            .Cols(2).Caption = My.Resources.DiskView_002
            .Cols(3).Caption = My.Resources.DiskView_003
            .Cols(0).Width = 50
            .Cols(1).Width = 100
            .Cols(2).Width = 90
            .Cols(3).Width = 120
        End With

        grpVarious.Text = My.Resources.DiskView_Header

        drives = System.IO.DriveInfo.GetDrives
        For Each drive In drives
            uncPath = ""
            ' Only names with a colon after the first character, such as "C:\", are checked for a
            ' UNC share; for those the UNC path fills the fourth column.
            If drive.Name.IndexOf(":") > 0 AndAlso Zennelia.Common.FileSystem.CheckPathShared(drive.Name) = Zennelia.Common.FileSystem.ShareType.UNC Then
                uncPath = Zennelia.Network.UNCPath.GetFromPath(drive.Name)
            End If

            Select Case drive.DriveType
                Case IO.DriveType.CDRom
                    DriveType = "CD-ROM"
                Case IO.DriveType.Fixed
                    DriveType = My.Resources.FixedDisk
                Case IO.DriveType.Network
                    DriveType = My.Resources.Network
                Case IO.DriveType.Removable
                    DriveType = My.Resources.ExternalDisk
                Case IO.DriveType.Unknown
                    DriveType = My.Resources.unknown
                Case IO.DriveType.NoRootDirectory
                    DriveType = "no Root"
                Case Else
                    DriveType = ""
            End Select
            ' Drives that are not ready, such as an empty CD drive, are left out, since
            ' VolumeLabel cannot be read for them.
            If drive.IsReady Then
                myEntry = drive.Name & vbTab & drive.VolumeLabel & vbTab & DriveType & vbTab & uncPath
                Entry = myEntry.Split(vbTab)
                C1_FX_AddRowByTextArray(fxShowVarious, Entry)
            End If
        Next
    End Sub

    Private Sub rbShowVariousAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbShowVariousAll.Click
        ' Disables the process menu in this mode. After ShowDrives the grid has no menu, hence the
        ' Nothing check.
        If fxShowVarious.ContextMenuStrip IsNot Nothing Then fxShowVarious.ContextMenuStrip.Enabled = False
        ShowVarious()
    End Sub

    Private Sub rbShowVariousFRILOonly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbShowVariousFRILOonly.Click
        ' Enables the process menu again for the filtered view.
        If fxShowVarious.ContextMenuStrip IsNot Nothing Then fxShowVarious.ContextMenuStrip.Enabled = True
        ShowVarious()
    End Sub

    Private Sub ShowVarious()
        ' Drives are not among the cases, so with any other content value nothing is reloaded.
        Select Case _variousContent
            Case eVariousContent.assemblies
                ShowGAC()
            Case eVariousContent.processes
                ShowProcesses()
            Case eVariousContent.services
                ShowServices()
        End Select
    End Sub

    Private Sub rbAssemblyCache_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowGAC()
    End Sub

    Private Function ProcessStop(ByVal processID As Long, ByVal absolute As Boolean) As Boolean
        ' per .NET holbaren Namen besorgen
        Dim answer As MsgBoxResult
        Dim caption As String
        Dim question As String
        Dim myProcess As System.Diagnostics.Process
        Dim wasStopped As Boolean
        Dim processName As String

        ' For a Boolean return, Nothing converts to False, so every early exit tells the caller
        ' not to reload.
        If processID <= 0 Then Return Nothing

        Try
            ' GetProcessById throws ArgumentException when the process is no longer running; both
            ' exceptions end the method quietly.
            myProcess = System.Diagnostics.Process.GetProcessById(processID)
            processName = myProcess.ProcessName
        Catch ex As ArgumentException
            Return Nothing
        Catch ex As InvalidOperationException
            Return Nothing
        End Try

        If absolute Then
            caption = My.Resources.ProcessNameKill
            caption = caption.Replace("%s", processName)
            caption &= AddMessage(My.Resources.ProcessNameKill2)
            ' Kill and close ask different questions; either way only an explicit Yes continues.
            answer = MsgBox(caption, MsgBoxStyle.YesNo)
        Else
            question = My.Resources.ProcessClose
            answer = MsgBox(question.Replace("%s", processName), MsgBoxStyle.YesNo)
        End If
        If answer = MsgBoxResult.No Then Return Nothing

        ' The form stays hidden for up to 36 seconds while waiting for a closed process to exit.
        ' Under Mono WaitForExit does not see the end of a process this program did not start; a
        ' killed one ends for certain (Kill throws where it cannot), so it is not waited for.
        Me.Hide()
        Try
            If absolute Then
                myProcess.Kill()
            Else
                myProcess.CloseMainWindow()
                myProcess.WaitForExit(36000)
            End If
        Catch ex As InvalidOperationException
            ' The process has ended while the question was shown.
        End Try
        Me.Show()

        ' True is returned only if the process was killed or has exited. The caller reloads the
        ' list only in that case.
        If absolute OrElse myProcess.HasExited Then
            caption = My.Resources.ProcessStopped
            MsgBox(caption.Replace("%s", processName))
            wasStopped = True
        Else
            MsgBox(My.Resources.ProcessNotStopped)
            wasStopped = False
        End If
        Return wasStopped
    End Function

    ''' <summary>
    ''' Reloads the process list only when ProcessStop reports that the process ended.
    ''' </summary>
    Private Sub processClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles processClose.Click
        Dim processID As Long = GetProcessID(fxShowVarious)

        If ProcessStop(processID, False) Then ShowProcesses()
    End Sub

    Private Sub processKill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles processKill.Click
        Dim processID As Long = GetProcessID(fxShowVarious)

        If ProcessStop(processID, True) Then ShowProcesses()
    End Sub

    Private Function GetProcessID(ByVal sender As Object) As Long
        Dim senderFlex As C1.Win.C1FlexGrid.C1FlexGrid
        Dim processID As Long

        senderFlex = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        ' Reads the id from hidden column 3 of the selected row, which ShowProcesses fills only
        ' for processes under the program path.
        processID = CInt(senderFlex.Item(senderFlex.RowSel, 3))

        Return processID
    End Function

    Private Sub popupAssemblyRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupAssemblyRemove.Click
        PopupAssemblyRemoveAction(False)
    End Sub

    Private Sub popupAssemblyRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupAssemblyRemoveAll.Click
        PopupAssemblyRemoveAction(True)
    End Sub

    Private Sub PopupAssemblyRemoveAction(ByVal fullDelete As Boolean)
        Dim question As String
        Dim assName As String = Assembly_GetNameFromFX(fxShowVarious)
        Dim assVers As String
        Dim answer As MsgBoxResult

        ' A full delete passes Nothing as the version; otherwise the selected row's version text
        ' goes to Assembly_Remove.
        If fullDelete Then assVers = Nothing Else assVers = Assembly_GetVersionFromFX(fxShowVarious)

        If fullDelete Then
            question = My.Resources.AssemblyDelete
            question = question.Replace("%s", assName)
        Else
            question = My.Resources.AssemblyDeleteVersion
            ' The "%s1" and "%s2" placeholders are replaced one after the other with name and
            ' version.
            question = question.Replace("%s1", assName)
            question = question.Replace("%s2", assVers)
        End If

        answer = MsgBox(question, MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.No Then Exit Sub

        Assembly_Remove(assName, assVers)
        ' The assembly list is rebuilt after the removal call.
        ShowGAC()
    End Sub

    ''' <summary>Assembly-Name aus fxGlobaleAssemblyCache holen</summary>
    ''' <param name="sender">fxGlobaleAssemblyCache</param>
    ''' <returns>Name des Assemblys</returns>
    Private Function Assembly_GetNameFromFX(ByVal sender As Object) As String
        Dim senderFlex As C1.Win.C1FlexGrid.C1FlexGrid
        Dim ass As String

        ' Column 1 of the selected row holds the name; any sender that is not a grid gives
        ' Nothing.
        If TypeOf (sender) Is C1.Win.C1FlexGrid.C1FlexGrid Then
            senderFlex = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ass = senderFlex.Item(senderFlex.RowSel, 1).ToString
        Else
            ass = Nothing
        End If
        Return ass
    End Function

    Private Function Assembly_GetVersionFromFX(ByVal sender As Object) As String
        Dim senderFlex As C1.Win.C1FlexGrid.C1FlexGrid
        Dim vers As String

        If TypeOf (sender) Is C1.Win.C1FlexGrid.C1FlexGrid Then
            senderFlex = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' Column 2 of the selected row holds the version; a non-grid sender gives Nothing.
            vers = senderFlex.Item(senderFlex.RowSel, 2).ToString
        Else
            vers = Nothing
        End If
        Return vers
    End Function
#End Region

End Class
