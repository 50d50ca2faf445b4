' Shows the client installation dialog. It fills any empty program, master-data, user-data and
' temporary path from the Get*Path helpers, then makes the four path fields read-only. A temporary
' path on a removable or network drive is moved to a Temp folder under GetValidDataPath. On OK it
' checks the paths and calls SetNetClientInstallation with the master-data path. Only a result of
' 0 runs the fixed install sequence, which ends with the desktop and start-menu shortcuts.
Imports Microsoft.Win32.Registry
Imports System.IO
Imports FL.Tools
Imports System.ComponentModel
Imports System.Management

Friend Class frmClientInstall

    ''' <summary>
    ''' Path for ZENNELIA
    ''' </summary>
    ''' <remarks></remarks>
    Public Property programPath() As String
        Get
            ' The value lives only in the text box, so a value a caller sets before the form loads
            ' is kept, because Load fills only empty fields.
            Return Me.txProgramPath.Text
        End Get
        Set(ByVal value As String)
            Me.txProgramPath.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Data path for master data
    ''' </summary>
    ''' <remarks></remarks>
    Public Property rootPath() As String
        Get
            Return Me.txRootPath.Text
        End Get
        Set(ByVal value As String)
            Me.txRootPath.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Data path for user data
    ''' </summary>
    ''' <remarks></remarks>
    Public Property userPath() As String
        Get
            Return Me.txUserPath.Text
        End Get
        Set(ByVal value As String)
            Me.txUserPath.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Data path for temporary data
    ''' </summary>
    ''' <remarks></remarks>
    Public Property tempPath() As String
        Get
            Return Me.txTempPath.Text
        End Get
        Set(ByVal value As String)
            Me.txTempPath.Text = value
        End Set
    End Property
    
    Private Sub frmClientInstall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        style.SetStyleToControl(Me)
        Call AddToolTip()

        ' Each default is applied only when the field is still empty, so paths supplied through
        ' the properties before showing the form take precedence.
        If String.IsNullOrEmpty(Me.txRootPath.Text) = True Then
            Me.txRootPath.Text = GetRootPath(False)
        End If

        If String.IsNullOrEmpty(Me.txUserPath.Text) = True Then
            Me.txUserPath.Text = GetUserPath(False)
        End If

        If String.IsNullOrEmpty(Me.txTempPath.Text) = True Then
            Me.txTempPath.Text = GetTempPath(False)
        End If

        If String.IsNullOrEmpty(Me.txProgramPath.Text) = True Then
            Me.txProgramPath.Text = GetProgramPath(True)
        End If

        ' ReadOnly blocks typing only; the browse buttons still change Text from code, so they are
        ' the only way for the user to alter a path.
        Me.txProgramPath.ReadOnly = True
        Me.txUserPath.ReadOnly = True
        Me.txRootPath.ReadOnly = True
        Me.txTempPath.ReadOnly = True

        ' This runs after the defaults, so it also covers a temporary path supplied by the caller.
        ' Removable and network drives get the same replacement, and every other drive type is
        ' left alone. For example, a data path of D:\Data gives D:\Data\Temp.
        Select Case CheckPathType(Me.txTempPath.Text)
            Case IO.DriveType.Removable
                Me.txTempPath.Text = IO.Path.Combine(GetValidDataPath, "Temp")
                Me.messageBox.Items.Add(My.Resources.TemporaryPathAdapted)
            Case IO.DriveType.Network
                Me.txTempPath.Text = IO.Path.Combine(GetValidDataPath, "Temp")
                Me.messageBox.Items.Add(My.Resources.TemporaryPathAdapted)
        End Select

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim Result As Integer

        ' Pfadversorgung prüfen

        If Me.txProgramPath.Text.Length = 0 Then
            MsgBox(My.Resources.InstallationNotPossibleWithoutProgramPath)
            Exit Sub
        End If

        ' The limit is inclusive: a 255-character temporary path passes, and a 256-character one
        ' is refused before anything is installed.
        If Me.txTempPath.Text.Length > 255 Then
            MsgBox(My.Resources.PathTempTooLong)
            Exit Sub
        End If

        ' 0 runs the installation, a negative value reports an error and sets Cancel, and a
        ' positive value shows nothing and leaves DialogResult as it was before the form closes.
        Result = SetNetClientInstallation(Nothing, Me.txRootPath.Text, Nothing, Nothing)

        ' Installation auf Server
        If Result = 0 Then
            ' Clearing first drops the "temporary path adapted" note from Load, so the list then
            ' holds only entries from the steps below that receive it. The steps run in this fixed
            ' order.
            messageBox.Items.Clear()
            CheckPathExist()
            SetAllPathValues()
            RegistrateInstallation(Nothing, Me.messageBox, True)
            AssemblyLoadZENNELIAEnvironment(messageBox)
            AssemblyRegASM(messageBox)
            SetClientLinks()
            MsgBox(My.Resources.ClientInstallationSuccessfull, MsgBoxStyle.Information)
            ' DialogResult is set before Close so the caller of ShowDialog sees OK.
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            If Result < 0 Then
                MsgBox(My.Resources.ClientInstallationError)
                DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdFolderUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFolderUser.Click
        ' Rooting the dialog at My Computer lets every drive be browsed, and preselecting the
        ' current text opens it at the existing path. Cancelling leaves the field unchanged.
        FolderDialog.RootFolder = Environment.SpecialFolder.MyComputer
        FolderDialog.SelectedPath = txUserPath.Text

        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txUserPath.Text = FolderDialog.SelectedPath
        End If
    End Sub

    Private Sub cmdFolderRoot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFolderRoot.Click
        ' Same pattern as the user-data button, applied to the master-data path.
        FolderDialog.RootFolder = Environment.SpecialFolder.MyComputer
        FolderDialog.SelectedPath = txRootPath.Text
        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txRootPath.Text = FolderDialog.SelectedPath
        End If
    End Sub
    Private Sub cmdFolderTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFolderTemp.Click
        ' A folder picked here is not re-checked for removable or network drives; that check runs
        ' only in Load.
        FolderDialog.RootFolder = Environment.SpecialFolder.MyComputer
        FolderDialog.SelectedPath = txTempPath.Text
        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txTempPath.Text = FolderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Creates two shortcuts to GalnoRio.EXE: one on the all-users desktop and one in a Zennelia
    ''' folder of the all-users start menu.
    ''' </summary>
    Private Sub SetClientLinks()
        Dim GalnoRioFolder As String
        Dim GalnoRioProgramFolder As String
        Dim LinkName As String
        Dim GalnoRioPath As String
        Try
            GalnoRioFolder = GetSpecialDir_AllUser_Desktop()
            GalnoRioProgramFolder = GetSpecialDir_AllUser_Programs()

            LinkName = IO.Path.Combine(GalnoRioFolder, "GalnoRio.LNK")
            ' The target comes from GetProgramPath(False), not from the program path text box.
            GalnoRioPath = IO.Path.Combine(GetProgramPath(False), "GalnoRio.EXE")

            ShortcutCreate(LinkName, GalnoRioPath, False, Nothing, "GalnoRio", Nothing, Nothing)

            LinkName = IO.Path.Combine(GalnoRioProgramFolder, "Zennelia")
            ' The Zennelia start-menu subfolder may not exist yet. CreateDirectory leaves an
            ' existing folder as it is.
            IO.Directory.CreateDirectory(LinkName)
            LinkName = IO.Path.Combine(LinkName, "GalnoRio.LNK")
            ShortcutCreate(LinkName, GalnoRioPath, False, Nothing, "GalnoRio", Nothing, Nothing)

        Catch exError As System.Exception
            ' The exception is not rethrown, so cmdOK_Click still reports success when link
            ' creation fails. A failure on the desktop link also skips the start-menu link.
            MsgBox(My.Resources.ErrorCreatingLinks & vbCrLf & exError.Message)
        End Try
    End Sub

