''' <summary>
''' Copies a fixed set of settings files, plus licence files found by pattern, between their program
''' locations and a folder named by _defaultFolder on a chosen drive or path, in either direction.
''' The four radio buttons choose the direction and the kind of medium. Each click fills the drive
''' combo through SetTransportSelection before InitFileList reads txTransportPath and
''' RestoreFromStick, so that order matters. The save/restore button appends _defaultFolder to
''' txTransportPath and hands it to SaveRestoreZenneliaControlData, which walks the shared
''' _FileList. _FileList is rebuilt from new objects on every change, and listboxResult is laid over
''' the checked list to show the copy log.
''' </summary>
Friend Class frmSaveRestore

    ''' <summary>
    ''' Rebuilt by InitFileList and read by the copy loop and the checked list; entries are new
    ''' objects on each rebuild.
    ''' </summary>
    Private _FileList As New List(Of clsFileSaveObject)
    Private Const _defaultFolder As String = "ZenneliaSettings"

    ''' <summary>
    ''' Medium als Ziel
    ''' </summary>
    Private Sub rbSettingsFromMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSettingsFromMedium.Click
        ' SetTransportSelection must run first so txTransportPath holds the new root before
        ' InitFileList scans it.
        SetTransportSelection(True)         ' Ziellaufwerk nur Transport
        Me.cmdSaveRestore.Text = "Wiederherstellen"
        InitFileList()
    End Sub
    ''' <summary>
    ''' Medium als Quelle
    ''' </summary>
    Private Sub rbSettingsToMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSettingsToMedium.Click
        SetTransportSelection(True)        ' Ziellaufwerke nur Transport
        Me.cmdSaveRestore.Text = "Sichern"
        InitFileList()
    End Sub
    Private Sub rbSettingsFromStick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSettingsFromStick.Click
        ' False lists only removable drives, unless no removable drive is ready, in which case the
        ' called function widens the list itself.
        SetTransportSelection(False)        ' Ziellaufwerke lokal und erweitert
        Me.cmdSaveRestore.Text = "Wiederherstellen"
        InitFileList()
    End Sub
    Private Sub rbSettingsToStick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSettingsToStick.Click
        SetTransportSelection(False)          ' lokal und erweitert
        Me.cmdSaveRestore.Text = "Sichern"
        InitFileList()
    End Sub


