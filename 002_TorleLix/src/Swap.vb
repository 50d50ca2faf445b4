Imports System.IO

''' <summary>Dienste für Wechsel von Installationen</summary>
Friend Module Swap
    ''' <summary>Wechsle zur neuen Installation per File Swap.write</summary>
    ''' <param name="NewInstallName">Zielname der neu zu aktivierende Install</param>
    ''' <returns>true bei erfolgreicher Aktivierung der neuen Installation</returns>
    ''' <remarks>Basis ist das file
    ''' C:\Program Files (x86)\fl_Dev\FLAktuel.BAT</remarks>
    Public Function SwapActivateInstallation(ByVal NewInstallName As String) As Boolean
        Dim swapOK As Boolean = False
        Dim PathSource As String
        Dim PathDestination As String
        Dim swapFiles() As String
        Dim blockError As Boolean
        Dim oldInstallname, currentInstallName As String


        ' Nothing is renamed while this check reports a running process, and the function then
        ' returns False.
        If GlobalFunctions.ZenneliaProcessActive() Then
            ' Aktion nach MsgBox verwerfen
            Return False
        End If
        ReDim swapFiles(0)
        Try
            ' The first line of the control file names the active installation, so the file must
            ' contain at least one line. m_PathProgram must end with a path separator because the
            ' file name is appended directly.
            swapFiles = System.IO.File.ReadAllLines(GlobalDefinition.m_PathProgram & "FLAktuel.BAT")
            blockError = True
        Catch e As Exception
            ' An unreadable control file aborts only when the program folder exists. Without that
            ' folder no installation is active, so nothing is saved and the new one is moved
            ' straight into place.
            If System.IO.Directory.Exists(GlobalDefinition.m_PathProgram) Then
                MsgBox("Die SWAP-Kontrolldatei ist nicht vorhanden - kein Wechsel der Installation möglich.")
                Exit Function
            Else
                blockError = False
            End If
        End Try
        If blockError Then
            ' The name is everything after the first "fl_" in the lowercased line, e.g. "rem
            ' fl_Dev" gives "dev". Without "fl_", IndexOf returns -1 and the name starts at the
            ' third character.
            oldInstallname = swapFiles(0).ToLower
            currentInstallName = oldInstallname.Substring(oldInstallname.IndexOf("fl_") + 3)
            ' Requesting the active installation returns False with no change, the same result as
            ' a failure.
            If currentInstallName.ToLower = NewInstallName.ToLower Then
                Exit Function
            End If
            ' --- Aktuellen Pfad sichern
            PathSource = GlobalDefinition.m_PathProgram
            ' The active folder is moved back to its fl_ name under the root, e.g. root "C:\Apps\"
            ' and "dev" give "C:\Apps\fl_dev". This must happen first because Directory.Move fails
            ' when the destination already exists. The saved folder name is lower case because the
            ' line was lowercased.
            PathDestination = GlobalDefinition.m_PathProgramRoot &
                              "fl_" & currentInstallName
            Try
                Directory.Move(PathSource, PathDestination)
            Catch e As Exception
                MsgBox("Umbenennen von <" & PathSource &
                       "> auf <" & PathDestination & "> fehlgeschlagen.")
                Exit Function
            End Try
        End If

        ' --- neue Installation aktivieren
        PathDestination = GlobalDefinition.m_PathProgram
        PathSource = GlobalDefinition.m_PathProgramRoot &
                     "fl_" & NewInstallName

        Try
            ' If this move fails, the previous installation is moved back from its fl_ name to
            ' the program path.
            Directory.Move(PathSource, PathDestination)

        Catch e As Exception
            MsgBox("Umbenennen von <" & PathSource &
                   "> auf <" & PathDestination & "> fehlgeschlagen.")
            If blockError Then
                Try
                    Directory.Move(GlobalDefinition.m_PathProgramRoot & "fl_" & currentInstallName, PathDestination)
                Catch ex As Exception
                End Try
            End If
            Exit Function
        End Try
        swapOK = True
        Return swapOK
    End Function
    ''' <summary>Aufruf des Registrierungsprozess für zennelia Objekte</summary>
    ''' <param name="frm"></param>
    ''' <param name="messagebox"></param>
    ''' <param name="register"></param>
    ''' <remarks>Alle Zennelia-Libs und OCX registrieren per RegSvr32
    ''' Auflisten der Objekte, kontrollieren ob in die Registrierung speziiziert
    ''' Status: keine Register, nur blacklisting   m_DLLArray </remarks>
    Public Sub RegistrateInstallation(
                                      ByVal frm As frmDialogFull,
                                      ByVal messagebox As ListBox,
                                      Optional ByVal register As Boolean = True)

        ' The blacklist is loaded once on first use, and later calls reuse it.
        If GlobalDefinition.DLLArray.Count = 0 Then
            GlobalDefinition.InitDLLNotRegister()
        End If

        Dim DLL() As String
        Dim ocx() As String
        Dim sourceLog As IO.StreamWriter = Nothing
        Try
            ' The search patterns are case-insensitive on Windows. Only DLLs go through
            ' checkForRegister; every OCX found is registered without a blacklist check.
            DLL = IO.Directory.GetFiles(GlobalFunctions.GetProgramPath(False), "FL*.DLL")
            ocx = IO.Directory.GetFiles(GlobalFunctions.GetProgramPath(False), "FL*.OCX")
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Try
            ' The log is written only when m_StatusZenneliaNet is set. If it cannot be opened, the
            ' error is ignored and registration runs without a log.
            If GlobalDefinition.m_StatusZenneliaNet Then sourceLog = New IO.StreamWriter("D:\RegBat.txt", False)
        Catch ex As Exception
        End Try

        Dim registerList As New List(Of System.String)  ' liste der zu registrierenden DLL
        Dim para1 As String
        For Each DLLFile As String In DLL
            para1 = IO.Path.GetFileName(DLLFile)

            ' Blacklisted and notRegister DLLs are skipped without any message.
            If checkForRegister(para1) = GlobalDefinition.eCheckRegister.Register Then
                registerList.Add(DLLFile)
            End If

        Next
        For Each OCXFile As String In ocx
            registerList.Add(OCXFile)
        Next


        Dim progress As clsC1Progress = Nothing
        ' A progress bar is shown only when a form is given without a list box; with a list box
        ' the results go into the list instead. Its maximum is one more than the number of files.
        If Not (frm Is Nothing) And messagebox Is Nothing Then
            progress = New clsC1Progress(frm.C1Status, 0, registerList.Count + 1)
            If register Then
                frm.C1RemarkLeft.Text = "Register" & " Add"
            Else
                frm.C1RemarkLeft.Text = "Register" & " Delete"
            End If
        End If
        Dim resultRegister As GlobalDefinition.eStatusRegister
        ' Files are processed one at a time, because SetRegistration waits for each regsvr32 run
        ' to finish.
        For Each DLLFile As String In registerList
            resultRegister = SetRegistration(DLLFile, register, sourceLog)
            If Not (progress Is Nothing) Then
                progress.PerformStep(0, System.IO.Path.GetFileName(DLLFile))
            End If
            ' Without a list box the per-file results are not reported anywhere.
            If messagebox Is Nothing Then
            Else
                If resultRegister = GlobalDefinition.eStatusRegister.success Then
                    If register Then
                        ServiceFunctions.AddInfo("Register Success : " & System.IO.Path.GetFileName(DLLFile), messagebox)
                    Else
                        ServiceFunctions.AddInfo("UnRegister Success : " & System.IO.Path.GetFileName(DLLFile), messagebox)
                    End If
                Else
                    If register Then
                        ServiceFunctions.AddInfo("Register Failed  : " & System.IO.Path.GetFileName(DLLFile), messagebox)
                    Else
                        ServiceFunctions.AddInfo("UnRegister Failed  : " & System.IO.Path.GetFileName(DLLFile), messagebox)
                    End If
                End If
            End If
        Next



        If GlobalDefinition.m_StatusZenneliaNet Then
            If sourceLog IsNot Nothing Then
                sourceLog.Close()
            End If
        End If

        If Not (progress Is Nothing) Then
            progress.Close()
        End If
    End Sub
    ''' <summary>Entscheiden ob Objekts anhand Name oder mit Ausnahme Liste zu Register fähig ist</summary>
    ''' <param name="file">Dateiname</param>
    ''' <returns>eCheckRegister Wert</returns>
    ''' <remarks>Check mit Blacklisting</remarks>
    Public Function checkForRegister(ByVal file As String) As GlobalDefinition.eCheckRegister
        Dim matchDLL As Boolean

        ' The rules below run in order and the first match decides. For example, "flcalc.dll"
        ' gives Register, "fl.tools.dll" and "c1.flex.ocx" give notRegister, and "flcalc.dll"
        ' listed in DLLArray gives Blacklist.
        Dim explodeName As String = Path.GetFileName(file).ToLower

        checkForRegister = GlobalDefinition.eCheckRegister.notRegister
        ' "fl" may appear anywhere in the name, not only at the start.
        If explodeName.IndexOf("fl") < 0 Then Return GlobalDefinition.eCheckRegister.notRegister      ' fl... 
        If explodeName.IndexOf("fl.") = 0 Then Return GlobalDefinition.eCheckRegister.notRegister     ' fl.builtlog
        If explodeName.IndexOf("c1.") = 0 Then Return GlobalDefinition.eCheckRegister.notRegister  ' c1.ocx
        ' Extensions longer than four characters including the dot, such as ".config", are
        ' rejected.
        If Path.GetExtension(explodeName).Length > 4 Then Return GlobalDefinition.eCheckRegister.notRegister   ' Kein Dll

        ' These tests match ".dll" or ".ocx" anywhere after the first character, not only as the
        ' extension. Names with neither return notRegister.
        If explodeName.IndexOf(".dll") > 0 Then matchDLL = True

        If explodeName.IndexOf(".ocx") > 0 Then matchDLL = True

        If matchDLL Then
            checkForRegister = GlobalDefinition.eCheckRegister.Register        ' als dll erkannt
            ' Blacklist entries are compared case-insensitively against the bare file name with
            ' its extension, so they must not contain a path.
            For Each blackListDLL In GlobalDefinition.DLLArray
                Dim listDLL As String = blackListDLL.ToString.ToLower
                If listDLL = explodeName.ToLower Then
                    Return GlobalDefinition.eCheckRegister.Blacklist
                End If
            Next
        End If
    End Function
    ''' <summary>Register vornehmen oder löschen</summary>
    ''' <param name="file">Zielobjekt</param>
    ''' <param name="status">true = Register; false = Loeschen</param>
    ''' <param name="wr">bei Non Exist!: Trace der Registration läuft in das File</param>
    ''' <returns>eStatusRegister liste</returns>
    ''' <remarks>Schritt alle Objekte aufnehmen und registrieren
    ''' dazu eine Liste aller DLL; nehme die Elemente dieses DLL in settings </remarks>
    Public Function SetRegistration(ByVal file As String, ByVal status As Boolean, Optional ByVal wr As IO.StreamWriter = Nothing) As GlobalDefinition.eStatusRegister
        Dim pInfo As New Process()
        Dim opName As String
        ' A missing file shows a message box for each such file and returns fileNotFound, which
        ' the caller reports as failed.
        If Not System.IO.File.Exists(file) Then
            MsgBox("File <" & file & "> not found.")
            Return GlobalDefinition.eStatusRegister.fileNotFound
        End If


        opName = "regsvr32.exe"
        Try
            ' The log gets only the executable and the path, not the switches, and write errors
            ' are ignored.
            If wr IsNot Nothing Then
                wr.WriteLine(opName & " " & file)
            End If
        Catch ex As Exception
        End Try
        pInfo.StartInfo.FileName = opName

        If status Then
            ' /s suppresses regsvr32's dialogs and /u unregisters. The path is quoted so folders
            ' with spaces work.
            pInfo.StartInfo.Arguments = "/s " & Chr(34) & file & Chr(34)
        Else
            pInfo.StartInfo.Arguments = "/u /s " & Chr(34) & file & Chr(34)
        End If
        pInfo.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        pInfo.EnableRaisingEvents = True
        pInfo.Start()
        ' This blocks until regsvr32 exits. Exit code 0 counts as success and every other code as
        ' failed.
        pInfo.WaitForExit()
        Dim exitCode As Integer = pInfo.ExitCode
        pInfo.Dispose()
        If exitCode = 0 Then
            Return GlobalDefinition.eStatusRegister.success
        Else
            Return GlobalDefinition.eStatusRegister.failed
        End If
    End Function

End Module