#Region "ToolTip"

    ''' <summary>
    ''' Builds four tooltips, each shared by a path box and its browse button; the program path has
    ''' no button, so only its box gets one.
    ''' </summary>
    Private Sub AddToolTip()
        Dim toolTipText As String

        ' Create a ToolTip.
        Dim toolTip1 As New ToolTip()

        ' Set up the ToolTip text for the Object.
        toolTip1.AutoPopDelay = 10000
        ' This title is a literal, while the other three titles come from resources.
        toolTip1.ToolTipTitle = "Stammdaten"
        ' Tooltips appear after 100 ms and stay for 10 seconds (AutoPopDelay 10000 ms); ShowAlways
        ' lets them show even when the form is not active.
        toolTip1.InitialDelay = 100
        toolTip1.IsBalloon = False
        toolTip1.ShowAlways = True
        toolTipText = My.Resources.MasterData_001
        toolTipText = toolTipText & vbCrLf & My.Resources.MasterData_002
        toolTip1.SetToolTip(Me.txRootPath, toolTipText)
        toolTip1.SetToolTip(Me.cmdFolderRoot, toolTipText)

        ' Create a ToolTip.
        Dim toolTip2 As New ToolTip()

        ' Set up the ToolTip text for the Object.
        toolTip2.AutoPopDelay = 10000
        toolTip2.ToolTipTitle = My.Resources.PersonalData
        toolTip2.InitialDelay = 100
        toolTip2.IsBalloon = False
        toolTip2.ShowAlways = True
        toolTipText = My.Resources.PersonalData_001
        toolTipText = toolTipText & vbCrLf & My.Resources.PersonalData_002
        toolTip2.SetToolTip(Me.txUserPath, toolTipText)
        toolTip2.SetToolTip(Me.cmdFolderUser, toolTipText)

        ' Create a ToolTip.
        Dim toolTip3 As New ToolTip()

        ' Set up the ToolTip text for the Object.
        toolTip3.AutoPopDelay = 10000
        toolTip3.ToolTipTitle = My.Resources.TempData
        toolTip3.InitialDelay = 100
        toolTip3.IsBalloon = False
        toolTip3.ShowAlways = True
        toolTipText = My.Resources.TempData_001
        toolTipText = toolTipText & vbCrLf & My.Resources.TempData_002
        toolTipText = toolTipText & vbCrLf & My.Resources.TempData_003
        toolTip3.SetToolTip(Me.txTempPath, toolTipText)
        toolTip3.SetToolTip(Me.cmdFolderTemp, toolTipText)

        ' Create a ToolTip.
        Dim toolTip4 As New ToolTip()

        ' Set up the ToolTip text for the Object.
        toolTip4.AutoPopDelay = 10000
        toolTip4.ToolTipTitle = My.Resources.ProgramFolder
        toolTip4.InitialDelay = 100
        toolTip4.IsBalloon = False
        toolTip4.ShowAlways = True
        toolTipText = My.Resources.ProgramFolder_001
        toolTipText = toolTipText & vbCrLf & My.Resources.ProgramFolder_002
        toolTipText = toolTipText & vbCrLf & My.Resources.ProgramFolder_003
        ' The three resource lines are joined with vbCrLf, so they appear as separate lines in the
        ' tooltip.
        toolTip4.SetToolTip(Me.txProgramPath, toolTipText)
    End Sub

#End Region

End Class