#Region "Medium pruefen und kopieren"
    ''' <summary>
    ''' Laufwerk-Auswahl
    ''' </summary>
    ''' <param name="full">abhängig von full wird ein Laufwerk als Transportmedium akzeptiert</param>
    ''' <returns>Anzahl der gefundenen Laufwerke</returns>
    Private Function SetTransportSelection(ByVal full As Boolean) As Integer
        ' Switches back from the copy log to the file selection.
        Me.listboxResult.Visible = False
        Me.CheckedListSettingsSelection.Visible = True

        Dim ok As Boolean
        Dim nd As IO.DriveInfo
        Dim drvList() As IO.DriveInfo = IO.DriveInfo.GetDrives
        Dim name As String

        ComboTransportSelectionDrive.Items.Clear()
        Me.txTransportPath.Tag = "DEFAULT"

        ' This first pass only checks whether any ready removable drive exists.
        Dim fdd As Boolean = False
        For Each nd In drvList
            If nd.IsReady Then       ' disk Ok
                If nd.DriveType = IO.DriveType.Removable Then
                    fdd = True
                    Exit For
                End If
            End If
        Next

        ' With no ready removable drive, both stick options are disabled. Only a checked to-stick
        ' option is moved to to-medium. full is forced True so that fixed and network drives can
        ' still be chosen.
        If Not fdd Then
            Me.rbSettingsFromStick.Enabled = False
            Me.rbSettingsToStick.Enabled = False

            If Me.rbSettingsToStick.Checked Then
                Me.rbSettingsToMedium.Checked = True
            End If
            full = True

        End If

        ' Example: with full False, a ready fixed "C:\" is skipped and a removable "E:\" is
        ' listed. Drives that are not ready, CD-ROMs and types not named in the Select are never
        ' listed.
        For Each nd In drvList
            ok = False
            If nd.IsReady Then       ' disk Ok
                Select Case nd.DriveType
                    Case IO.DriveType.Removable
                        ok = True
                    Case IO.DriveType.CDRom
                        ok = False
                    Case IO.DriveType.Network
                        If full Then ok = True
                    Case IO.DriveType.Fixed
                        If full Then ok = True
                End Select
                If ok Then

                    ' An entry reads like "E:\ (Removable)" or "/ (Fixed)"; DriveRoot takes the root
                    ' before " (".
                    name = "(" & nd.DriveType.ToString & ")"
                    Me.ComboTransportSelectionDrive.Items.Add(nd.Name & " " & name)

                End If
            End If
        Next
        ' Moving from -1 to 0 raises SelectedIndexChanged, which already writes the root of item
        ' 0. The next line writes the same value.
        ComboTransportSelectionDrive.SelectedIndex = 0

        Me.txTransportPath.Text = DriveRoot(ComboTransportSelectionDrive.Items(0).ToString)

        ' Browsing for a custom folder is possible only in full mode.
        If full Then
            Me.groupBoxPath.Enabled = True
        Else
            Me.groupBoxPath.Enabled = False
        End If

        ' Number of drives offered in the combo.
        Return ComboTransportSelectionDrive.Items.Count
    End Function

    Private Sub cmdTransportPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransportPath.Click
        With Me.ComboTransportSelectionDrive
            SetTransportPath(.SelectedItem.ToString)

        End With
        ' Rebuilds the list so that the licence scan and the existence checks follow the new path.
        InitFileList()
    End Sub

    Private Sub SetTransportPath(ByVal selectedDrive As String)
        Dim pth As String = DriveRoot(selectedDrive)
        ' The dialog opens at the selected drive's root.
        Me.FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        Me.FolderSet.SelectedPath = pth

        ' If the dialog is cancelled, pth is still the drive root, so an earlier browsed folder is
        ' replaced by the root.
        If Me.FolderSet.ShowDialog = DialogResult.OK Then
            ' This strips the settings folder name so the later Combine does not nest it, e.g.
            ' "D:\Data\ZenneliaSettings" becomes "D:\Data\". Every occurrence in the path is
            ' removed.
            pth = Me.FolderSet.SelectedPath.Replace(_defaultFolder, "")
        End If

        Me.txTransportPath.Text = pth

    End Sub

    Private Sub ComboTransportSelectionDrive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTransportSelectionDrive.SelectedIndexChanged
        With Me.ComboTransportSelectionDrive
            ' Picking a drive resets the path to its root and discards any browsed folder.
            Dim pth As String = DriveRoot(.SelectedItem.ToString)
            Me.txTransportPath.Text = pth
        End With
    End Sub

    Private Shared Function DriveRoot(ByVal entry As String) As String
        ' Example: "E:\ (Removable)" has its last " (" at index 3, so the result is "E:\".
        Return entry.Substring(0, entry.LastIndexOf(" ("))
    End Function

    Private Sub cmdSettingsSaveRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveRestore.Click
        ' issave starts False and the last checked option tested wins. If no option is checked,
        ' the run is a restore.
        Dim issave As Boolean

        If rbSettingsFromStick.Checked Then
            issave = False
        End If

        If rbSettingsFromMedium.Checked Then
            issave = False
        End If

        If rbSettingsToStick.Checked Then
            issave = True
        End If

        If rbSettingsToMedium.Checked Then
            issave = True
        End If


        Dim stickpath As String
        With Me.txTransportPath
            stickpath = .Text
            If .Text.Length = 0 Then
                MsgBox("Kein Pfad zum Speichern definiert.")
                Exit Sub
            Else
                ' Example: "D:\Data\" becomes "D:\Data\ZenneliaSettings". The folder is created in
                ' restore mode too; CreateDirectory does nothing when it already exists.
                stickpath = IO.Path.Combine(stickpath, _defaultFolder)


                IO.Directory.CreateDirectory(stickpath)
            End If
        End With

        SaveRestoreZenneliaControlData(issave, stickpath)

    End Sub

    ''' <summary>
    ''' Part Kontrollanzeige kopieren
    ''' </summary>
    ''' <param name="saveToDisk"> =True wenn das Vorhandensein auf USB geprüft und kopiert wird. = False, USB kopiert, wenn es da ist auf Disk</param>
    Private Sub SaveRestoreZenneliaControlData(ByVal saveToDisk As Boolean, ByVal stickpath As String)


        Dim fil As clsFileSaveObject
        ' fulldest holds the copy source and fulltarg the destination.
        Dim fulldest As String = Nothing
        Dim fulltarg As String = Nothing
        Dim result As MsgBoxResult = MsgBoxResult.No
        Dim resultVers As MsgBoxResult = MsgBoxResult.Yes

        ' The log list takes the checked list's place and size, so the two views swap by
        ' visibility.
        GroupBoxInfo.Controls.Add(Me.listboxResult)
        Me.listboxResult.Location = CheckedListSettingsSelection.Location
        Me.listboxResult.Size = CheckedListSettingsSelection.Size
        Me.listboxResult.Items.Clear()
        Me.listboxResult.Visible = True
        Me.CheckedListSettingsSelection.Visible = False

        For Each fil In _FileList

            ' Only entries whose indexer returns True for True are copied; the checkbox state is
            ' not read here.
            If fil(True) Then
                If saveToDisk = False Then
                    ' Restore: from the transport folder into the file's own location.
                    fulldest = IO.Path.Combine(stickpath, fil.filename)
                    fulltarg = IO.Path.Combine(fil.GetFileLocation, fil.filename)
                Else
                    If saveToDisk Then
                        ' Save: from the file's full path into the transport folder.
                        fulldest = fil.fullPath
                        fulltarg = IO.Path.Combine(stickpath, fil.filename)
                    End If
                End If

                ' Example: with overwrite unchecked and the target present, the file is logged as
                ' not copied. Otherwise Copy runs with overwrite True.
                If (chkOverwrite.Checked) Or (Not IO.File.Exists(fulltarg)) Then
                    Try
                        ' The line is logged before the attempt, so a failed copy shows this line
                        ' followed by the error line.
                        listboxResult.Items.Add("Datei kopiert : " & fulldest)
                        IO.File.Copy(fulldest, fulltarg, True)

                    Catch ex As Exception
                        listboxResult.Items.Add("Fehler beim Kopieren von <" & fulldest & ">")
                    End Try

                Else
                    listboxResult.Items.Add("Datei NICHT kopiert : " & fulldest)
                End If

                ' Redraws after each file so the log fills while the loop runs.
                Me.listboxResult.Refresh()
            End If
        Next
        Me.listboxResult.Items.Add("")
        If saveToDisk Then
            Me.listboxResult.Items.Add("Sichern auf Medium beeendet")
        Else
            Me.listboxResult.Items.Add("Wiederherstellung in Verzeichnisse beendet")
        End If

    End Sub

#End Region

#Region "Listboxen initial laden"

    Private Sub frmSaveRestore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Builds the list, then requests a click on the to-stick option so that its handler sets
        ' up the drives and the path and rebuilds the list.
        InitFileList()
        Me.rbSettingsToStick.PerformClick()

    End Sub

    Private Sub InitFileList()

        ' The objects are new on each call, so the symbolicName suffixes added below are appended
        ' only once.
        _FileList.Clear()
        _FileList.Add(New clsFileSaveObject("FL_PRint.INI", GlobalDefinition.eFilesLocation.userCU, "Druckereinstellung"))
        _FileList.Add(New clsFileSaveObject("FCC.Layout.XML", GlobalDefinition.eFilesLocation.userCU, "FCC Layout" & vbTab))
        _FileList.Add(New clsFileSaveObject("FCC.Settings.XML", GlobalDefinition.eFilesLocation.userCU, "FCC Settings" & vbTab))
        _FileList.Add(New clsFileSaveObject("GalnoRio.Layout.XML", GlobalDefinition.eFilesLocation.userCU, "GalnoRio" & vbTab))
        _FileList.Add(New clsFileSaveObject("AlvaNoHeader.xml", GlobalDefinition.eFilesLocation.base, "AlvaNo Firmenkopf"))
        _FileList.Add(New clsFileSaveObject("AlvaNoLayout.xml", GlobalDefinition.eFilesLocation.base, "AlvaNo Layout"))
        _FileList.Add(New clsFileSaveObject("FLProjekte.CFG", GlobalDefinition.eFilesLocation.baseCU, "AlvaNo Projektliste"))
        _FileList.Add(New clsFileSaveObject("AlvaNoSettings.xml", GlobalDefinition.eFilesLocation.userCU, "AlvaNo Window"))
        _FileList.Add(New clsFileSaveObject("serverList.CCR", GlobalDefinition.eFilesLocation.userCU, "SQL Serverliste"))
        ' FLDISK.FLZ is listed only when it exists under GetBasePath(True). The *.FLZ scan below
        ' skips it, so it is never listed twice.
        If System.IO.File.Exists(IO.Path.Combine(GlobalFunctions.GetBasePath(True), "FLDISK.FLZ")) Then
            _FileList.Add(New clsFileSaveObject("FLDISK.FLZ", GlobalDefinition.eFilesLocation.base, "Zennelia Basis Lizenz"))
        End If

        ' Lizenzanzeige

        Dim stickpath As String = GetTransportPath()
        Dim fl_pfad As String
        Dim _Files() As String = Nothing
        ' Restore scans the transport folder and save scans GetBasePathLM. A missing folder raises
        ' an exception that is swallowed, which leaves _Files Nothing and adds no licence entries.
        Try
            If RestoreFromStick() Then
                _Files = IO.Directory.GetFiles(stickpath, "*.FLZ")
            Else
                _Files = IO.Directory.GetFiles(GlobalFunctions.GetBasePathLM, "*.FLZ")
            End If
        Catch ex As Exception

        End Try

        If Not _Files Is Nothing Then
            For Each fl_pfad In _Files
                ' Comparing in upper case also skips "fldisk.flz".
                If IO.Path.GetFileName(fl_pfad).ToUpper <> "FLDISK.FLZ" Then
                    _FileList.Add(New clsFileSaveObject(IO.Path.GetFileName(fl_pfad), GlobalDefinition.eFilesLocation.base, "Zennelia Lizenzen" & vbTab))
                End If
            Next
        End If

        ' Überprüfen dest
        If RestoreFromStick() Then
            ' In restore mode, each entry's indexer for False is set to whether its file exists in
            ' the transport folder.
            For Each fil In _FileList
                fl_pfad = IO.Path.Combine(GetTransportPath, fil.filename)

                If IO.File.Exists(fl_pfad) Then
                    fil(False) = True
                Else
                    fil(False) = False
                End If
            Next
        End If


        Dim chkL As CheckedListBox = Me.CheckedListSettingsSelection
        chkL.Items.Clear()
        For Each fil In _FileList
            ' Appends a tab and the file name, plus "n.a." when the entry is unavailable. The
            ' initial check state comes from the same indexer.
            fil.symbolicName &= vbTab & "(" & fil.filename & ")"
            If Not fil(True) Then
                fil.symbolicName &= vbTab & "n.a."
            End If
            chkL.Items.Add(fil, fil(True))
        Next


    End Sub

    Private Sub CheckedListSettingsSelection_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListSettingsSelection.MouseUp
        With Me.CheckedListSettingsSelection
            ' After each click, any checked entry whose indexer returns False for True is
            ' unchecked again.
            For i As Integer = 0 To .Items.Count - 1
                If .GetItemChecked(i) Then
                    Dim t As clsFileSaveObject = CType(.Items(i), clsFileSaveObject)
                    If Not t(True) Then
                        .SetItemChecked(i, False)
                    End If
                End If
            Next
        End With
    End Sub

#End Region
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

#Region "Property"
    Private Function GetTransportPath() As String
        ' For example "E:\" gives "E:\ZenneliaSettings".
        Return IO.Path.Combine(Me.txTransportPath.Text, _defaultFolder)
    End Function
    Private Function RestoreFromStick() As Boolean
        ' Either "from" option means files are copied from the transport folder.
        If rbSettingsFromMedium.Checked Then Return True
        If rbSettingsFromStick.Checked Then Return True
        Return False
    End Function
#End Region

    Private Sub chkOverwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverwrite.Click
        ' Toggling overwrite returns to the selection view and clears the previous log.
        Me.listboxResult.Visible = False
        Me.CheckedListSettingsSelection.Visible = True
        Me.listboxResult.Items.Clear()
    End Sub


End Class
