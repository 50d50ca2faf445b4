' Manages licence files through two grids. One grid lists the active licences: base files (.FLZ)
' in the base path and runtime files (.BIN) in the program path. The other lists backup copies
' kept under the LicenceBackup folder. Saving copies the active FLZ/BIN pair into the backups
' under one shared GUID. Activating copies a backup back into the live folders. Delete removes a
' file together with its partner. An external licence, set through SetLicenceFilename or dropped
' on the form, is installed by CopyExternalLicence. _currentFX, _StatusInit and each grid's Tag
' are shared between the click, refresh and delete paths. Load must run the refreshes in the order
' shown so that pending installs and pair completion see current grid contents.
#Region " Imports "
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports FL.Tools
#End Region

Class frmLicenceManager

#Region " Constants "
    ''' <summary>
    ''' Both extensions are used as file filters and as text to swap in paths: replacing FLZ with
    ''' BIN in a backup path is how a licence's partner file is found.
    ''' </summary>
    Private Const c_licenceExtension As String = "FLZ"
    Private Const c_rtLicenceExtension As String = "BIN"
    Private Const c_licencePreName As String = "FLDISK"
    ''' <summary>
    ''' Folder under the base path holding the backup subfolders; it is created on the first load.
    ''' </summary>
    Private Const c_licenceBackup As String = "LicenceBackup"
#End Region

#Region " Friend and private vars "
    ''' <summary>
    ''' Grid whose row was last handled by LicenceClick. cmdLicenceDelete_Click deletes that grid's
    ''' selected row, and the delete button only becomes visible after such a click.
    ''' </summary>
    Friend _currentFX As C1FlexGrid
    ''' <summary>
    ''' True while a grid is being rebuilt. LicenceClick then stops before updating lbInfo, so
    ''' row-change events raised by RemoveRange and Add don't overwrite the info text.
    ''' </summary>
    Friend _StatusInit As Boolean
    ''' <summary>
    ''' Path of an external licence waiting to be installed. Load installs it when set, a drop
    ''' installs it, and a drop or drag-leave clears it.
    ''' </summary>
    Friend _externalLicence As String = Nothing
    ''' <summary>
    ''' Set in Load when a required path is missing. The Activated handler then closes the form once
    ''' it has been shown.
    ''' </summary>
    Friend _closeOnLoad As Boolean = False
    ''' <summary>
    ''' Sort column for the saved grid. SetFXTableLayout sets it to 7, the hidden file-name column.
    ''' </summary>
    Friend _sortCol As Integer
    ''' <summary>
    ''' Caption captured at load and restored after a delete.
    ''' </summary>
    Friend _meText As String
    Dim _HighLightBackColor As Color
    Dim _HighLightForeColor As Color
    Dim _NormalBackColor As Color
    Dim _NormalForeColor As Color
    ''' <summary>
    ''' Copies the given file to a fixed name in the base path and keeps that copy's path, so
    ''' CopyExternalLicence later deletes only the copy. A failed copy is swallowed, and the field
    ''' still points at the copy path. The copy's own extension keeps it out of the *.FLZ filters
    ''' used on the base folder.
    ''' </summary>
    Friend WriteOnly Property SetLicenceFilename() As String
        Set(ByVal value As String)
            Dim shadowcopy As String = System.IO.Path.Combine(GetBasePath(True), "ExternalLicenceToInstall.ZenneliaLicence")
            _externalLicence = System.IO.Path.GetFileName(value)
            Try
                ' Overwrite is on, so a newer pending licence replaces an older one that was never
                ' installed.
                System.IO.File.Copy(value, shadowcopy, True)
            Catch ex As Exception
            End Try
            _externalLicence = shadowcopy
        End Set
    End Property
#End Region

#Region " Form Operations "

    Private Sub frmLicenceManager_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _closeOnLoad = True Then Me.Close()
    End Sub

    ''' <summary>
    ''' Runs in order: check the environment, create the backup folders, lay out both grids, list
    ''' active licences, install a pending external licence, list backups, then complete a half
    ''' pair.
    ''' </summary>
    Private Sub frmLicenceManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A Nothing result from either path helper marks the form to close. SetAllPathValues still
        ' runs before the message is shown.
        If GetBasePath(True) = Nothing Then _closeOnLoad = True
        If GetProgramPath(False) = Nothing Then _closeOnLoad = True
        SetAllPathValues()
        If _closeOnLoad = True Then
            MsgBox(My.Resources.LicenceMessageZenneliaEnviromentFailed)
            Exit Sub
        End If

        ' The FLZ and BIN backup subfolders are created only together with their parent, on the
        ' first run.
        Dim backupFolder As String = System.IO.Path.Combine(GetBasePath(True), c_licenceBackup)
        If System.IO.Directory.Exists(backupFolder) = False Then
            System.IO.Directory.CreateDirectory(backupFolder)
            System.IO.Directory.CreateDirectory(ServiceFunctions.GetLicenceBackupPath(c_licenceExtension))
            System.IO.Directory.CreateDirectory(ServiceFunctions.GetLicenceBackupPath(c_rtLicenceExtension))
        End If

        SetFXTableLayout(fxLicenceSaved)
        SetFXTableLayout(fxLicenceActive)

        ' Active licences are listed before the external install, so its quiet DoLicenceSave can
        ' back up the current pair before it is overwritten.
        LicenceActiveRefresh()
        If _externalLicence <> Nothing Then
            CopyExternalLicence()
            lbInfo.Text = My.Resources.ExternalLicenceSet
            LicenceActiveRefresh()
        End If
        LicenceSavedRefresh()
        CommandsEnabled(False)
        ' If only one side of the pair is present, its counterpart is created by copying it to the
        ' other folder.
        CheckCurrentLicences()

        rbCoupledRestore.Checked = True
        _meText = Me.Text
        ' The Tag marks which grid currently owns the selection for owner drawing; the click
        ' handlers move it between the grids.
        fxLicenceActive.Tag = "ownerdraw"
        fxLicenceSaved.Tag = ""
    End Sub


    ''' <summary>
    ''' Rebuilds the active grid and keeps only header row 0. Other methods rely on its row count: 1
    ''' means no licence, 2 means one side only, 3 means a base and runtime pair.
    ''' </summary>
    Private Sub LicenceActiveRefresh()

        _StatusInit = True
        fxLicenceActive.Rows.RemoveRange(1, fxLicenceActive.Rows.Count - 1)

        Dim file As String
        Dim fileNames As String() = Nothing
        Try
            fileNames = System.IO.Directory.GetFiles(GetBasePath(True), "FLDISK*.FLZ")
        Catch ex As Exception
        End Try
        For Each file In fileNames
            ' A three-letter pattern in Directory.GetFiles also matches longer extensions, so the
            ' exact extension is checked again before a row is added.
            If System.IO.Path.GetExtension(file).ToUpper = ".FLZ" Then LicenceInfoToBox(file, c_licenceExtension, fxLicenceActive)
        Next

        Try
            fileNames = System.IO.Directory.GetFiles(GetProgramPath(False), "*FLDISK.BIN")
        Catch ex As Exception
            MsgBox(ex)
        End Try
        For Each file In fileNames
            If System.IO.Path.GetExtension(file).ToUpper = ".BIN" Then LicenceInfoToBox(file, c_rtLicenceExtension, fxLicenceActive)
        Next

        CommandsEnabled(False)
        _StatusInit = False

    End Sub

    ''' <summary>
    ''' Rebuilds the backup grid from the FLZ backup folder, plus the BIN folder when chkShowBIN is
    ''' checked. Each row's column 1 records which folder it came from.
    ''' </summary>
    Private Sub LicenceSavedRefresh()

        _StatusInit = True
        fxLicenceSaved.Rows.RemoveRange(1, fxLicenceSaved.Rows.Count - 1)

        Dim file As String
        Dim LicBackupPath As String = ServiceFunctions.GetLicenceBackupPath("")
        Dim fileNames As String() = Nothing

        Try
            fileNames = System.IO.Directory.GetFiles(ServiceFunctions.GetLicenceBackupPath(c_licenceExtension), "*.*")
        Catch ex As Exception
        End Try
        For Each file In fileNames
            LicenceInfoToBox(file, c_licenceExtension, fxLicenceSaved)
        Next

        If chkShowBIN.Checked = True Then
            Try
                fileNames = System.IO.Directory.GetFiles(ServiceFunctions.GetLicenceBackupPath(c_rtLicenceExtension), "*.*")
            Catch ex As Exception
            End Try
            For Each file In fileNames
                LicenceInfoToBox(file, c_rtLicenceExtension, fxLicenceSaved)
            Next
        End If

        ' Backup names are FLDISK_<number>_<guid>.<ext>, so sorting by file name groups by client
        ' number. The FLZ and BIN copies from one save then sit side by side, because their names
        ' differ only after the dot.
        fxLicenceSaved.Sort(SortFlags.Ascending, _sortCol)
        fxLicenceActive.Refresh()
        CommandsEnabled(False)
        _StatusInit = False

    End Sub

    ''' <summary>
    ''' Passing False hides Delete and disables Activate and Save. The grid click handlers re-enable
    ''' the buttons that suit the grid that was clicked.
    ''' </summary>
    Private Sub CommandsEnabled(ByVal status As Boolean)
        cmdLicenceDelete.Visible = status
        cmdLicenceActivate.Enabled = status
        cmdLicenceSave.Enabled = status
    End Sub

    ''' <summary>
    ''' Builds nine columns. Column 0 (full path), column 7 (file name) and column 8 (client name)
    ''' stay hidden. Columns 1–6 show type, client number, date, SSV, size and write time, in the
    ''' order LicenceInfoToBox fills them.
    ''' </summary>
    Private Sub SetFXTableLayout(ByVal fx As C1FlexGrid)
        With fx
            .Cols.Count = 9
            .ExtendLastCol = True
            .Cols(0).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False

            _sortCol = 7

            .Cols(1).Width = 30
            .Cols(2).Width = 40
            .Cols(3).Width = 65
            .Cols(4).Width = 30
            .Cols(5).Width = 42
            .Cols(6).Width = 10

            .Cols(1).TextAlignFixed = TextAlignEnum.CenterCenter
            .Cols(2).TextAlignFixed = TextAlignEnum.RightCenter
            .Cols(3).TextAlignFixed = TextAlignEnum.CenterCenter
            .Cols(4).TextAlignFixed = TextAlignEnum.CenterCenter
            .Cols(5).TextAlignFixed = TextAlignEnum.RightCenter
            .Cols(6).TextAlignFixed = TextAlignEnum.LeftCenter

            .Cols(1).TextAlign = TextAlignEnum.CenterCenter
            .Cols(2).TextAlign = TextAlignEnum.RightCenter
            .Cols(3).TextAlign = TextAlignEnum.CenterCenter
            .Cols(4).TextAlign = TextAlignEnum.CenterCenter
            .Cols(5).TextAlign = TextAlignEnum.RightCenter
            .Cols(6).TextAlign = TextAlignEnum.LeftCenter

            .Cols(1).Caption = My.Resources.LicenceType
            .Cols(2).Caption = My.Resources.LicenceCustomNumber
            .Cols(3).Caption = My.Resources.LicenceDate
            .Cols(4).Caption = My.Resources.LicenceSSV
            .Cols(5).Caption = My.Resources.LicenceSize
            .Cols(6).Caption = My.Resources.LicenceCreated

            .Styles.Clear()
            .SelectionMode = SelectionModeEnum.Row
            .HighLight = HighLightEnum.WithFocus
        End With
    End Sub

    ''' <summary>
    ''' Adds one row for a licence file. An Open result of 0 is treated as readable: metadata is
    ''' read and the handle closed before file size and time are taken. Otherwise columns 2–6 show
    ''' "n.a." and columns 7–8 stay empty.
    ''' </summary>
    Private Sub LicenceInfoToBox(ByVal path As String, ByVal licenceType As String, ByVal fx As C1FlexGrid)
        Dim r As Row = fx.Rows.Add
        r(0) = path
        ' The type column holds the extension constant; LicenceSave uses it both as the backup
        ' subfolder key and as the backup file's extension.
        r(1) = licenceType
        If Zennelia.API.FLDisk.Open(path) = 0 Then
            r(2) = Zennelia.API.FLDisk.ClientNumber
            r(3) = Zennelia.API.FLDisk.BuildDate
            If Zennelia.API.FLDisk.IsSSV = 1 Then
                r(4) = My.Resources.AnswerYes
            Else
                r(4) = My.Resources.AnswerNo
            End If
            r(8) = Zennelia.API.FLDisk.ClientName
            Zennelia.API.FLDisk.Close()
            Dim fInfo As New System.IO.FileInfo(path)
            ' Size is the file length in bytes, shown as text.
            r(5) = fInfo.Length.ToString
            r(6) = fInfo.LastWriteTime.ToString
            r(7) = System.IO.Path.GetFileName(path)
        Else
            r(2) = "n.a."
            r(3) = "n.a."
            r(4) = "n.a."
            r(5) = "n.a."
            r(6) = "n.a."
        End If
    End Sub

    Private Function SelectLicences(ByVal path As String, ByVal ext As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Activates the selected backup, then completes the live pair if only one side ended up
    ''' present.
    ''' </summary>
    Private Sub cmdLicenceActivate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLicenceActivate.Click
        LicenceActivate(fxLicenceSaved.Rows(fxLicenceSaved.Row))
        CheckCurrentLicences()
    End Sub

    Private Sub cmdLicenceSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLicenceSave.Click
        DoLicenceSave(False)
    End Sub

    ''' <summary>
    ''' Backs up the active pair. The selected row is saved first and gets a new GUID, then the
    ''' other row is saved with that same GUID so both backups share a name stem. With quiet set,
    ''' messages are suppressed and a detected duplicate silently cancels both saves.
    ''' </summary>
    Private Sub DoLicenceSave(ByVal quiet As Boolean)
        With fxLicenceActive
            ' Fails when there is no active licence; otherwise a missing half is created first, so
            ' a pair exists before saving.
            If CheckCurrentLicences() = False Then Exit Sub
            Dim nullGuid As New System.Guid

            If fxLicenceActive.Rows.Count = 3 Then
                If CheckLicenceConsistence(fxLicenceActive.Rows(1), fxLicenceActive.Rows(2)) = False Then
                    If quiet = False Then MsgBox(My.Resources.LicenceNumbersDifferent)
                    Exit Sub
                End If
            End If
            If fxLicenceActive.Rows.Count = 1 Then Exit Sub

            Dim globalID As System.Guid
            globalID = LicenceSave(fxLicenceActive.Rows(.Row), nullGuid, quiet)
            Dim other As Integer
            ' With a header at row 0, the pair lives in rows 1 and 2; selecting row 2, for
            ' example, makes row 1 the partner.
            Select Case fxLicenceActive.Row
                Case 1 : other = 2
                Case 2 : other = 1
            End Select
            ' A null GUID back from the first save means it was declined as a duplicate, so the
            ' partner isn't saved either.
            If globalID <> nullGuid Then LicenceSave(fxLicenceActive.Rows(other), globalID, quiet)
        End With
    End Sub

    ''' <summary>
    ''' Returns False for an empty grid and True for a full pair. With a single licence it builds
    ''' the counterpart path and copies the same file there, then relists. For example, a base
    ''' FLDISK_00042.FLZ is copied into the program folder as FLDISK.BIN.
    ''' </summary>
    Private Function CheckCurrentLicences() As Boolean
        Dim targetPath As String
        With fxLicenceActive
            If .Rows.Count = 1 Then Return False
            If .Rows.Count = 3 Then Return True

            Dim sourcePath As String = .Item(1, 0).ToString
            With System.IO.Path.GetExtension(sourcePath).ToUpper
                If .Equals(".FLZ") Then
                    ' The swap relies on the file lying under m_PathBaseLM or m_PathProgram; any
                    ' other extension returns False without copying.
                    targetPath = sourcePath.Replace(GlobalDefinition.m_PathBaseLM, GlobalDefinition.m_PathProgram)
                    targetPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(targetPath), "FLDISK.BIN")
                ElseIf .Equals(".BIN") Then
                    targetPath = sourcePath.Replace(GlobalDefinition.m_PathProgram, GlobalDefinition.m_PathBaseLM)
                    targetPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(targetPath), "FLDISK.FLZ")
                Else
                    Return False
                End If
            End With
            Try
                System.IO.File.Copy(sourcePath, targetPath, True)
                LicenceActiveRefresh()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Two rows count as consistent when ServiceFunctions.GetCustomnumber reads the same customer
    ''' number from both files' paths.
    ''' </summary>
    Private Function CheckLicenceConsistence(ByVal r1 As Row, ByVal r2 As Row) As Boolean
        Dim path1 As String = r1(0).ToString
        Dim path2 As String = r2(0).ToString
        If ServiceFunctions.GetCustomnumber(path1) = ServiceFunctions.GetCustomnumber(path2) Then Return True
        Return False
    End Function

    Private Sub fxLicenceActive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicenceActive.Click
        LicenceActiveClick()


    End Sub

    Private Sub fxLicenceSaved_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicenceSaved.Click
        LicenceSavedClick()
    End Sub

    ''' <summary>
    ''' Opens the install dialog modally for the selected backup, then rebuilds the backup grid
    ''' after the dialog closes.
    ''' </summary>
    Private Sub fxLicenceSaved_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicenceSaved.DoubleClick
        Dim fx As frmLicenceInstall = New frmLicenceInstall
        fx.LicenceFile = fxLicenceSaved.Rows(fxLicenceSaved.Row).Item(0).ToString
        fx.ShowDialog()
        LicenceSavedRefresh()
    End Sub

    Private Sub fxLicenceSaved_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fxLicenceSaved.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Row count 1 means only the header exists, so there is nothing to delete.
            If fxLicenceSaved.Rows.Count = 1 Then Exit Sub
            Dim r As Row = fxLicenceSaved.Rows(fxLicenceSaved.Row)
            If LicenceConfirmDelete(r) = False Then Exit Sub
            LicenceDelete(r)
            LicenceSavedRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Both grids share flexOwnerDraw for painting.
    ''' </summary>
    Private Sub fxLicenceSaved_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fxLicenceSaved.OwnerDrawCell
        flexOwnerDraw(e, fxLicenceSaved)
    End Sub

    ''' <summary>
    ''' Row changes take the same path as clicks, so keyboard navigation also updates the buttons
    ''' and the info text.
    ''' </summary>
    Private Sub fxLicenceSaved_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicenceSaved.RowColChange
        LicenceSavedClick()
    End Sub

    Private Sub fxLicenceActive_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicenceActive.DoubleClick
        Dim fx As frmLicenceInstall = New frmLicenceInstall
        fx.LicenceFile = fxLicenceActive.Rows(fxLicenceActive.Row).Item(0).ToString
        fx.ShowDialog()
        LicenceSavedRefresh()
    End Sub

    Private Sub fxLicenceActive_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fxLicenceActive.OwnerDrawCell
        flexOwnerDraw(e, fxLicenceActive)
    End Sub

    Private Sub fxLicenceActive_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fxLicenceActive.RowColChange
        LicenceActiveClick()
    End Sub

    ''' <summary>
    ''' Selecting an active licence allows Save but not Activate. It clears the backup grid's
    ''' selection and Tag, so only one grid shows a selection.
    ''' </summary>
    Private Sub LicenceActiveClick()
        With fxLicenceActive
            If .Rows.Count = 1 Then Exit Sub
            cmdLicenceSave.Enabled = True
            cmdLicenceActivate.Enabled = False
            cmdLicenceDelete.Visible = True
            If fxLicenceSaved.Row > 0 Then
                fxLicenceSaved.Rows(fxLicenceSaved.Row).Selected = False
                fxLicenceSaved.Tag = ""
                fxLicenceSaved.Refresh()
            End If
            .Tag = "ownerdraw"
            LicenceClick(fxLicenceActive)
        End With
    End Sub

    ''' <summary>
    ''' Mirror of LicenceActiveClick: selecting a backup allows Activate but not Save, and takes the
    ''' selection from the active grid.
    ''' </summary>
    Private Sub LicenceSavedClick()
        With fxLicenceSaved
            If .Rows.Count = 1 Then Exit Sub
            cmdLicenceSave.Enabled = False
            cmdLicenceActivate.Enabled = True
            cmdLicenceDelete.Visible = True
            If fxLicenceActive.Row > 0 Then
                fxLicenceActive.Rows(fxLicenceActive.Row).Selected = False
                fxLicenceActive.Refresh()
                fxLicenceActive.Tag = ""
            End If
            .Tag = "ownerdraw"
            LicenceClick(fxLicenceSaved)
        End With
    End Sub

    ''' <summary>
    ''' Stretches the selection across every column and records the grid as _currentFX. This happens
    ''' before the _StatusInit check, so Delete targets the right grid even during a rebuild.
    ''' </summary>
    Private Sub LicenceClick(ByVal fx As C1FlexGrid)
        With fx
            If .Rows.Count = 1 Then Exit Sub
            .HighLight = HighLightEnum.WithFocus

            With fx
                .Col = 0
                .ColSel = .Cols.Count - 1
            End With
            .HighLight = HighLightEnum.Never
            _currentFX = fx
            If _StatusInit = True Then Exit Sub
            lbInfo.Text = .Rows(.Row)(0).ToString
            Dim widgetType As String
            ' The licence kind is decided from ".BIN" appearing anywhere in the path text.
            If lbInfo.Text.Contains(".BIN") Then
                widgetType = My.Resources.RuntimeLizenz
            Else
                widgetType = My.Resources.Basislizenz
            End If
            Dim wText As String = My.Resources.LicenceMessageLicenceFor
            wText = wText.Replace("%s1", widgetType)
            wText = wText.Replace("%s2", .Rows(.Row)(8).ToString)
        End With
    End Sub

    ''' <summary>
    ''' Copies a backup into the live folders according to its extension. A base file is stored as
    ''' FLDISK_&lt;client number&gt;.FLZ, and also copied as FLDISK.BIN when rbCoupledCopyFLZ2BIN is
    ''' checked. The extension comparison is case-sensitive, so a lowercase extension goes to Case
    ''' Else.
    ''' </summary>
    Private Sub LicenceActivate(ByVal r As Row)
        Dim targetPath As String
        Dim sourcePath As String = r(0).ToString
        Dim path As String = r(0).ToString
        Dim licExt As String = System.IO.Path.GetExtension(path).Replace(".", "")
        Dim copiedlic As String
        Select Case licExt
            Case c_licenceExtension
                targetPath = System.IO.Path.Combine(GetBasePath(True), "FLDISK_" & r(2).ToString & "." & c_licenceExtension)
                CopyLicenceToBase(sourcePath, targetPath)
                If rbCoupledCopyFLZ2BIN.Checked = True Then
                    targetPath = System.IO.Path.Combine(GetProgramPath(False), "FLDISK.BIN")
                    CopyLicenceToPrograms(sourcePath, targetPath)
                End If
            Case c_rtLicenceExtension
                targetPath = System.IO.Path.Combine(GetProgramPath(False), "FLDISK.BIN")
                CopyLicenceToPrograms(sourcePath, targetPath)
            Case Else
                copiedlic = My.Resources.FalscherLizenztyp
                lbInfo.Text = copiedlic.Replace("%s", licExt)
                Exit Sub
        End Select
        ' Coupled restore, the default set in Load, also installs the partner backup found by
        ' swapping extension text. For example, FLDISK_00042_<guid>.FLZ becomes
        ' FLDISK_00042_<guid>.BIN. Replace swaps every occurrence of the extension text in the
        ' whole path, not only the suffix.
        If rbCoupledRestore.Checked = True Then
            If sourcePath.Contains(c_licenceExtension) Then
                sourcePath = sourcePath.Replace(c_licenceExtension, c_rtLicenceExtension)
                targetPath = System.IO.Path.Combine(GetProgramPath(False), "FLDISK.BIN")
                CopyLicenceToPrograms(sourcePath, targetPath)
            Else
                targetPath = System.IO.Path.Combine(GetBasePath(True), "FLDISK_" & r(2).ToString & "." & c_licenceExtension)
                sourcePath = sourcePath.Replace(c_rtLicenceExtension, c_licenceExtension)
                CopyLicenceToBase(sourcePath, targetPath)
            End If
        End If
        LicenceActiveRefresh()
        CommandsEnabled(False)
    End Sub

    ''' <summary>
    ''' Copies one active file into the backup subfolder for its type, named
    ''' FLDISK_&lt;number&gt;_&lt;guid&gt;.&lt;type&gt;. With a null GUID it first looks for a
    ''' backup with equal write time and length. Yes at the prompt saves anyway; No, or quiet mode,
    ''' returns the null GUID to cancel. A new GUID is then made, and it is returned so the partner
    ''' can reuse it.
    ''' </summary>
    Private Function LicenceSave(ByVal r As Row, ByVal globalID As System.Guid, ByVal quiet As Boolean) As System.Guid
        Dim targetPath As String = ServiceFunctions.GetLicenceBackupPath(r(1).ToString)
        Dim fileName As String
        Dim sourcePath As String = r(0).ToString
        Dim sourceInfo As New System.IO.FileInfo(sourcePath)
        Dim nullGuid As New System.Guid

        If globalID = nullGuid Then
            Dim destInfo As System.IO.FileInfo
            Dim files As String() = System.IO.Directory.GetFiles(targetPath)
            For Each fileName In files
                destInfo = New System.IO.FileInfo(fileName)
                If destInfo.LastWriteTime = sourceInfo.LastWriteTime AndAlso destInfo.Length = sourceInfo.Length Then
                    Dim result As MsgBoxResult = MsgBoxResult.No
                    If quiet = False Then
                        result = MsgBox(My.Resources.FileAttributesNoDifference, MsgBoxStyle.YesNo)
                    Else
                        result = MsgBoxResult.No
                    End If
                    If result <> MsgBoxResult.No Then Exit For
                    Return globalID
                End If
            Next
        End If

        ' The partner call arrives with a non-null GUID, so it skips the duplicate scan and reuses
        ' the name stem.
        If globalID = nullGuid Then globalID = System.Guid.NewGuid
        fileName = "FLDISK_" & r(2).ToString & "_" & globalID.ToString & "." & r(1).ToString
        targetPath = System.IO.Path.Combine(targetPath, fileName)

        Try
            System.IO.File.Copy(sourcePath, targetPath, True)
        Catch ex As Exception
            If quiet = False Then MsgBox(ex.Message)
        End Try
        LicenceSavedRefresh()
        CommandsEnabled(False)
        Return globalID
    End Function

    ''' <summary>
    ''' Deletes the file and the path obtained by swapping its extension text. File.Delete doesn't
    ''' throw for an absent file, so a missing partner is tolerated. If the first delete throws, the
    ''' second is skipped.
    ''' </summary>
    Private Sub LicenceDelete(ByVal r As Row)
        Dim targetPath1 As String = r(0).ToString
        Dim targetPath2 As String
        If targetPath1.Contains(c_licenceExtension) Then
            targetPath2 = targetPath1.Replace(c_licenceExtension, c_rtLicenceExtension)
        Else
            targetPath2 = targetPath1.Replace(c_rtLicenceExtension, c_licenceExtension)
        End If
        Try
            System.IO.File.Delete(targetPath1)
            System.IO.File.Delete(targetPath2)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected row of the last clicked grid and rebuilds only that grid.
    ''' </summary>
    Private Sub cmdLicenceDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLicenceDelete.Click
        Dim r As Row = _currentFX.Rows(_currentFX.Row)
        If LicenceConfirmDelete(r) = False Then Exit Sub
        LicenceDelete(r)
        If _currentFX Is fxLicenceActive Then
            LicenceActiveRefresh()
        Else
            LicenceSavedRefresh()
        End If
        Me.Text = _meText
    End Sub

    ''' <summary>
    ''' Skips the prompt when chkNoConfirmOnDelete is checked; otherwise the prompt shows the full
    ''' path, and only No cancels.
    ''' </summary>
    Private Function LicenceConfirmDelete(ByVal r As Row) As Boolean
        If chkNoConfirmOnDelete.Checked = True Then Return True
        Dim wText As String = My.Resources.LicenceConfirmDelete
        Dim confirm As Integer = CInt(MsgBox(wText.Replace("%s", r(0).ToString), MsgBoxStyle.YesNo, My.Resources.ZenneliaLicenceManager))
        If confirm = MsgBoxResult.No Then Return False
        Return True
    End Function

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub chkShowBIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowBIN.Click
        LicenceSavedRefresh()
    End Sub

    ''' <summary>
    ''' Installs the pending external licence. Unless the exemptions below apply, its customer
    ''' number must match the current base licence's. The current pair is backed up quietly first.
    ''' The same file is then written as both the base FLZ and the runtime BIN. The new pair is
    ''' backed up, and the pending file is deleted.
    ''' </summary>
    Private Sub CopyExternalLicence()
        Dim destPath As String
        Dim serverNumber As Long = ServiceFunctions.GetCustomnumber(ServiceFunctions.GetBaseLicence)
        Dim licenceNumber As Long = ServiceFunctions.GetCustomnumber(_externalLicence)

        Dim testSuccess As Boolean = True
        ' When either number equals one of these values, or when CheckForZenneliaSpecialRights is
        ' true, the customer number comparison is skipped and the licence is installed regardless.
        If serverNumber = 22 Then testSuccess = False
        If serverNumber = 9823 Then testSuccess = False
        ' Nothing compared with a Long means 0, so a base licence whose number reads as 0 also
        ' skips the comparison.
        If serverNumber = Nothing Then testSuccess = False

        If licenceNumber = 22 Then testSuccess = False
        If licenceNumber = 9823 Then testSuccess = False

        If testSuccess = True Then testSuccess = Not ServiceFunctions.CheckForZenneliaSpecialRights
        If testSuccess = True Then
            If serverNumber <> licenceNumber Then
                Dim wText As String = My.Resources.LicenceExternalDifferentNumber
                wText = wText.Replace("%s1", licenceNumber.ToString)
                wText = wText.Replace("%s2", serverNumber.ToString)
                MsgBox(wText)
                Exit Sub
            End If
        End If

        DoLicenceSave(True)
        ' The number is padded to five digits, so 42 gives FLDISK_00042.FLZ.
        destPath = System.IO.Path.Combine(GetBasePath(True), "FLDISK_" & licenceNumber.ToString("00000") & "." & c_licenceExtension)
        Dim ProgramPath As String = System.IO.Path.Combine(GetProgramPath(False), "FLDISK.BIN")
        CopyLicenceToBase(_externalLicence, destPath)
        CopyLicenceToPrograms(_externalLicence, ProgramPath)
        LicenceActiveRefresh()
        DoLicenceSave(True)

        Try
            System.IO.File.Delete(_externalLicence)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        MsgBox(My.Resources.DieNeueLizenzWurdeErfolgreichInstalliert)
    End Sub

    ''' <summary>
    ''' Refuses a destination outside the base path, judged by string containment. It deletes every
    ''' .FLZ in the base folder so only one base licence remains, then copies without overwrite.
    ''' </summary>
    Private Function CopyLicenceToBase(ByVal source As String, ByVal dest As String) As Boolean
        If dest.Contains(GetBasePath(True)) = False Then
            MsgBox(My.Resources.PathErrorCopyBaseLicence)
            Exit Function
        End If
        Dim files As String()
        Dim file As String
        files = System.IO.Directory.GetFiles(GetBasePath(True), "*.FLZ")
        For Each file In files
            Try
                System.IO.File.Delete(file)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
        Try
            System.IO.File.Copy(source, dest)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same as CopyLicenceToBase but for the program folder's .BIN files. Here a failed delete
    ''' returns False before anything is copied, and True means the copy succeeded.
    ''' </summary>
    Private Function CopyLicenceToPrograms(ByVal source As String, ByVal dest As String) As Boolean
        Dim files As String()
        Dim file As String
        If dest.Contains(GetProgramPath(False)) = False Then
            MsgBox(My.Resources.PathErrorCopyRunTimeLicence)
            Exit Function
        End If
        files = System.IO.Directory.GetFiles(GetProgramPath(False), "*.BIN")
        For Each file In files
            Try
                System.IO.File.Delete(file)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        Next
        Try
            System.IO.File.Copy(source, dest)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

#End Region

#Region " Drag operations "
    ''' <summary>
    ''' Installs only if a licence path was accepted during the drag, then clears it so the next
    ''' drag starts empty.
    ''' </summary>
    Private Sub OnDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Me.Cursor = Cursors.Default
        If _externalLicence Is Nothing Then Exit Sub
        CopyExternalLicence()
        _externalLicence = Nothing
    End Sub
    Private Sub OnDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' The helper decides whether the dragged data is acceptable and receives _externalLicence;
        ' only then are the copy effect and hand cursor shown.
        If GlobalFunctions.SetDragObjectLicence(sender, e, _externalLicence, False) Then
            e.Effect = DragDropEffects.Copy
            Me.Cursor = Cursors.Hand
        End If
    End Sub
    Private Sub OnDragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DragLeave
        ' Clearing the pending path on leave keeps an abandoned drag from being installed later.
        _externalLicence = Nothing
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
