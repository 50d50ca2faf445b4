' Handles the context menu of the current-user registry grid, merges a chosen backup into the
' program folder, and runs an installation diagnosis in the background. The merge copies only
' files missing from the destination, then registers the installation again. The diagnosis runs on
' its own thread while a timer cycles the status progress bar and polls m_AnalysisDone. Once the
' flag is set, DiagnosticEnd hides the progress display and stops the timer.
Imports System.IO
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Ribbon

Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    Private Sub fxRegistryCU_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fxRegistryCU.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Both menu items are hidden first, so a right-click outside column 0 shows neither of
            ' them.
            ppRegEdit.Visible = False
            ppRegistryOpen.Visible = False
            If fxRegistryCU.MouseCol = 0 Then
                ppRegEdit.Visible = True
                ' The open item appears only when _MouseModifierActive is also set at the moment
                ' of the click.
                If _MouseModifierActive Then
                    ppRegistryOpen.Visible = True
                End If
            End If
            ' The clicked grid is recorded on every right-click, whatever the column.
            _selectedRegistryGrid = fxRegistryCU
        End If
    End Sub

    Private Sub ppBackupActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ppBackupActivate.Click
        BackupActivate()
    End Sub

    Private Sub ppBackupMergeToCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ppBackupMergeToCurrent.Click
        BackupMergeToCurrent()
    End Sub
    Private Sub BackupMergeToCurrent()
        Me.Refresh()

        If comboBackup.Items.Count = 0 Then
            Exit Sub
        End If
        Dim SourcebackupObject As clsBackupObject
        Dim SourcebackupPath As String

        Dim DestbackupPath As String = GetProgramPath(False)


        SourcebackupObject = DirectCast(comboBackup.SelectedItem, clsBackupObject)
        ' The source is the parent of folderPath joined with BackupName. For example, folderPath
        ' C:\B\x and name Set1 give C:\B\Set1.
        SourcebackupPath = GetParentPath(SourcebackupObject.folderPath)
        Dim BackupFolder As String = SourcebackupObject.BackupName
        SourcebackupPath = Path.Combine(SourcebackupPath, BackupFolder)

        If Not Directory.Exists(SourcebackupPath) Then
            MsgBox(My.Resources.Backup_Selected_Not_Found)
            Exit Sub
        End If
        SourcebackupPath = cs(SourcebackupPath)
        DestbackupPath = cs(DestbackupPath)

        Try

            C1RemarkLeft.Text = "Abgleich der Dateien in Arbeit"
            C1Status.Refresh()

            Dim filenames As String() = Directory.GetFiles(SourcebackupPath, "*.*", SearchOption.AllDirectories)

            Dim DestFile, SourceFile As String
            For Each SourceFile In filenames
                ' The target path swaps the source root text for the destination root, so
                ' Src\sub\a.dll becomes Dest\sub\a.dll. String.Replace is case-sensitive and
                ' replaces every occurrence.
                DestFile = SourceFile.Replace(SourcebackupPath, DestbackupPath)
                ' Files already present are never overwritten, so the merge only adds what is
                ' missing.
                If Not File.Exists(DestFile) Then
                    C1RemarkLeft.Text = "Kopiere " & DestFile
                    C1Status.Refresh()
                    Dim PathDestdir As String = Path.GetDirectoryName(DestFile)
                    If Not Directory.Exists(PathDestdir) Then
                        Directory.CreateDirectory(PathDestdir)
                    End If

                    File.Copy(SourceFile, DestFile)
                End If
            Next SourceFile
        Catch ex As Exception
            ' Any failure ends the whole merge. Files copied so far stay in place, and the merge
            ' is neither reported as done nor registered.
            MsgBox(ex.Message)
            C1RemarkLeft.Text = ""
            C1Status.Refresh()
            Exit Sub
        End Try
        C1RemarkLeft.Text = ""
        C1Status.Refresh()

        MsgBox(My.Resources.BackupMergedToCurrent)

        ' Runs only after every file has been handled without an exception.
        RegistrateInstallation(Me, Nothing, True)

    End Sub

    Private Sub ListBoxFunctions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListBoxFunctions.Click
        UserAction()
    End Sub

    Private Sub cmdDiagnostic_ShowProtocol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiagnostic_ShowProtocol.Click
        Diagnostic_ShowLogFiles()
    End Sub
    Private Sub cmdDiagnostic_MailToZennelia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiagnostic_MailToZennelia.Click
        Diagnostic_MailToZennelia()
    End Sub
    Private Sub cmdDiagnostic_Show_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiagnostic_Show.Click

        ' The flag is reset before the thread starts, so a flag left over from an earlier run
        ' cannot end this one at the first tick.
        m_AnalysisDone = False


        _currentthread = New System.Threading.Thread(AddressOf Diagnostic_InstallationAnalysis)
        _currentthread.Start()

        TimerProgress.Enabled = True
        TimerProgress.Start()
        ' Tag holds the progress counter as an Integer here and as a String after each tick.
        ' CInt(Tag.ToString) reads either form.
        TimerProgress.Tag = 0
        TimerProgress.Interval = 10
        C1StatusProgressBar.Visible = True
        c1StatusInfoRight.Visible = True

        c1StatusInfoRight.Text = "Erstellen des Systemstatus im Hintergrund - Datei wird angezeigt"
    End Sub
    Private Sub grpFunktionen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpFunktionen.DoubleClick
        ProjectEnvironmentSetSelectable()
        SetMaintenanceFunctions()
    End Sub

    Private Sub TimerProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerProgress.Tick

        Dim intTemp As Integer = 0

        C1StatusProgressBar.Minimum = 0
        C1StatusProgressBar.Maximum = 1000


        intTemp = CInt(TimerProgress.Tag.ToString)
        ' The counter runs 1 to 1000 and then wraps. At 1000 it resets to 0 and becomes 1, so it
        ' never exceeds Maximum.
        If intTemp = 1000 Then intTemp = 0
        intTemp = intTemp + 1
        C1StatusProgressBar.Value = intTemp
        TimerProgress.Tag = intTemp.ToString


        C1Status.Refresh()

        ' Polling happens on the UI thread every tick, so the bar keeps cycling until the flag
        ' turns true.
        If m_AnalysisDone Then
            DiagnosticEnd()
        End If

    End Sub

    Private Sub DiagnosticEnd()

        C1StatusProgressBar.Visible = False

        c1StatusInfoRight.Visible = False

        TimerProgress.Stop()
        TimerProgress.Enabled = False
        ' Only the reference is dropped. The thread is neither joined nor stopped here.
        _currentthread = Nothing

    End Sub

End Class
