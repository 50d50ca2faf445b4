' Edits the connection settings of one database server entry held in serverData. Load copies
' serverData into the text boxes and sets up the local-host and alias panels. ActionOK validates
' the boxes and writes them back, then reports OK through DialogResult. SetLocalHostStatus and
' SetProjectPathDialog set checkbox states that raise their own CheckedChanged handlers, so each
' runs a second time with the same value before the chain stops.
Option Explicit On

Friend Class frmAddServer

    Private serverData As ServerInfo

#Region " Object-Properties"
    ''' <summary>
    ''' The caller assigns this before showing the form, because Load reads serverData at once, and
    ''' reads it back after an OK result.
    ''' </summary>
    Friend Property sInfo() As ServerInfo
        Get
            Return serverData
        End Get
        Set(ByVal Value As ServerInfo)
            serverData = Value
        End Set
    End Property
    Public Property server() As String
        Get
            Return serverData.name
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property user() As String
        Get
            Return serverData.user
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property pw() As String
        Get
            Return serverData.pw
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

#End Region

#Region "Event-Procs"
    Private Sub frmAddServer_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
    Private Sub frmAddServer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles MyBase.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            SetCancel()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Load replaces a Nothing folder path with the default so later code can read its Length, for
    ''' example in cmdFolderSearch_Click.
    ''' </summary>
    Private Sub frmAddServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txServerName.Text = serverData.name
        txUserName.Text = serverData.user
        txPassword.Text = serverData.pw
        txProjectPath.Text = serverData.dbDataFile

        If serverData.projectFolderPath Is Nothing Then
            serverData.projectFolderPath = GetProjectFolderDefaultPath()
        End If
        txProjectFolderPath.Text = serverData.projectFolderPath

        txAliasName.Text = serverData.aliasName

        ' The local-host state is applied before the alias state, because SetLocalHostStatus
        ' changes chkUseAlias, and SetProjectPathDialog then overrides it with the stored useAlias
        ' (0 or 1, where a non-zero value means True).
        SetLocalHostStatus(serverData.localComputer)

        SetProjectPathDialog(serverData.useAlias)
    End Sub

    Private Sub ActionCancel()
        SetCancel()
        Me.Close()
    End Sub
    Private Sub ActionOK()
        ' bError stays True only while every required box has text; any empty required box sets it
        ' False, and the entry is saved only if it is still True.
        Dim bError As Boolean = True

        If txServerName.TextLength = 0 Then bError = False
        If txUserName.TextLength = 0 Then bError = False
        If txPassword.TextLength = 0 Then bError = False

        ' Alias mode needs only the alias name, while path mode needs both the data file and the
        ' project folder.
        If chkUseAlias.Checked Then
            If txAliasName.TextLength = 0 Then bError = False
        Else
            If txProjectPath.TextLength = 0 Then bError = False
            If txProjectFolderPath.TextLength = 0 Then bError = False
        End If
        ' Outside local-host mode, the name "localhost" is rejected in any letter case, and the
        ' sub exits before anything is saved or DialogResult is set.
        If Not (chkLocalHost.Checked) Then
            If txServerName.Text.ToLower = "localhost" Then
                MsgBox(My.Resources.NameLocalHostNotAllowed)
                Exit Sub
            End If
        End If

        If bError Then
            serverData.name = txServerName.Text
            serverData.user = txUserName.Text
            serverData.pw = txPassword.Text
            serverData.aliasName = txAliasName.Text
            serverData.dbDataFile = txProjectPath.Text
            serverData.projectFolderPath = txProjectFolderPath.Text
            If serverData.projectFolderPath.Length = 0 Then
                serverData.projectFolderPath = GetProjectFolderDefaultPath()
            End If
            If chkUseAlias.Checked Then
                serverData.useAlias = 1
            Else
                serverData.useAlias = 0
            End If
            ' All fields, including useAlias, are written before CheckLocalHost receives the
            ' structure.
            CheckLocalHost(serverData)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Incomplete data sets Ignore and shows a message, and serverData stays unchanged.
            Me.DialogResult = Windows.Forms.DialogResult.Ignore
            MsgBox(My.Resources.ServerDataNotComplete)
        End If
    End Sub
    Private Sub SetCancel()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub txServerName_KeyUp(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyEventArgs) Handles txServerName.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' On Enter, fixed local credentials are filled in only where the boxes are still
            ' empty, and alias mode is switched off. This match is case-sensitive, unlike the one
            ' in ActionOK.
            If txServerName.Text = "localhost" Then
                If txUserName.TextLength = 0 Then txUserName.Text = "zenneliaSTD"
                If txPassword.TextLength = 0 Then txPassword.Text = "<LOCAL_DB_PASSWORD>"
                chkUseAlias.Checked = False
                chkUseAlias.Enabled = False
                txProjectPath.Focus()
            Else
                txUserName.Focus()
            End If
        End If

    End Sub
    Private Sub cmdDBSearch_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles cmdDBSearch.Click
        Dim pDialog As String

        ' The folder dialog opens at the folder of the current data file, or at the default
        ' database file path when none is set.
        If Not String.IsNullOrEmpty(serverData.dbDataFile) Then
            pDialog = System.IO.Path.GetDirectoryName(serverData.dbDataFile)
        Else
            pDialog = GetFBDataBaseDefaultFile()
        End If

        FolderSearch.SelectedPath = pDialog
        If FolderSearch.ShowDialog = Windows.Forms.DialogResult.OK Then
            pDialog = FolderSearch.SelectedPath
            ' Only a folder is chosen, so the fixed database file name is joined onto it with
            ' Addpath.
            txProjectPath.Text = Addpath(pDialog, "ZenneliaDB.FFD")
        Else
            ' A cancelled dialog leaves an existing path alone and fills the default path only
            ' into an empty box.
            If txProjectPath.Text.Length = 0 Then
                txProjectPath.Text = GetFBDataBaseDefaultFile()
            End If
        End If
    End Sub
    Private Sub cmdFolderSearch_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles cmdFolderSearch.Click
        Dim pDialog As String

        ' This reads Length without a Nothing check, relying on Load having already set a default
        ' path.
        If serverData.projectFolderPath.Length > 0 Then
            pDialog = serverData.projectFolderPath
        Else
            pDialog = GetProjectFolderDefaultPath()
        End If
        FolderSearch.SelectedPath = pDialog
        If FolderSearch.ShowDialog = Windows.Forms.DialogResult.OK Then
            pDialog = FolderSearch.SelectedPath
            txProjectFolderPath.Text = pDialog
        Else
            If txProjectFolderPath.Text.Length = 0 Then
                txProjectFolderPath.Text = GetParentPath(m_PathBaseLM) & "Projekte"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking the label unlocks the alias name even when SetAliasEdit kept it disabled.
    ''' </summary>
    Private Sub lbAlias_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAlias.DoubleClick
        txAliasName.Enabled = True
    End Sub
    Private Sub chkUseAlias_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkUseAlias.CheckedChanged
        SetProjectPathDialog(chkUseAlias.Checked)
    End Sub
    Private Sub chkLocalHost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkLocalHost.CheckedChanged
        SetLocalHostStatus(chkLocalHost.Checked)
    End Sub
#End Region

#Region "Other Procs"
    ''' <summary>
    ''' The alias panel takes the project panel's Top, so both appear in the same place and only one
    ''' is visible at a time.
    ''' </summary>
    Private Sub SetProjectPathDialog(ByVal aliasStatus As Boolean)
        If aliasStatus Then
            PanelProject.Visible = False
            PanelAlias.Visible = True
            PanelAlias.Top = PanelProject.Top
            ' An empty alias name gets the base alias, which chkTestModus_Click switches to the
            ' "_Test" variant.
            If txAliasName.TextLength = 0 Then txAliasName.Text = "FRILODATABASE"
            chkUseAlias.Checked = True
            txAliasName.Enabled = SetAliasEdit()
        Else
            PanelProject.Visible = True
            PanelAlias.Visible = False
            chkUseAlias.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' The alias name is editable only when m_StatusZENNELIANet is True and the current server's
    ''' enableAlias is non-zero.
    ''' </summary>
    Private Function SetAliasEdit() As Boolean
        If m_StatusZENNELIANet = False Then Return False
        If m_CurrentServer.enableAlias = 0 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Local-host mode fixes the server name and credentials and locks those boxes. Remote mode
    ''' restores the stored values but blanks a stored "localhost", so the OK check does not reject
    ''' it.
    ''' </summary>
    Private Sub SetLocalHostStatus(ByVal status As Boolean)
        If status Then
            chkTestModus.Visible = False
            txServerName.Text = "localhost"
            txUserName.Text = "zenneliaSTD"
            txPassword.Text = "<LOCAL_DB_PASSWORD>"
            txServerName.Enabled = False
            txUserName.Enabled = False
            txPassword.Enabled = False
            chkUseAlias.Checked = False
            chkUseAlias.Enabled = True
            serverData.localComputer = 1
            chkLocalHost.Checked = True
            ' The form is cut to just below the visible panel. For example, a Top of 100 and a
            ' Height of 80 give a form height of 250.
            Me.Height = PanelProject.Top + PanelProject.Height + 70
        Else
            chkTestModus.Visible = True
            txServerName.Text = serverData.name
            txUserName.Text = serverData.user
            txPassword.Text = serverData.pw
            If txServerName.Text.ToLower = "localhost" Then
                txServerName.Text = ""
            End If
            txServerName.Enabled = True
            txUserName.Enabled = True
            txPassword.Enabled = True
            ' Remote mode forces alias use and locks the checkbox, so only local host can switch
            ' to a file path.
            chkUseAlias.Enabled = False
            chkUseAlias.Checked = True
            serverData.localComputer = 0
            chkLocalHost.Checked = False
            Me.Height = PanelAlias.Top + PanelAlias.Height + 70
        End If
    End Sub
#End Region

    Private Sub C1cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1cmdOK.Click
        ActionOK()
    End Sub

    Private Sub C1cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1cmdCancel.Click
        ActionCancel()
    End Sub

    ''' <summary>
    ''' The test checkbox picks between the two alias names and is shown only in remote mode.
    ''' </summary>
    Private Sub chkTestModus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTestModus.Click
        If chkTestModus.Checked Then
            txAliasName.Text = "FRILODATABASE_Test"
        Else
            txAliasName.Text = "FRILODATABASE"
        End If
    End Sub
End Class
