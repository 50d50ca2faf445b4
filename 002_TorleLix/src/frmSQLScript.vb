' Lets the user pick a folder of .sql scripts, put them in order in a list and run one or all of
' them through isql against the server held in m_CurrentServer, with isql's output and status
' lines collected in a results list. The search button fills the script list, the up and down
' buttons reorder it, and both run buttons hand each path to RunScript. RunScript builds the isql
' command line, starts the process and waits for it up to the time limit, so scripts run one after
' another. Dragging a .txt file onto the form only shows its path.
Imports System.IO
Friend Class frmSQLScript
    Private mFBInstallPath As String
    Private mDragObject As String
    Private selectedItem As String
    Private moveMode As Boolean
    Private Sub cmdSearchSQLScriptFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchSQLScriptFile.Click
        Dim OpenFileDialog As New OpenFileDialog

        OpenFileDialog.Filter = "SQL | *.sql"
        ' Reopens the dialog in the folder of the last search; with no earlier search it falls
        ' back to the D: drive root.
        If txSQLScriptPath.Text.Length > 0 Then
            OpenFileDialog.InitialDirectory = txSQLScriptPath.Text
        Else
            OpenFileDialog.InitialDirectory = "D:\"
        End If
        If OpenFileDialog.ShowDialog = DialogResult.OK Then
            ' Only the folder of the chosen file is kept, and every .sql file in it is listed, not
            ' just the one picked.
            txSQLScriptPath.Text = Path.GetDirectoryName(OpenFileDialog.FileName)
            Dim itemFile As String
            ' The whole path is lowercased before matching, so "RUN.SQL" matches too. Entries are
            ' appended to what the list already holds, in the order GetFiles returns them.
            For Each itemFile In IO.Directory.GetFiles(txSQLScriptPath.Text).Where(Function(f) LCase(f) Like "*.sql")
                listSQLScriptFiles.Items.Add(itemFile)
            Next
            cmdDown.Enabled = True
            cmdUp.Enabled = True
        Else
            ' Cancelling the dialog empties the list and disables reordering, so the run buttons
            ' then have nothing to work on.
            listSQLScriptFiles.Items.Clear()
            cmdDown.Enabled = False
            cmdUp.Enabled = False
        End If
    End Sub

    Private Sub cmdSQLExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSQLExecute.Click
        ListSQLResults.Items.Clear()
        If listSQLScriptFiles.SelectedItem Is Nothing Then Exit Sub
        RunScript(listSQLScriptFiles.SelectedItem.ToString)
    End Sub
    Private Function RunScript(ByVal sqlScript As String) As Boolean
        If sqlScript.Length = 0 Or Not System.IO.File.Exists(sqlScript) Then
            ListSQLResults.Items.Add("Das SQL-Script <" & sqlScript & "> ist nicht vorhanden.")
            ListSQLResults.Items.Add("Keine Ausführung möglich.")
        Else
            Dim runProcess As New Process

            ' The isql path is GetFBRunningPath with bin\isql.exe added, so isql must sit in the
            ' bin folder under that path.
            runProcess.StartInfo.FileName = Addpath(GetFBRunningPath, IO.Path.Combine("bin", "isql.exe"))
            ' Without an installed server there is no isql to start.
            If Not System.IO.File.Exists(runProcess.StartInfo.FileName) Then
                ListSQLResults.Items.Add("Das Programm <" & runProcess.StartInfo.FileName & "> ist nicht vorhanden.")
                ListSQLResults.Items.Add("Keine Ausführung möglich.")
                Return False
            End If
            runProcess.StartInfo.CreateNoWindow = True
            runProcess.StartInfo.RedirectStandardOutput = True
            runProcess.StartInfo.RedirectStandardError = True
            ' Shell execution has to be off for the standard output and error redirection above to
            ' work.
            runProcess.StartInfo.UseShellExecute = False
            Dim args As String
            ' The target is "server:alias" when useAlias is 1, otherwise "server:data file path".
            ' For example, name "srv" and alias "emp" give "srv:emp". This is the same text the
            ' Load handler shows in the label.
            args = m_CurrentServer.name & ":"
            If m_CurrentServer.useAlias = 1 Then
                args = args & m_CurrentServer.aliasName
            Else
                args = args & m_CurrentServer.dbDataFile
            End If
            args = args & " -user 'scriptuser'"
            args = args & " -password 'DB_PASSWORD'"
            ' The script path is quoted so that folders with spaces stay a single argument.
            args = args & " -i """ & sqlScript & """"
            runProcess.StartInfo.Arguments = args

            runProcess.Start()
            ' The output is read while isql runs, so a long listing cannot fill the pipe and stop
            ' it. The wait then lets isql end, at most 60000 ms, one minute, and its return value
            ' is ignored, so the completion line below follows a timeout too.
            ShowProcessMessage(runProcess, ListSQLResults)
            runProcess.WaitForExit(mC_ProcessWaitTimeMax)
            runProcess.Close()
            runProcess.Dispose()
            ListSQLResults.Items.Add("SQL-Script <" & sqlScript & "> wurde ausgeführt.")
        End If

    End Function

    Private Sub frmSQLScript_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Me.Cursor = Cursors.Default
        MsgBox("File: " & mDragObject)
    End Sub

    Private Sub frmSQLScript_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter

        If SetDragObject(sender, e) = True Then
            e.Effect = DragDropEffects.Copy
            Me.Cursor = Cursors.Hand
        End If
    End Sub
    Private Function SetDragObject(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) As Boolean
        ' GetData returns Nothing when the drag carries no files, which the next check catches.
        Dim droppedItems As String() = e.Data.GetData(DataFormats.FileDrop, False)
        If droppedItems Is Nothing OrElse droppedItems.Length = 0 Then Return False

        ' Only the first dropped item is tested, and it is uppercased so ".txt" and ".TXT" both
        ' pass. With any other file the drop effect stays None, so DragDrop is not raised.
        If (Path.GetExtension(droppedItems(0).ToUpper) = ".TXT") Then
            mDragObject = droppedItems(0)
            Return True
        End If

        Return False
    End Function

    Private Sub frmSQLScript_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DragLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmSQLScript_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_CurrentServer.useAlias = 1 Then
            lbSQLScriptServer.Text = m_CurrentServer.name & ":" & m_CurrentServer.aliasName
        Else
            lbSQLScriptServer.Text = m_CurrentServer.name & ":" & m_CurrentServer.dbDataFile
        End If

        cmdDown.Enabled = False
        cmdUp.Enabled = False
    End Sub

    Private Sub cmdRunAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunAll.Click
        Dim sqlScriptFile As String
        ListSQLResults.Items.Clear()
        ' Scripts run in the list's current order, which the up and down buttons set. Results are
        ' cleared once, so the output of all scripts stays together.
        For Each sqlScriptFile In listSQLScriptFiles.Items
            RunScript(sqlScriptFile)
        Next
    End Sub

    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUp.Click
        With listSQLScriptFiles
            ' Don't try to move if no items.
            If .Items.Count = 0 OrElse .SelectedIndex < 0 Then Exit Sub
            Dim tempItem As String = .SelectedItem.ToString()
            Dim index As Integer = .SelectedIndex
            If index = 0 Then Return
            .Items.RemoveAt(index)
            ' For example, with A, B, C and C selected at index 2: removing it leaves A, B,
            ' inserting at 1 gives A, C, B, and the selection follows C.
            .Items.Insert((index - 1), tempItem)
            .SelectedIndex = index - 1
        End With
    End Sub

    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDown.Click
        With listSQLScriptFiles
            ' Don't try to move if no items.
            If .Items.Count = 0 OrElse .SelectedIndex < 0 Then Exit Sub
            Dim tempItem As String = .SelectedItem.ToString()
            Dim index As Integer = .SelectedIndex
            If index = .Items.Count - 1 Then Return
            .Items.RemoveAt(index)
            ' For example, with B at index 1 of A, B, C: removing it leaves A, C, and inserting at
            ' 2 appends it to give A, C, B.
            .Items.Insert((index + 1), tempItem)
            .SelectedIndex = index + 1
        End With
    End Sub
End Class
