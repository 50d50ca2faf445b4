''' <summary>
''' Windows Forms dialog that reads the folder layout of an existing installation from the registry,
''' proposes new program, base, user and temp folders, and on confirmation moves files, rewrites
''' registry entries, re-registers components and retargets shortcuts. Load reads the registry
''' through GetAllPathValues. AnalyseEnvironment then sets a move code for each folder (0 keep, 1 or
''' 2 move data into a new folder, 3 only create one) and stores saved copies of these codes.
''' CheckPathValues turns a code into -1 where the target has no write rights, colours the text
''' boxes and enables OK; the folder buttons change a target and rerun it, and it restores each code
''' from its saved copy. cmdOK runs InstallationAdapation once, which calls the Modify steps in a
''' fixed order and rereads the registry, and after that only Continue closes the form. Every step
''' logs into ListBoxInfo, and WriteProtocol saves that list as a text file.
''' </summary>
Public Class frmInstallAdaptation
    Private Const _maxListCount As Integer = 4
    ''' <summary>
    ''' Default text box background, captured in Load from txExe before any colouring;
    ''' CheckPathValues puts it back on every field whose target passes the write check, after an
    ''' earlier pass may have made it pink or green.
    ''' </summary>
    Dim _txBackColorStandard As Color

#Region "Controlprocedures"

    ''' <summary>
    ''' Closes the form when it becomes active while DialogResult is already OK, the value
    ''' cmdContinue sets. Load resets DialogResult to None, so a fresh load does not close at once.
    ''' </summary>
    Private Sub frmInstallAdaptation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each closing writes the current ListBoxInfo contents to the log file, replacing what an
    ''' earlier WriteProtocol call wrote, so the file holds the list as it was at closing.
    ''' </summary>
    Private Sub frmInstallAdaptation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        WriteProtocol()
    End Sub

    ''' <summary>
    ''' The order matters here: the log path must be set before any WriteProtocol, the standard
    ''' colour must be read before CheckPathValues colours the boxes, GetAllPathValues must fill the
    ''' path fields before AnalyseEnvironment reads them, and AnalyseEnvironment must store the
    ''' saved move codes before CheckPathValues copies them back. Test mode starts off on every
    ''' load.
    ''' </summary>
    Private Sub frmInstallAdaptation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _testMode = False
        chkTestMode.Checked = _testMode
        ListBoxInfo.Items.Add("ZallaVo Version " & Application.ProductVersion)
        ListBoxInfo.Items.Add(_line)
        ListBoxInfo.Items.Add("Es ist eine Zennelia-Installation alter Art gefunden worden.")
        ListBoxInfo.Items.Add("Sie können diese Installation automatisch anpassen lassen.")
        ListBoxInfo.Items.Add("Beachten Sie die Informationen im angezeigten Protokoll.")
        ' The log goes to the machine-wide application data folder, so every user who writes the
        ' protocol writes to the same file and overwrites it.
        _ZenneliaLogFile = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "FileAdaptation.txt")
        DialogResult = Windows.Forms.DialogResult.None
        _txBackColorStandard = txExe.BackColor
        ' False selects the heading for the state before the adaptation; InstallationAdapation
        ' calls it again with True to log the registry state after the changes.
        GetAllPathValues(ListBoxInfo, False)
        AnalyseEnvironment()
        SetAllFolderSelectButtons(False)
        SetTxInputValues(0)
        CheckPathValues()
        cmdOK.Focus()
    End Sub


    ''' <summary>
    ''' Fills the four text boxes with the proposed new folder when the move code is non-zero, and
    ''' with the current folder otherwise, and shows the folder button of each field that will
    ''' change. A background above zero paints all four boxes ivory, as done after the adaptation;
    ''' zero leaves the colours to CheckPathValues.
    ''' </summary>
    Private Sub SetTxInputValues(Optional ByVal background As Integer = 0)
        If background > 0 Then
            txExe.BackColor = Color.Ivory
            txBase.BackColor = Color.Ivory
            txUser.BackColor = Color.Ivory
            txTemp.BackColor = Color.Ivory
        End If
        
        ' The program box shows the parent of the new program folder: the separator plus the fixed
        ' subfolder name is removed from the path, which matches what cmdSetExe lets the user
        ' choose before it appends that name again.
        If _movePrograms <> 0 Then
            cmdSetExe.Visible = True
            txExe.Text = _exePathZenneliaAktuell.Replace(IO.Path.DirectorySeparatorChar & "Zennelia.Aktuell", "")
        Else
            txExe.Text = (_exePath.Replace(IO.Path.DirectorySeparatorChar & "Zennelia.Aktuell", ""))
        End If

        If _moveBase <> 0 Then
            txBase.Text = (_pathBaseNeu)
            cmdSetBase.Visible = True
        Else
            txBase.Text = _basePath
        End If

        If _moveTemp <> 0 Then
            txTemp.Text = _pathTempNeu
            cmdSetTemp.Visible = True
        Else
            txTemp.Text = _cu_tempPath
        End If

        If _moveUser <> 0 Then
            txUser.Text = (_pathUserNeu)
            cmdSetUser.Visible = True
        Else
            ' With no user move planned, the box falls back to GetUserPath, which prefers the
            ' per-user registry path over the machine user path.
            txUser.Text = GetUserPath()
        End If
    End Sub

    ''' <summary>
    ''' Called with False at load and after the adaptation; single buttons are shown again by
    ''' SetTxInputValues for fields that change, or by an Alt-click on a text box.
    ''' </summary>
    Private Sub SetAllFolderSelectButtons(ByVal visibility As Boolean)
        cmdSetExe.Visible = visibility
        cmdSetBase.Visible = visibility
        cmdSetTemp.Visible = visibility
        cmdSetUser.Visible = visibility
    End Sub

    ''' <summary>
    ''' Rebuilds ListBoxMessage on each call. For each target it asks AdminStatus: a failure paints
    ''' the box pink, sets the move code to -1 and logs a missing-rights message, while success
    ''' restores the code from its saved copy. So rerunning after a better folder choice undoes an
    ''' earlier -1. Any -1 disables OK, targets that differ from the current folder and will move
    ''' turn green, and CheckOK also disables OK when nothing would change.
    ''' </summary>
    Private Sub CheckPathValues()
        ListBoxMessage.Items.Clear()
        ' When the program code is 0, AnalyseEnvironment has set _exePathZenneliaAktuell to
        ' _exePath, so a current program folder without write rights also blocks OK.
        If Not AdminStatus(_exePathZenneliaAktuell) Then
            txExe.BackColor = Color.Pink
            _movePrograms = -1
            ListBoxMessage.Items.Add("Keine Schreibrechte im gewählten Programm-Verzeichnis <" & _exePathZenneliaAktuell & ">")
        Else
            txExe.BackColor = _txBackColorStandard
            _movePrograms = _moveProgramsSave
        End If

        If Not AdminStatus(_pathBaseNeu) Then
            txBase.BackColor = Color.Pink
            _moveBase = -1
            ListBoxMessage.Items.Add("Keine Schreibrechte im gewählten Basis-Verzeichnis <" & _pathBaseNeu & ">")
        Else
            txBase.BackColor = _txBackColorStandard
            _moveBase = _moveBaseSave
        End If

        If Not AdminStatus(_pathTempNeu) Then
            txTemp.BackColor = Color.Pink
            _moveTemp = -1
            ListBoxMessage.Items.Add("Keine Schreibrechte im gewählten im Verzeichnis für die temporären Daten <" & _pathTempNeu & ">")
        Else
            txTemp.BackColor = _txBackColorStandard
            _moveTemp = _moveTempSave
        End If

        If Not AdminStatus(_pathUserNeu) Then
            txUser.BackColor = Color.Pink
            _moveUser = -1
            ListBoxMessage.Items.Add("Keine Schreibrechte im gewählten User-Verzeichnis <" & _pathUserNeu & ">")
        Else
            txUser.BackColor = _txBackColorStandard
            _moveUser = _moveUserSave
        End If

        ' OK starts enabled and any one of the four codes at -1 turns it off; the tests are
        ' independent, so a single failing folder is enough.
        cmdOK.Enabled = True
        If _movePrograms < 0 Then
            cmdOK.Enabled = False
        End If
        If _moveBase < 0 Then
            cmdOK.Enabled = False
        End If
        If _moveTemp < 0 Then
            cmdOK.Enabled = False
        End If
        If _moveUser < 0 Then
            cmdOK.Enabled = False
        End If

        ' Green marks a folder that differs from its current value and has a positive code; a
        ' changed folder whose code is 0 keeps the standard colour because nothing will be moved
        ' there.
        If _exePath <> _exePathZenneliaAktuell Then
            If _movePrograms > 0 Then
                txExe.BackColor = Color.PaleGreen
            End If
        End If

        If _userPath <> _pathUserNeu Then
            If _moveUser > 0 Then
                txUser.BackColor = Color.PaleGreen
            End If
        End If

        If _cu_tempPath <> _pathTempNeu Then
            If _moveTemp > 0 Then
                txTemp.BackColor = Color.PaleGreen
            End If
        End If

        If _basePath <> _pathBaseNeu Then
            If _moveBase > 0 Then
                txBase.BackColor = Color.PaleGreen
            End If
        End If

        CheckOK()

        ' The placeholder keeps the message list from looking empty when every folder passed.
        If ListBoxMessage.Items.Count = 0 Then
            ListBoxMessage.Items.Add("Keine aktuellen Meldungen.")
        End If

    End Sub

    ''' <summary>
    ''' Disables OK when all four codes are 0, since the adaptation would then change no folder; a
    ''' mix of 0 and positive codes leaves the decision made in CheckPathValues as it is.
    ''' </summary>
    Private Sub CheckOK()
        If (_movePrograms = 0) And (_moveBase = 0) And (_moveTemp = 0) And (_moveUser = 0) Then
            cmdOK.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' A per-user registry path wins; otherwise the machine-wide user path combined with the
    ''' Windows login name of the current user is returned.
    ''' </summary>
    Private Function GetUserPath() As String
        If String.IsNullOrEmpty(_cu_userPath) Then
            Return (cs(System.IO.Path.Combine(_userPath, Environment.UserName)))
        End If
        Return (cs(_cu_userPath))
    End Function

#End Region

#Region "Modification_ControlProcedures"
    ' Analyse of the Zennelia runtime environment
    Private Function AnalyseEnvironment() As DialogResult
        ' No Return statement sets the result, so the caller gets the default value. What matters
        ' is the shared state this sets: _rootPath, _zenneliaDataRoot, the four move codes, the
        ' proposed new paths, the saved code copies and the explanation lines in ListBoxInfo.
        Dim ProgramPath As String
        Dim tempText As String

        ' A missing registry root is taken from the parent folder of the base path, then of the
        ' user path, then of the data path, stopping at the first that yields one; errors from an
        ' invalid path are swallowed so that the next source is tried.
        If String.IsNullOrEmpty(_rootPath) Then
            If Not String.IsNullOrEmpty(_basePath) Then
                Try
                    _rootPath = System.IO.Directory.GetParent(rs(_basePath)).FullName
                Catch ex As Exception
                End Try
            End If
        End If

        If String.IsNullOrEmpty(_rootPath) Then
            If Not String.IsNullOrEmpty(_userPath) Then
                Try
                    _rootPath = System.IO.Directory.GetParent(rs(_userPath)).FullName
                Catch ex As Exception
                End Try
            End If
        End If

        If String.IsNullOrEmpty(_rootPath) Then
            If Not String.IsNullOrEmpty(_cu_DataPath) Then
                Try
                    _rootPath = System.IO.Directory.GetParent(rs(_cu_DataPath)).FullName
                Catch ex As Exception
                End Try
            End If
        End If

        ProgramPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)

        If Not String.IsNullOrEmpty(_rootPath) Then
            ' A root under Program Files or without write access is dropped, and
            ' GetZenneliaDataRoot supplies a new one. Contains is case-sensitive here.
            If ProgramPath <> "" AndAlso _rootPath.Contains(ProgramPath) Then _rootPath = Nothing

            If Not String.IsNullOrEmpty(_rootPath) Then
                If Not AdminStatus(_rootPath) Then _rootPath = Nothing
            End If
        End If

        ' If no usable root remains, GetZenneliaDataRoot creates a fresh data folder on another
        ' fixed drive or in the user profile; it can return Nothing, which then also becomes
        ' _zenneliaDataRoot.
        If String.IsNullOrEmpty(_rootPath) Then
            _rootPath = GetZenneliaDataRoot(ListBoxInfo)

        End If

        ' _zenneliaDataRoot is the parent of every new Basis, User and Tmp folder proposed below.
        _zenneliaDataRoot = _rootPath

        ListBoxInfo.Items.Add(_line)

        ' The program folder counts as already adapted when its path contains the fixed subfolder
        ' name; then nothing moves and the new path equals the old one. Otherwise code 1 plans a
        ' move into that subfolder below the current folder.
        If _exePath.Contains("Zennelia.Aktuell") Then
            _movePrograms = 0
            _exePathZenneliaAktuell = _exePath
            ListBoxInfo.Items.Add("Check OK für Programme")
        Else
            ListBoxInfo.Items.Add("Das Programmverzeichnis wird angepasst.")
            ListBoxInfo.Items.Add("Das Verzeichnis wird angelegt und alle Programmdaten verschoben.")

            _exePathZenneliaAktuell = cs(System.IO.Path.Combine(_exePath, "Zennelia.Aktuell"))
            tempText = "Neuer Pfad für die Programmdateien wird <%s>"
            ListBoxInfo.Items.Add(tempText.Replace("%s", _exePathZenneliaAktuell))

            ProgramPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            ' A length of three or less catches drive roots such as D:\ (three characters), and
            ' the lowercase comparison catches a program folder that is the Program Files folder
            ' itself. Both cases only add a warning and leave the move code at 1.
            If (_exePath.ToLower = ProgramPath.ToLower) Or (_exePath.Length <= 3) Then
                If _exePath.Length <= 3 Then
                    ListBoxInfo.Items.Add("Das Zennelia Programmverzeichnis liegt in einem Rootpfad.")
                Else
                    ListBoxInfo.Items.Add("Das Zennelia Programmverzeichnis liegt im allgemeinen Windows Programmpfad.")
                End If
                ListBoxInfo.Items.Add("Bei der Anpassung könnten mehr als die erforderlichen Dateien mit kopiert werden.")
                ListBoxInfo.Items.Add("Dies ist nicht kritisch, kann aber unnötig Plattenplatz belegen.")
            End If
            _movePrograms = 1
        End If
        ListBoxInfo.Items.Add(_line)
        ' The base checks are case-insensitive substring tests; an empty _exePath makes Contains
        ' true for any path, so every defined folder would then count as lying in the program
        ' path. When both checks match, the proposal of the root-path check replaces the data-root
        ' one, and both give code 2.
        If Not String.IsNullOrEmpty(_basePath) Then
            If _basePath.ToLower.Contains(_exePath.ToLower) Then
                ListBoxInfo.Items.Add("Das Basis-Verzeichnis liegt im Programmpfad")
                ListBoxInfo.Items.Add("Das Verzeichnis sollte immer außerhalb der Programmverzeichnisse liegen.")
                _pathBaseNeu = cs(System.IO.Path.Combine(_zenneliaDataRoot, "Basis"))
                _moveBase = 2
            End If

            If _basePath.Length <= 3 Then
                ListBoxInfo.Items.Add("Das Basis-Verzeichnis liegt in einem Root-Verzeichnis")
                ListBoxInfo.Items.Add("Das Verzeichnis sollte immer in einem Unterverzeichnis liegen.")
                _pathBaseNeu = cs(System.IO.Path.Combine(cs(_basePath), cs("ZenneliaStatik") & "Basis"))
                _moveBase = 2
            End If

        Else
            ' An undefined base gets code 3: a new folder under the data root is created and there
            ' is nothing to move.
            ListBoxInfo.Items.Add("Das Basis-Verzeichnis ist nicht definiert")
            _pathBaseNeu = cs(System.IO.Path.Combine(cs(_zenneliaDataRoot), "Basis"))
            _moveBase = 3
        End If
        ' Codes 1 and 2 announce a data move, code 3 only a new folder, and 0 reports the check as
        ' passed.
        If _moveBase > 0 Then
            tempText = "Das Basis-Verzeichnis wird in einem Ordner <%s> neu angelegt."
            ListBoxInfo.Items.Add(tempText.Replace("%s", _pathBaseNeu))
            If _moveBase < 3 Then
                ListBoxInfo.Items.Add("Die Daten werden in den neuen Ordner verschoben.")
            End If
        Else
            ListBoxInfo.Items.Add("Check OK für Basis")
        End If

        ListBoxInfo.Items.Add(_line)
        ' The user checks run only when no per-user path is registered. Each of the three tests
        ' sets code 2 and overwrites _pathUserNeu, so the last matching test decides the proposal;
        ' the write-rights test points it back to the data root.
        If String.IsNullOrEmpty(_cu_userPath) Then

            If Not String.IsNullOrEmpty(_userPath) Then
                If _userPath.ToLower.Contains(_exePath.ToLower) Then
                    tempText = "Das User-Verzeichnis <%s> liegt im Programmpfad"
                    ListBoxInfo.Items.Add(tempText.Replace("%s", _userPath))
                    ListBoxInfo.Items.Add("Das Verzeichnis sollte außerhalb der Programmverzeichnisse liegen.")
                    _pathUserNeu = cs(System.IO.Path.Combine(cs(_zenneliaDataRoot), "User"))
                    _moveUser = 2
                End If

                If _userPath.Length <= 3 Then
                    tempText = "Das User-Verzeichnis <%s> liegt in einem 'Root' Pfad"
                    ListBoxInfo.Items.Add(tempText.Replace("%s", _userPath))
                    ListBoxInfo.Items.Add("Das Verzeichnis sollte immer in einem Unterverzeichnis liegen.")
                    _pathUserNeu = cs(System.IO.Path.Combine(cs(_userPath), cs("ZenneliaStatik") & "User"))
                    _moveUser = 2
                End If

                If Not AdminStatus(_userPath) Then
                    tempText = "Das User-Verzeichnis <%s> ist nicht beschreibbar."
                    ListBoxInfo.Items.Add(tempText.Replace("%s", _userPath))
                    ListBoxInfo.Items.Add("Das Verzeichnis muss für ALLE beschreibbar sein.")
                    _pathUserNeu = cs(System.IO.Path.Combine(cs(_zenneliaDataRoot), "User"))
                    _moveUser = 2
                End If
            Else
                ListBoxInfo.Items.Add("Das User-Verzeichnis ist nicht definiert.")
                ' An undefined machine user path gets code 3, so the new folder is only created
                ' and registered.
                _pathUserNeu = cs(System.IO.Path.Combine(cs(_zenneliaDataRoot), "User"))
                _moveUser = 3
            End If
            If _moveUser > 0 Then
                tempText = "Das User-Verzeichnis wird im Ordner <%s> neu angelegt."
                ListBoxInfo.Items.Add(tempText.Replace("%s", _pathUserNeu))
                If _moveUser < 3 Then
                    ListBoxInfo.Items.Add("Die Daten werden den neuen Ordner verschoben.")
                End If
            Else
                ListBoxInfo.Items.Add("Check OK für User")
            End If
        Else
            ' With a per-user path present the machine user folder is left alone: code 0 and a
            ' locked text box, with only the write rights of the personal folder reported.
            _moveUser = 0
            txUser.Enabled = False
            If AdminStatus(_cu_userPath) Then
                ListBoxInfo.Items.Add("Check OK für User - es ist ein persönliches Verzeichnis definiert.")
            Else
                tempText = "Es ist ein persönliches User-Verzeichnis <%s> definiert."
                ListBoxInfo.Items.Add(tempText.Replace("%s", _cu_userPath))
                ListBoxInfo.Items.Add("Sie haben aber keine Schreibrechte in diesem Verzeichnis.")
                ListBoxInfo.Items.Add("Informieren Sie Ihren Adminstrator wegen einer Anpassung.")
            End If
        End If


        ListBoxInfo.Items.Add(_line)
        ' Every problem found for the temp folder sets code 3, so for these cases a fresh Tmp
        ' folder under the data root is created instead of moving temp files. The comparisons with
        ' the data, base and user paths are case-insensitive equality, not containment.
        If Not String.IsNullOrEmpty(_cu_tempPath) Then
            If _cu_tempPath.ToLower.Contains(_exePath.ToLower) Then
                ListBoxInfo.Items.Add("Das Temp-Verzeichnis liegt im Programmpfad")
                ListBoxInfo.Items.Add("Das Verzeichnis sollte außerhalb der Programmverzeichnisse liegen.")
                _moveTemp = 3
            End If

            If _cu_tempPath.Length <= 3 Then
                ListBoxInfo.Items.Add("Das Temp-Verzeichnis liegt in einem Root-Verzeichnis")
                ListBoxInfo.Items.Add("Das Verzeichnis sollte immer in einem Unterverzeichnis liegen.")
                _moveTemp = 3
            End If

            If Not String.IsNullOrEmpty(_cu_DataPath) Then
                If _cu_tempPath.ToLower = _cu_DataPath.ToLower Then
                    ListBoxInfo.Items.Add("Das Temp-Verzeichnis ist das Datenverzeichnis!")
                    ListBoxInfo.Items.Add("Es besteht die Gefahr des versehentlichen Löschens der Daten.")
                    _moveTemp = 3
                End If
            End If

            If Not String.IsNullOrEmpty(_basePath) Then
                If _cu_tempPath.ToLower = _basePath.ToLower Then
                    ListBoxInfo.Items.Add("Das Temp-Verzeichnis ist das Basisverzeichnis!")
                    ListBoxInfo.Items.Add("Es besteht die Gefahr des versehentlichen Löschens von Daten.")
                    _moveTemp = 3
                End If
            End If

            If Not String.IsNullOrEmpty(_cu_userPath) Then
                If _cu_tempPath.ToLower = _cu_userPath.ToLower Then
                    ListBoxInfo.Items.Add("Das Temp-Verzeichnis ist das Userverzeichnis!")
                    ListBoxInfo.Items.Add("Es besteht die Gefahr des versehentlichen Löschens der Daten.")
                    _moveTemp = 3
                End If
            End If

            ' GetPathRoot gives the drive part of the temp path, such as E:\ for E:\tmp; network
            ' and removable drives are flagged and every other drive type passes.
            Dim drive As New IO.DriveInfo(IO.Path.GetPathRoot(_cu_tempPath))
            Select Case drive.DriveType
                Case IO.DriveType.Network
                    ListBoxInfo.Items.Add("Das Temp-Verzeichnis liegt in einem Netzwerklaufwerk.")
                    ListBoxInfo.Items.Add("Die Programmausführung kann etwas verlangsamt sein.")
                    ListBoxInfo.Items.Add("Es besteht die Gefahr von Zugriffskonflikten bei mehrfacher Nutzung.")
                    _moveTemp = 3
                Case IO.DriveType.Removable
                    ListBoxInfo.Items.Add("Das Temp-Verzeichnis liegt auf einer externen Festplatte.")
                    ListBoxInfo.Items.Add("Die Programmausführung kann verlangsamt werden.")
                    ListBoxInfo.Items.Add("Es besteht die Gefahr, dass das Laufwerk nicht vorhanden ist.")
                    _moveTemp = 3
                Case Else
            End Select
        Else
            'kein temp angemeldet ?
            ListBoxInfo.Items.Add("Das Temp-Verzeichnis ist nicht definiert!")
            _moveTemp = 3
        End If

        If _moveTemp > 0 Then
            ' The proposed temp folder is the Tmp folder of the data root; a folder chosen later
            ' through cmdSetTemp replaces it.
            _pathTempNeu = cs(System.IO.Path.Combine(_zenneliaDataRoot, "Tmp"))
            tempText = "Das Temp-Verzeichnis wird im Ordner <%s> neu angelegt."
            ListBoxInfo.Items.Add(tempText.Replace("%s", _pathTempNeu))
        Else
            ListBoxInfo.Items.Add("Check OK für Temp")
        End If

        ' The data folder is only reported on: no code or new path is set for it, and
        ' ModifyZenneliaData has an empty body.
        If Not String.IsNullOrEmpty(_cu_DataPath) Then
            ListBoxInfo.Items.Add(_line)

            If _cu_DataPath.ToLower.Contains(_exePath.ToLower) Then
                ListBoxInfo.Items.Add("Das Daten-Verzeichnis liegt im Programmpfad")
                ListBoxInfo.Items.Add("Das Verzeichnis sollte immer außerhalb des Programmpfades liegen.")
                ListBoxInfo.Items.Add("Das Daten-Verzeichnis wird nicht angepasst, da das Programmverzeichnis verschoben wird.")
            Else
                ListBoxInfo.Items.Add("Check OK für Daten")
            End If

        End If

        ' CheckPathValues restores these saved codes after a successful write check; the folder
        ' buttons may later raise a saved 0 to 2 or 3.
        _moveProgramsSave = _movePrograms
        _moveBaseSave = _moveBase
        _moveTempSave = _moveTemp
        _moveUserSave = _moveUser


    End Function

    ' Modification procedure of Zennelia runtime environment
    Private Function InstallationAdapation() As Boolean
        Dim ZenneliaProcess As New Process
        Dim filename As String

        filename = System.IO.Path.Combine(Application.ExecutablePath, "FileListZennelia.txt")
        If Not IO.File.Exists(filename) Then
            filename = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "FileListZennelia.txt")
        End If
        ' _checkListFiles must be filled before ModifyProgramEnvironment, because its move of
        ' top-level program files asks CheckFileName, which reads this list.
        _checkListFiles = ZenneliaFileList.InitFileList()
        ListBoxInfo.Items.Add(_line)
        ListBoxInfo.Items.Add("Start der Anpassung")

        ' Base and user data move first, SetUserEntryLM then fills any machine entry still
        ' missing, temp follows, and the program move runs last because ReplaceRegBat,
        ' ExecuteRegBat and ModifyLinks need the files already in _exePathZenneliaAktuell.
        ModifyBaseData()
        ModifyUserData()
        SetUserEntryLM()
        ModifyZenneliaData()
        ModifyTempData()
        ModifyProgramEnvironment()
        ' Registration and shortcut updates apply only when the program files were moved into
        ' _exePathZenneliaAktuell.
        If _movePrograms > 0 Then
            ExecuteRegBat()
            ModifyLinks()
        End If
        ' Rereading the registry logs the resulting state and refreshes the path fields;
        ' SetTxInputValues then paints the boxes ivory while the move codes stay as they were. The
        ' list scrolls to show its last 20 lines. The result is _StartInstallation, which
        ' ModifyProgramEnvironment sets to False when the program path could not be registered.
        GetAllPathValues(ListBoxInfo, True)
        SetTxInputValues(1)
        SetAllFolderSelectButtons(False)
        ListBoxInfo.TopIndex = Math.Max(0, ListBoxInfo.Items.Count - 20)
        Return (_StartInstallation)
    End Function

    ' Set the UserEntry for persönliches Verzeichnis if not exists
    Private Sub SetUserEntryLM()
        ' Each machine entry is written only when it is missing or empty, and its folder is then
        ' created. The two Try blocks are separate, so a failure with UserPath still lets TmpPath
        ' be set. ModifyUserData may already have written UserPath at this point. This writes
        ' TmpPath to the machine hive, while ModifyTempData writes the per-user one.
        Dim testPath As String
        Dim pathUserLM As String
        Try
            pathUserLM = CType(Microsoft.Win32.Registry.GetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "UserPath", Nothing), String)
            If String.IsNullOrEmpty(pathUserLM) Then
                testPath = System.IO.Path.Combine(_zenneliaDataRoot, "User")
                Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "UserPath", cs(testPath))
                System.IO.Directory.CreateDirectory(testPath)
            End If
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
        End Try
        Try
            pathUserLM = CType(Microsoft.Win32.Registry.GetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "TmpPath", Nothing), String)
            If String.IsNullOrEmpty(pathUserLM) Then
                testPath = System.IO.Path.Combine(_zenneliaDataRoot, "Tmp")
                Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "TmpPath", cs(testPath))
                System.IO.Directory.CreateDirectory(testPath)
            End If
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
        End Try
    End Sub

    Private Sub ModifyUserData()
        ' Code 0 keeps the old folder as the new one for the steps after this. With a per-user
        ' path registered only _userPath is redirected and nothing moves. Code 3 registers and
        ' creates the new folder. In every other case the source is probed for readability and
        ' selected subfolders are moved.
        Dim thisFileName As String
        Dim thisFilePath As String
        Dim thisTargetPath As String

        If _moveUser = 0 Then
            _pathUserNeu = _userPath
            Exit Sub
        End If

        If Not String.IsNullOrEmpty(_cu_userPath) Then
            _userPath = _pathUserNeu
            Exit Sub
        End If

        If _moveUser = 3 Then
            ' Create User Folder
            Try
                Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "UserPath", cs(_pathUserNeu))
            Catch ex As Exception
                ListBoxInfo.Items.Add(ex.Message)
            End Try
            ' The folder is created even if the registry write above failed; only that failure is
            ' logged.
            System.IO.Directory.CreateDirectory(_pathUserNeu)
            _userPath = _pathUserNeu
            Exit Sub
        End If
        Try
            ' GetFiles only tests that the source can be listed; on failure the move is abandoned,
            ' the message goes to both lists and the new user path falls back to the old one.
            Dim userFiles() As String = System.IO.Directory.GetFiles(_userPath)
        Catch ex As Exception
            ListBoxInfo.Items.Add(_line)
            Dim Tx As String = "Die Quelle der User-Daten <%s> ist nicht lesbar"
            Tx = Tx.Replace("%s", _userPath)
            ListBoxMessage.Items.Add(Tx)
            ListBoxInfo.Items.Add(Tx)
            _pathUserNeu = _userPath
            Exit Sub
        End Try

        ' Collect the folders with "DBHistory.INI" and "FL_Print.INI"
        Dim ZenneliaFoldersDBHistory As List(Of String)
        Dim ZenneliaFoldersFLPrint As List(Of String)
        Dim ZenneliaFoldersUser As New List(Of String)
        Dim ZenneliaFolderPath As String
        ' Only direct subfolders of the user folder are considered. When both lists have entries
        ' they are merged without duplicates: folders with DBHistory.INI that are not in the
        ' FL_Print list, then all FL_Print folders; for example {A, B} and {B, C} give A, B, C.
        ' When only one list has entries, that list is used alone.
        ZenneliaFoldersDBHistory = ZenneliaSearchDirs(_userPath, "DBHistory.INI")
        ZenneliaFoldersFLPrint = ZenneliaSearchDirs(_userPath, "FL_Print.INI")
        If (ZenneliaFoldersDBHistory.Count > 0) And (ZenneliaFoldersFLPrint.Count > 0) Then
            For Each thisTargetPath In ZenneliaFoldersDBHistory
                Dim Check As Boolean = False
                For Each ZenneliaFolderPath In ZenneliaFoldersFLPrint
                    If thisTargetPath = ZenneliaFolderPath Then
                        Check = True
                        Exit For
                    End If
                Next
                If Not Check Then
                    ZenneliaFoldersUser.Add(thisTargetPath)
                End If
            Next
            For Each ZenneliaFolderPath In ZenneliaFoldersFLPrint
                ZenneliaFoldersUser.Add(ZenneliaFolderPath)
            Next
        Else
            If ZenneliaFoldersDBHistory.Count > 0 Then
                ZenneliaFoldersUser = ZenneliaFoldersDBHistory
            End If
            If ZenneliaFoldersFLPrint.Count > 0 Then
                ZenneliaFoldersUser = ZenneliaFoldersFLPrint
            End If
        End If

        ' Each folder is moved at its top level, all files, to the same relative place under the
        ' new user path, found by replacing the old user path in the folder path; files lying
        ' directly in the old user folder are not moved. UserPath is then written even if single
        ' file moves failed.
        For Each thisTargetPath In ZenneliaFoldersUser
            thisFileName = thisTargetPath
            thisFilePath = thisFileName.Replace(cs(_userPath), cs(_pathUserNeu))
            ZenneliaFileMove(thisFileName, "*.*", thisFilePath, True, ListBoxInfo)
        Next

        Try
            Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "UserPath", cs(_pathUserNeu))
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
        End Try

    End Sub


    ' Modify of Zennelia Dataprojects basepath and move Filemanager Data
    Private Sub ModifyBaseData()
        ' Code 0 makes the current base the new one and returns. A new base folder that cannot be
        ' created stops the step before any registry change. Codes 1 and 2 move three top-level
        ' file patterns, and after each call ZenneliaFileMove may delete the old base folder once
        ' it has become empty.
        Dim thisFileName As String
        Dim thisFilePath As String
        If _moveBase = 0 Then
            _pathBaseNeu = _basePath
            Exit Sub
        End If
        ListBoxInfo.Items.Add(_line)
        Try
            System.IO.Directory.CreateDirectory(_pathBaseNeu)
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
            Exit Sub
        End Try
        Select Case _moveBase
            Case 1, 2
                ' move files from basisverzeichnis into basispath
                ZenneliaFileMove(_basePath, "AlvaNo*.*", _pathBaseNeu, True, ListBoxInfo)
                ZenneliaFileMove(_basePath, "FLDISK.FLZ", _pathBaseNeu, True, ListBoxInfo)
                ZenneliaFileMove(_basePath, "*.FLBak", _pathBaseNeu, True, ListBoxInfo)
            Case 3
                ' Nothing to do (Folder Created) anymore
            Case Else
                ListBoxInfo.Items.Add("Unbekannte Aktion beim Anpassen des Base-Verzeichnis.")
        End Select

        ' Move the Sourcedirectories with Zennelia Projects
        Try
            ' Direct subfolders holding files that match the project pattern have those files
            ' moved to the same relative place under the new base. Any exception here is swallowed
            ' without a log line, and the BasePath entry is still written.
            Dim thisTargetPath As String
            Dim ZenneliaFolders As List(Of String)
            ZenneliaFolders = ZenneliaSearchDirs(cs(_basePath), "FLProjekte*.*")
            For Each thisTargetPath In ZenneliaFolders
                thisFileName = thisTargetPath
                thisFilePath = thisFileName.Replace(cs(_basePath), cs(_pathBaseNeu))
                ZenneliaFileMove(thisFileName, "FLProjekte*.*", thisFilePath, True, ListBoxInfo)
            Next

        Catch ex As Exception
        End Try
        Try
            Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "BasePath", cs(_pathBaseNeu))
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
        End Try


    End Sub


    ' Collect the directoryfiles created with searchpattern
    Private Function ZenneliaSearchDirs(ByVal path As String, ByVal pattern As String) As List(Of String)
        ' Looks only at the direct subfolders of path and adds one when its own top level holds at
        ' least one file matching pattern. Subfolders that cannot be listed are skipped, an error
        ' listing path itself reaches the caller, and the list is empty when nothing matches.
        Dim psDir As String
        Dim arrDirs(), arrFiles() As String


        Dim ZenneliaCollection As New List(Of String)

        arrDirs = System.IO.Directory.GetDirectories(cs(path))
        For Each psDir In arrDirs
            arrFiles = Nothing
            Try
                arrFiles = System.IO.Directory.GetFiles(cs(psDir), pattern, System.IO.SearchOption.TopDirectoryOnly)
            Catch ex As Exception
            End Try
            If Not arrFiles Is Nothing Then
                If arrFiles.Length > 0 Then
                    ZenneliaCollection.Add(psDir)
                End If
            End If
        Next
        Return (ZenneliaCollection)
    End Function

    ' Modify of the Zennelia Dataprojects datapath
    Private Sub ModifyZenneliaData()
    End Sub

    ' Modify and move of Temp-Data if neccessary
    Private Sub ModifyTempData()
        ' Code 0 keeps the current temp folder. Otherwise the new folder is created (a failure is
        ' only logged and the step goes on), codes 1 and 2 move top-level *.TMP files, 3 moves
        ' nothing, and the new path is written as the per-user TmpPath.
        If _moveTemp = 0 Then
            _pathTempNeu = _cu_tempPath
            Exit Sub
        End If

        Dim CreateTempPath As String
        CreateTempPath = _pathTempNeu
        Try
            System.IO.Directory.CreateDirectory(CreateTempPath)
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
        End Try

        Select Case _moveTemp
            Case 1, 2
                ZenneliaFileMove(_cu_tempPath, "*.TMP", CreateTempPath, True, ListBoxInfo)

            Case 3
                ' Nothing to do (Folder Created) anymore
            Case Else
                ListBoxInfo.Items.Add("Unbekannte Aktion beim Anpassen des Temp-Verzeichnis.")
        End Select

        Try
            Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKCU & "\" & mc_RY_Key_ZenneliaDirectories, "TmpPath", CreateTempPath)
        Catch ex As Exception
            ListBoxInfo.Items.Add(ex.Message)
        End Try

    End Sub

    ' Modify and Move the Zennelia program directories
    Private Sub ModifyProgramEnvironment()
        ' The registry ExePath is written to both hives before any file is touched; if that fails,
        ' _StartInstallation becomes False and the files stay where they are. A RootPath failure
        ' is only logged. A failure to create the new folder stops before the moves and before
        ' ReplaceRegBat.
        If _movePrograms = 0 Then Exit Sub
        If _exePath.Contains("Zennelia.Aktuell") Then
            MsgBox("Zennelia.System.Next ist bereits installiert - keine Anpassung erforderlich.")
        Else

            ' Modify Registry Entries
            Try
                Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "ExePath", _exePathZenneliaAktuell)
                Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKCU & "\" & mc_RY_Key_ZenneliaDirectories, "ExePath", _exePathZenneliaAktuell)
                Dim message As String = "<%s> als neuen Exe-Path in Registry eingetragen"
                ListBoxInfo.Items.Add(message.Replace("%s", _exePathZenneliaAktuell))
            Catch ex As Exception
                ListBoxInfo.Items.Add("Fehler beim Eintragen des neuen Pfades in die Registry")
                ListBoxInfo.Items.Add(ex.Message)
                ListBoxInfo.Items.Add("Keine weitere Aktion ausgeführt - Programme wurden nicht verschoben")
                _StartInstallation = False
                Exit Sub
            End Try

            ' Modify Registry entries
            Try
                Microsoft.Win32.Registry.SetValue(mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories, "RootPath", _rootPath)
            Catch ex As Exception
                ListBoxInfo.Items.Add("Fehler beim Eintragen des RootPath in die Registry")
                ListBoxInfo.Items.Add(ex.Message)
            End Try


            ' Create the new Exe-Directory
            Try
                System.IO.Directory.CreateDirectory(_exePathZenneliaAktuell)
                Dim message As String = "<%s> als Zennelia-Programmverzeichnis neu angelegt"
                ListBoxInfo.Items.Add(message.Replace("%s", _exePathZenneliaAktuell))
            Catch ex As Exception
                Dim message As String = "Fehler beim Anlegen von <%s>"
                ListBoxInfo.Items.Add(message.Replace("%s", _exePathZenneliaAktuell))
                Exit Sub
            End Try

            ' Move files in Programdirectory
            Try
                Dim searchPattern As String
                Dim moveStatus As Boolean
                Dim checkstatus As Boolean
                Dim sourcepath As String
                Dim destpath As String
                ' The same pattern is used for every call below, so each listed subfolder is moved
                ' whole.
                searchPattern = "*.*"

                'Move "EXE"-Files
                moveStatus = True
                checkstatus = False
                sourcepath = _exePath
                destpath = _exePathZenneliaAktuell
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ' Positional arguments: checkstatus (False) fills ZenneliaFileMove's moveStatus
                ' parameter and moveStatus (True) fills FileCheck. So top-level files are moved
                ' only when CheckFileName finds them in _checkListFiles, and are copied otherwise.
                ' The old folder keeps copies of unlisted files, and .pro files stay untouched.
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus)
                moveStatus = False

                'Move "Landessprachen Zennelia.Aktuell.DEU
                checkstatus = True
                sourcepath = System.IO.Path.Combine(_exePath, "DEU")
                ' With _exePath D:\App and the new path D:\App\New, the source D:\App\DEU maps to
                ' D:\App\New\DEU.
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ' Here the roles swap: checkstatus True moves every file in the tree and FileCheck
                ' is False. Once the source tree holds no matching files, it is deleted.
                ' A missing language folder makes the call return False without creating anything.
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "ENG")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "ITA")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "PLK")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "FRA")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "RES")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "SBH")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

                sourcepath = System.IO.Path.Combine(_exePath, "FET")
                destpath = sourcepath.Replace(_exePath, _exePathZenneliaAktuell)
                ListBoxInfo.Items.Add("Files from <" & sourcepath & ">")
                ZenneliaFileMove(sourcepath, searchPattern, destpath, checkstatus, ListBoxInfo, moveStatus, IO.SearchOption.AllDirectories)

            Catch ex As Exception
                ' An exception from any call, for example from GetFiles on an unreadable folder,
                ' skips the remaining folders; ReplaceRegBat still runs afterwards.
                ListBoxInfo.Items.Add(ex.Message)
            End Try
            ReplaceRegBat()
        End If
    End Sub

    Private Sub ReplaceRegBat()
        ' Rewrites FLReg.BAT in the new program folder through a .TMP copy and collects the
        ' registration targets into RegFiles.TXT for ExecuteRegBat. Without FLReg.BAT neither file
        ' is written.
        Dim regFile, tempFile As String
        Dim RegFiles() As String

        Dim regFilename As String
        regFile = System.IO.Path.Combine(_exePathZenneliaAktuell, "FLReg.BAT")
        tempFile = regFile + ".TMP"
        regFilename = System.IO.Path.Combine(_exePathZenneliaAktuell, "RegFiles.TXT")
        Dim tw As System.IO.StreamWriter = Nothing
        Dim tr As System.IO.StreamReader = Nothing
        Dim rw As System.IO.StreamWriter = Nothing

        Try
            If System.IO.File.Exists(regFile) Then

                ' Copy to Tempfile with exchange of old program path
                tw = New System.IO.StreamWriter(tempFile)

                tr = New System.IO.StreamReader(regFile)
                rw = New System.IO.StreamWriter(regFilename)
                Dim Line As String = Nothing
                Do While tr.Peek() >= 0
                    ' Every line is lowercased before it is written back, so the rewritten batch
                    ' file is entirely lowercase.
                    Line = tr.ReadLine.ToLower
                    ' Splitting on double quotes puts the second quoted text at index 3: for x "a"
                    ' y "c:\p\m.dll" the parts are x, a, y, c:\p\m.dll and an empty tail, so m.dll
                    ' goes to RegFiles.TXT. Lines with fewer than three quote characters add
                    ' nothing.
                    RegFiles = Line.Split(CChar(""""))
                    If RegFiles.Length > 3 Then rw.WriteLine(IO.Path.GetFileName(RegFiles(3)))
                    ' Lines already holding the new path are left as they are, so a second run
                    ' through cmdRegister does not extend the path twice: with the new folder
                    ' inside the old one, replacing in d:\app\new would otherwise give
                    ' d:\app\new\new.
                    If Not Line.Contains(_exePathZenneliaAktuell.ToLower) Then
                        Line = Line.Replace(cs(_exePath.ToLower), cs(_exePathZenneliaAktuell.ToLower))
                    End If
                    tw.WriteLine(Line)
                Loop
                tr.Close()
                tw.Close()
                rw.Close()
                ' The original is deleted only after the full copy has been written, and the temp
                ' file then takes its name.
                System.IO.File.Delete(regFile)
                System.IO.File.Move(tempFile, regFile)
            End If
        Catch ex As Exception
            ListBoxInfo.Items.Add("Fehler beim Anpassen der FLReg.BAT")
            ListBoxInfo.Items.Add(ex.Message)
        End Try

    End Sub

    Private Sub ExecuteRegBat()
        ' Execute the Register steps
        Dim regFilename As String
        Dim errstr As String
        regFilename = System.IO.Path.Combine(_exePathZenneliaAktuell, "RegFiles.TXT")
        Dim tr As System.IO.StreamReader = Nothing
        errstr = Nothing
        Try
            If System.IO.File.Exists(regFilename) Then
                tr = New System.IO.StreamReader(regFilename)

                Do While tr.Peek() >= 0
                    errstr = tr.ReadLine.ToLower
                    Try
                        SetRegister(errstr, _exePathZenneliaAktuell)
                    Catch ex As Exception
                        ListBoxInfo.Items.Add("Fehler beim Ausführen der Registrierung ")
                        ListBoxInfo.Items.Add(errstr)
                        ListBoxInfo.Items.Add(ex.Message)
                    End Try
                Loop
                tr.Close()
            Else
                ListBoxInfo.Items.Add("Kontrolldatei für Registrierung <RegFiles.TXT> nicht gefunden.")
            End If
        Catch ex As Exception
            ListBoxInfo.Items.Add("Fehler beim Ausführen der Registrierung ")
            ListBoxInfo.Items.Add(errstr)
            ListBoxInfo.Items.Add(ex.Message)
        Finally
            If tr IsNot Nothing Then tr.Close()
        End Try
    End Sub

    Private Sub SetRegister(ByVal filename As String, ByVal path As String)
        ' Builds the full path from the program folder and the listed file name, and skips names
        ' whose file is absent without a log line. regsvr32 runs hidden with /s, which suppresses
        ' its own dialogs, and exit code 0 is logged as success.
        Dim RegSerPath As String
        RegSerPath = System.IO.Path.Combine(path, filename)
        If Not System.IO.File.Exists(RegSerPath) Then Exit Sub
        Using RegSerProc As New Process
            RegSerProc.StartInfo.FileName = "regsvr32.exe"
            RegSerProc.StartInfo.Arguments = "/s """ & RegSerPath & """"
            RegSerProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            RegSerProc.EnableRaisingEvents = True
            RegSerProc.Start()
            ' WaitForExit returns False after 10 seconds and does not stop regsvr32. Reading ExitCode
            ' of a process still running throws, and the catch in ExecuteRegBat then logs this
            ' entry and goes on with the next one.
            RegSerProc.WaitForExit(10000)
            If RegSerProc.ExitCode = 0 Then
                ListBoxInfo.Items.Add("register sucess : " & RegSerPath)
            Else
                ListBoxInfo.Items.Add("register failed : " & RegSerPath)
            End If
        End Using
        UpdateListbox()
    End Sub

    ' Set the actual scroll pos inlistbox
    Private Sub UpdateListbox()
        ' Keeps the newest lines in view by showing the last 20: with 57 items and TopIndex 30, 57
        ' exceeds 50, so TopIndex becomes 37. The copy, move and link loops repeat the same test
        ' inline.
        If ListBoxInfo.Items.Count > ListBoxInfo.TopIndex + 20 Then
            ListBoxInfo.TopIndex = ListBoxInfo.Items.Count - 20
        End If

    End Sub

    ' Copy Exe Files from Source Path to Target Path recursive
    Private Sub CopyExeFiles(ByVal path As String, ByVal pattern As String, ByVal moveAll As Boolean, ByVal lb As ListBox)
        ' With moveAll the whole tree below path is listed, its folder structure is recreated
        ' under the new program path, every file is moved and the source tree is deleted
        ' afterwards. Without it only the top level is listed, and each file is moved when
        ' CheckFileName finds it and copied otherwise. Files with the .pro extension are left in
        ' place. Target names replace _exePath by _exePathZenneliaAktuell.
        Dim backupExeFile As Boolean
        Dim ExeFiles(), arrDirs() As String
        Dim ExeFilename, filename As String

        If Not System.IO.Directory.Exists(path) Then Exit Sub ' not exists
        ExeFiles = Nothing
        arrDirs = Nothing
        Try
            If moveAll Then
                ExeFiles = System.IO.Directory.GetFiles(cs(path), pattern, System.IO.SearchOption.AllDirectories)
            Else
                ExeFiles = System.IO.Directory.GetFiles(cs(path), pattern, System.IO.SearchOption.TopDirectoryOnly)
            End If
        Catch ex As Exception
            lb.Items.Add(ex.Message)
            Exit Sub
        End Try

        If moveAll Then

            ExeFilename = path.Replace(cs(_exePath), cs(_exePathZenneliaAktuell))
            Try
                If Not System.IO.Directory.Exists(ExeFilename) Then
                    lb.Items.Add("Verzeichnis <" & ExeFilename & "> neu angelegt")
                    System.IO.Directory.CreateDirectory(cs(ExeFilename))
                End If
                arrDirs = (System.IO.Directory.GetDirectories(cs(path), "*.*", System.IO.SearchOption.AllDirectories))
            Catch ex As Exception
                lb.Items.Add(ex.Message)
                lb.Items.Add(path & " --> " & ExeFilename)
                Exit Sub
            End Try

            For Each filename In arrDirs
                ExeFilename = filename.Replace(cs(_exePath), cs(_exePathZenneliaAktuell))
                If Not System.IO.Directory.Exists(ExeFilename) Then
                    Try
                        lb.Items.Add("Verzeichnis <" & ExeFilename & "> neu angelegt")
                        System.IO.Directory.CreateDirectory(cs(ExeFilename))
                    Catch ex As Exception
                        lb.Items.Add(ex.Message)
                        lb.Items.Add(filename & " --> " & ExeFilename)
                        Exit Sub
                    End Try
                End If
            Next
        End If
        For Each filename In ExeFiles
            backupExeFile = True
            If System.IO.Path.GetExtension(filename).ToLower = ".pro" Then
                backupExeFile = False
            End If
            If backupExeFile Then
                ExeFilename = filename.Replace(cs(_exePath), cs(_exePathZenneliaAktuell))
                Dim movefile As Boolean
                If moveAll Then
                    movefile = True
                Else
                    movefile = CheckFileName(filename)
                End If
                Try
                    If movefile Then
                        ' In test mode only the log line is written. File.Move and File.Copy throw
                        ' when the target file exists, so an existing file is logged as an error
                        ' and left where it is.
                        If Not _testMode Then System.IO.File.Move(filename, ExeFilename)
                        lb.Items.Add("verschoben <" & filename & "> nach <" & ExeFilename & ">")
                    Else
                        If Not _testMode Then System.IO.File.Copy(filename, ExeFilename)
                        lb.Items.Add("kopiert <" & filename & "> nach <" & ExeFilename & ">")
                    End If
                Catch ex As Exception
                    lb.Items.Add(ex.Message)
                    lb.Items.Add(filename & " --> " & ExeFilename)
                End Try
                If ListBoxInfo.Items.Count > ListBoxInfo.TopIndex + 20 Then
                    ListBoxInfo.TopIndex = ListBoxInfo.Items.Count - 20
                End If
            End If
        Next

        If moveAll Then
            Dim tx As String
            Try
                ' The deletion message is added before the attempt, so it appears even when Delete
                ' fails, followed by the exception text.
                tx = "Verzeichnis <%s> mit allen Unterverzeichnissen gelöscht."
                lb.Items.Add(tx.Replace("%s", path))
                If Not _testMode Then System.IO.Directory.Delete(path, True)
            Catch ex As Exception
                lb.Items.Add(ex.Message)
            End Try
        End If

    End Sub

    ' Check if a file is in the Checklist of Zennelia Install
    Private Function CheckFileName(ByVal filename As String) As Boolean
        ' Case-insensitive substring test of the full path against each checklist entry, true at
        ' the first hit; an empty list gives False. Because the whole path is tested, an entry
        ' also matches a folder name or a longer file name that contains it.
        For Each item As String In _checkListFiles

            ' move all files acording to List in ZenneliaFileList

            If filename.ToLower.Contains(item.ToLower) Then
                Return (True)
            End If
        Next item
        Return (False)
    End Function

    ' get actual path param from registry
    Friend Sub GetAllPathValues(ByVal lb As ListBox, ByVal AfterAdaptation As Boolean)
        ' Reads four values from the machine hive and four from the current-user hive into shared
        ' fields and logs each with a tab before the value; _cu_exePath is only logged here. It is
        ' Friend, so other code in the assembly can call it with its own ListBox.
        lb.Items.Add(_line)
        If AfterAdaptation Then
            lb.Items.Add("Analyse der Zennelia Umgebung nach der Anpassung")
        Else
            lb.Items.Add("Analyse der Zennelia Umgebung vor der Anpassung")
        End If
        lb.Items.Add(_line)
        ' One exception stops the remaining reads, and those fields keep what an earlier call stored.
        Dim GlobalPath As String = mC_RY_Key_HKLM & "\" & mc_RY_Key_ZenneliaDirectories
        Try
            Dim KeyName As String
            KeyName = "ExePath"
            _exePath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("LocalMachine/ExePath" & vbTab & _exePath)
            KeyName = "UserPath"
            _userPath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("LocalMachine/UserPath" & vbTab & _userPath)
            KeyName = "BasePath"
            _basePath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("LocalMachine/BasePath" & vbTab & _basePath)
            KeyName = "RootPath"
            _rootPath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("LocalMachine/RootPath" & vbTab & _rootPath)

            GlobalPath = mC_RY_Key_HKCU & "\" & mc_RY_Key_ZenneliaDirectories
            KeyName = "UserPath"
            _cu_userPath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("CurrentUser/UserPath" & vbTab & _cu_userPath)
            KeyName = "ExePath"
            _cu_exePath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("CurrentUser/ExePath" & vbTab & _cu_exePath)
            KeyName = "DataPath"
            _cu_DataPath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("CurrentUser/DataPath" & vbTab & _cu_DataPath)
            KeyName = "TmpPath"
            _cu_tempPath = GetRegEntry(GlobalPath, KeyName)
            lb.Items.Add("CurrentUser/TempPath" & vbTab & _cu_tempPath)
        Catch ex As Exception
            lb.Items.Add(ex.Message)
        End Try
    End Sub

    ' Return the rootpath of the new Zennelia Data
    Public Function GetZenneliaDataRoot(ByVal lb As ListBox) As String
        Dim myRootPath, result As String
        Dim mydrives() As System.IO.DriveInfo = IO.DriveInfo.GetDrives()
        Dim mydrive As System.IO.DriveInfo
        Dim mydrivepath As String
        Const ZenneliaDir As String = "ZenneliaStatik"

        mydrivepath = Nothing
        ' Prefers the first fixed drive whose root is not C:, then My Documents, then roaming
        ' AppData. Returns Nothing when the ZenneliaDir folder cannot be made in any of them.
        For Each mydrive In mydrives
            ' The root text is tested with a case-sensitive Contains("C:"), so a fixed drive such
            ' as D:\ is taken and the C drive is skipped; with no other fixed drive mydrivepath
            ' stays Nothing.
            If mydrive.DriveType = IO.DriveType.Fixed Then
                If Not mydrive.RootDirectory.ToString.Contains("C:") Then
                    mydrivepath = mydrive.RootDirectory.ToString
                    Exit For
                End If
            End If
        Next
        If Not mydrivepath Is Nothing Then
            myRootPath = mydrivepath
            result = CreateZenneliaDir(myRootPath, ZenneliaDir)
            If Not String.IsNullOrEmpty(result) Then
                Return (result)
            End If
        End If

        myRootPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        result = CreateZenneliaDir(myRootPath, ZenneliaDir)
        If Not String.IsNullOrEmpty(result) Then
            Return (result)
        End If

        myRootPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        result = CreateZenneliaDir(myRootPath, ZenneliaDir)
        If Not String.IsNullOrEmpty(result) Then
            Return (result)
        End If
        Return (Nothing)
    End Function

    ' Create a directory if not allready exists
    Private Function CreateZenneliaDir(ByVal path As String, ByVal zenneliaDir As String) As String
        ' Returns the combined folder if it already exists or could be created, and Nothing when
        ' creation throws, which makes GetZenneliaDataRoot try its next candidate.
        Dim myFinalPath As String

        myFinalPath = System.IO.Path.Combine(path, zenneliaDir)
        If System.IO.Directory.Exists(myFinalPath) Then Return (myFinalPath)

        Try
            System.IO.Directory.CreateDirectory(myFinalPath)
            Return (myFinalPath)
        Catch ex As Exception
            Return (Nothing)
        End Try
    End Function

    ' Copy File from Source Path to Target Path recursive
    Private Function ZenneliaFileMove(ByVal sourcePath As String, ByVal pattern As String, ByVal destPath As String, ByVal moveStatus As Boolean,
                                   ByVal lb As ListBox, Optional ByVal FileCheck As Boolean = False,
                            Optional ByVal searchOption As System.IO.SearchOption = System.IO.SearchOption.TopDirectoryOnly) As Boolean

        ' Returns False only when the source folder is missing or the target cannot be created;
        ' single file failures are logged and the result stays True. moveStatus decides between
        ' move and copy for every file unless FileCheck is True, in which case CheckFileName
        ' decides per file. Target names come from replacing sourcePath by destPath in each file
        ' path.
        Dim moveFile As Boolean
        If Not System.IO.Directory.Exists(sourcePath) Then Return (False)
        If Not System.IO.Directory.Exists(destPath) Then
            Try
                System.IO.Directory.CreateDirectory(destPath)
            Catch ex As Exception
                ListBoxInfo.Items.Add(ex.Message)
                Return (False)
            End Try
        End If

        ' With AllDirectories the subfolder tree is mirrored first, so that moves into nested
        ' targets find their folder.
        If searchOption = IO.SearchOption.AllDirectories Then CreateAllDirs(sourcePath, destPath, ListBoxInfo)
        ' This GetFiles is outside any Try, so an unreadable source raises to the caller.
        Dim arrFiles = System.IO.Directory.GetFiles(cs(sourcePath), pattern, searchOption)
        For Each filename In arrFiles

            moveFile = moveStatus
            If FileCheck Then moveFile = CheckFileName(filename)

            Dim backupfile As Boolean
            backupfile = True
            ' .pro files are neither moved nor copied; when the pattern matches them they keep the
            ' rescan below non-empty, so their folder is never deleted.
            If System.IO.Path.GetExtension(filename).ToLower = ".pro" Then
                backupfile = False
            End If

            If backupfile Then
                Dim userTargetPath As String
                userTargetPath = filename.Replace(cs(sourcePath), cs(destPath))
                Try
                    If moveFile Then
                        ' Test mode only logs. File.Move and File.Copy throw when the target file
                        ' exists; the message is logged and the source stays.
                        If Not _testMode Then System.IO.File.Move(filename, userTargetPath)
                        lb.Items.Add("verschoben : <" & filename & "> nach <" & userTargetPath & ">")
                    Else
                        If Not _testMode Then System.IO.File.Copy(filename, userTargetPath)
                        lb.Items.Add("kopiert : <" & filename & "> nach <" & userTargetPath & ">")
                    End If
                Catch ex As Exception
                    lb.Items.Add(ex.Message)
                End Try
                If ListBoxInfo.Items.Count > ListBoxInfo.TopIndex + 20 Then
                    ListBoxInfo.TopIndex = ListBoxInfo.Items.Count - 20
                End If
            End If
        Next
        ' sourcePath is rescanned with the same search option as the move. A non-recursive
        ' Delete throws while anything is left, and the empty catch keeps the folder, so partly
        ' moved sources stay in place.
        arrFiles = System.IO.Directory.GetFiles(sourcePath, pattern, searchOption)
        If arrFiles.Length = 0 Then
            Try
                If moveStatus And searchOption = IO.SearchOption.AllDirectories Then
                    System.IO.Directory.Delete(sourcePath, True)
                Else
                    System.IO.Directory.Delete(sourcePath, False)
                End If
            Catch ex As Exception
            End Try
        End If
        Return (True)
    End Function

    ' Create the nessessary SubDirs
    Private Function CreateAllDirs(ByVal dirSource As String, ByVal DirDest As String, ByVal lb As ListBox) As Boolean
        ' Creates the destination folder and then one folder for each subfolder anywhere below
        ' dirSource, at the same relative place under DirDest. The first failure logs the source
        ' and target pair and returns False, leaving the remaining folders uncreated.
        Dim ExeFilename As String
        ExeFilename = dirSource.Replace(cs(dirSource), cs(DirDest))
        Dim arrDirs() As String
        Try
            If Not System.IO.Directory.Exists(ExeFilename) Then
                lb.Items.Add("Verzeichnis <" & ExeFilename & "> neu angelegt")
                System.IO.Directory.CreateDirectory(cs(ExeFilename))
            End If
            arrDirs = (System.IO.Directory.GetDirectories(cs(dirSource), "*.*", System.IO.SearchOption.AllDirectories))
        Catch ex As Exception
            lb.Items.Add(ex.Message)
            lb.Items.Add(dirSource & " --> " & ExeFilename)
            Return (False)
        End Try

        For Each filename In arrDirs
            ExeFilename = filename.Replace(cs(dirSource), cs(DirDest))
            If Not System.IO.Directory.Exists(ExeFilename) Then
                Try
                    lb.Items.Add("Verzeichnis <" & ExeFilename & "> neu angelegt")
                    System.IO.Directory.CreateDirectory(cs(ExeFilename))
                Catch ex As Exception
                    lb.Items.Add(ex.Message)
                    lb.Items.Add(filename & " --> " & ExeFilename)
                    Return (False)
                End Try
            End If
        Next
        Return (True)
    End Function


#End Region

#Region "Buttonrroutines"

    ' Select a directory for Baseentries
    Private Sub cmdSetBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetBase.Click
        ' The dialog opens at the proposed base. A chosen folder that differs from the current
        ' base raises a saved code of 0 to 2, so the old base files will be moved there, and
        ' CheckPathValues copies the saved code into _moveBase if the folder is writable.
        FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        FolderSet.SelectedPath = _pathBaseNeu
        Dim folderResult As DialogResult
        folderResult = FolderSet.ShowDialog
        If folderResult = Windows.Forms.DialogResult.OK Then
            _pathBaseNeu = cs(FolderSet.SelectedPath)
            txBase.Text = _pathBaseNeu

            If _basePath <> _pathBaseNeu Then
                If _moveBaseSave = 0 Then _moveBaseSave = 2
            End If
            CheckPathValues()
        End If
    End Sub
    Private Sub cmdSetExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetExe.Click
        FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        ' The user picks the parent folder and the fixed subfolder name is appended again. The
        ' saved program code is not changed here, so with code 0 nothing is moved whatever folder
        ' is chosen.
        FolderSet.SelectedPath = _exePathZenneliaAktuell.Replace("Zennelia.Aktuell", "")
        Dim folderResult As DialogResult
        folderResult = FolderSet.ShowDialog
        If folderResult = Windows.Forms.DialogResult.OK Then
            txExe.Text = FolderSet.SelectedPath
            _exePathZenneliaAktuell = cs(System.IO.Path.Combine(FolderSet.SelectedPath, "Zennelia.Aktuell"))
            CheckPathValues()
        End If
    End Sub

    Private Sub cmdSetTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetTemp.Click
        ' A changed temp folder raises a saved 0 to 3, so the folder is created and registered but
        ' no temp files are moved.
        FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        FolderSet.SelectedPath = _pathTempNeu
        Dim folderResult As DialogResult
        folderResult = FolderSet.ShowDialog
        If folderResult = Windows.Forms.DialogResult.OK Then
            _pathTempNeu = cs(FolderSet.SelectedPath)
            txTemp.Text = _pathTempNeu
            If _cu_tempPath <> _pathTempNeu Then
                If _moveTempSave = 0 Then _moveTempSave = 3
            End If
            CheckPathValues()
        End If
    End Sub

    Private Sub cmdSetUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetUser.Click
        ' A changed user folder raises a saved 0 to 2, which plans a move of the selected user
        ' subfolders into it.
        FolderSet.RootFolder = Environment.SpecialFolder.MyComputer
        FolderSet.SelectedPath = _pathUserNeu
        Dim folderResult As DialogResult
        folderResult = FolderSet.ShowDialog
        If folderResult = Windows.Forms.DialogResult.OK Then
            _pathUserNeu = cs(FolderSet.SelectedPath)
            txUser.Text = _pathUserNeu

            If _userPath <> _pathUserNeu Then
                If _moveUserSave = 0 Then _moveUserSave = 2
            End If
            CheckPathValues()
        End If
    End Sub

    ' erzeugt das Protokoll und zeigt es an
    Private Sub cmdWriteProtocol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWriteProtocol.Click
        ' The log is written first, so the viewer opens the current contents.
        WriteProtocol()
        Dim myProcess As New Process
        ' xdg-open opens the log with the program associated with .txt.
        myProcess.StartInfo.FileName = "xdg-open"
        myProcess.StartInfo.Arguments = """" & _ZenneliaLogFile & """"
        myProcess.Start()
    End Sub


    ' erzeugt das Protokoll
    Private Sub WriteProtocol()
        ' Writes every ListBoxInfo item as one line, with StreamWriter's default UTF-8 encoding,
        ' replacing any existing file.
        Dim tmp As System.IO.StreamWriter = New System.IO.StreamWriter(_ZenneliaLogFile)
        Dim listItem As Object
        For Each listItem In ListBoxInfo.Items
            tmp.WriteLine(listItem.ToString)
        Next listItem
        tmp.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Runs the adaptation once, then locks every input and folder button, disables Cancel and
        ' puts Continue where OK was, so Continue is the only way on.
        InstallationAdapation()
        cmdOK.Enabled = False
        txBase.Enabled = False
        txExe.Enabled = False
        txUser.Enabled = False
        txTemp.Enabled = False
        cmdSetBase.Visible = False
        cmdSetExe.Visible = False
        cmdSetUser.Visible = False
        cmdSetTemp.Visible = False
        cmdContinue.Location = cmdOK.Location
        cmdCancel.Enabled = False
        cmdOK.Visible = False
    End Sub


    Private Sub chkTestMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTestMode.Click
        ' Test mode affects only the File.Move and File.Copy calls in ZenneliaFileMove and
        ' CopyExeFiles and the tree deletion in CopyExeFiles; registry writes, folder creation,
        ' regsvr32 runs and shortcut changes still happen.
        If chkTestMode.Checked Then
            _testMode = True
        Else
            _testMode = False
        End If
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        ' OK is the value the Activated handler checks before closing the form.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel can only be clicked before the adaptation, because cmdOK disables this button
        ' afterwards.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        ' Runs the batch rewrite and the registrations again on demand; the guard in ReplaceRegBat
        ' keeps the path from being extended twice.
        ReplaceRegBat()
        ExecuteRegBat()
    End Sub

    Public Function ModifyLinks() As Boolean

        ' Nothing happens when no program move was planned. Both desktop folders are always
        ' searched. The program menu folders are searched only when they hold the fixed-name
        ' subfolder, and then the whole program menu folder is searched recursively, not just that
        ' subfolder.
        If _movePrograms = 0 Then Return (False)

        Dim thisPath, CheckPath As String
        thisPath = Service.GetSpecialDir_AllUser_Desktop()
        ModifyExistingLinks(thisPath, IO.SearchOption.AllDirectories)
        thisPath = Service.GetSpecialDir_User_Desktop()
        ModifyExistingLinks(thisPath, IO.SearchOption.AllDirectories)
        thisPath = Service.GetSpecialDir_AllUser_Programs()
        CheckPath = IO.Path.Combine(thisPath, "Zennelia")
        If IO.Directory.Exists(CheckPath) Then ModifyExistingLinks(thisPath, IO.SearchOption.AllDirectories)
        thisPath = Service.GetSpecialDir_User_Programs()
        CheckPath = IO.Path.Combine(thisPath, "Zennelia")
        If IO.Directory.Exists(CheckPath) Then ModifyExistingLinks(thisPath, IO.SearchOption.AllDirectories)
        Return (True)
    End Function

    Public Function ModifyExistingLinks(ByVal path As String, ByVal searchoption As IO.SearchOption) As Boolean

        ' Returns False when either path is empty, when no .lnk file is found, or when anything
        ' throws, which also ends the loop early. For each shortcut whose target contains the old
        ' program path (a case-sensitive test), the old path in the target is replaced by the new
        ' one, and Service.ShortcutCreate recreates the shortcut with the remaining text arguments
        ' empty.
        Try
            If String.IsNullOrEmpty(_exePathZenneliaAktuell) Then Return (False)
            If String.IsNullOrEmpty(_exePath) Then Return (False)

            Dim filenames As String()
            filenames = IO.Directory.GetFiles(path, "*.lnk", searchoption)
            If filenames.Length = 0 Then Return (False)

            Dim thisFilename, targetPath, targetPathNew As String
            Dim arguments, workingDir, iconLocation As String
            targetPath = Nothing
            targetPathNew = Nothing
            arguments = Nothing
            workingDir = Nothing
            iconLocation = Nothing
            For Each thisFilename In filenames
                If Service.ShortCutGetValues(thisFilename, targetPath, arguments, workingDir, iconLocation) Then
                    If targetPath.Contains(_exePath) Then
                        targetPathNew = targetPath.Replace(cs(_exePath), cs(_exePathZenneliaAktuell))
                        If Not Service.ShortcutCreate(thisFilename, targetPathNew, True, "", "", "", "") Then
                            ListBoxInfo.Items.Add("Anpassung des Links <" & thisFilename & "> fehlgeschlagen.")
                        Else
                            ListBoxInfo.Items.Add("Zielpfad für Link <" & thisFilename & "> angepasst.")
                        End If
                    End If
                End If
                If ListBoxInfo.Items.Count > ListBoxInfo.TopIndex + 20 Then
                    ListBoxInfo.TopIndex = ListBoxInfo.Items.Count - 20
                End If
            Next
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try

    End Function

#End Region

#Region "ControlLambda"

    Private Sub txBase_Click(sender As Object, e As EventArgs) Handles txBase.Click
        ' The folder button appears only when Alt alone is held during the click, since
        ' ModifierKeys must equal Keys.Alt exactly; this unlocks a field whose path was not
        ' planned to change.
        If (System.Windows.Forms.Control.ModifierKeys = System.Windows.Forms.Keys.Alt) Then
            cmdSetBase.Visible = True
        End If
    End Sub

    Private Sub txTemp_Click(sender As Object, e As EventArgs) Handles txTemp.Click
        If (System.Windows.Forms.Control.ModifierKeys = System.Windows.Forms.Keys.Alt) Then
            cmdSetTemp.Visible = True
        End If
    End Sub

    Private Sub txUser_Click(sender As Object, e As EventArgs) Handles txUser.Click
        If (System.Windows.Forms.Control.ModifierKeys = System.Windows.Forms.Keys.Alt) Then
            cmdSetUser.Visible = True
        End If
    End Sub
#End Region

End Class
