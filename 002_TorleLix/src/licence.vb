' Rebuilds a customer's licence file from a central licence database and a program key list, and
' writes a text protocol of each change. SSVUpdate finds the single .FLZ file in the base path and
' reads its client number. It collects that client's database rows as clsCustomLicence objects,
' then streams the licence content as a 4-line header followed by 5-line records. Each record goes
' through LicenceUpdate and is then marked off by CheckCustomLicenceList, and AddCustomLicences
' appends records for the licences still unmarked. The module field _licenceExpiryDate links the
' row loop to the header rewrite. SSVUpdate returns Nothing when the update is skipped, an error
' text on failure, or a success resource string.
Option Explicit On
Option Strict Off

Imports System
Imports System.IO
Imports System.Collections.Generic
Imports Zennelia.API
Imports FirebirdSql.Data.FirebirdClient
Imports C1.C1Zip

Friend Module licence

    ''' <summary>
    ''' Width of the dash separator lines in the protocol file.
    ''' </summary>
    Const mcSpaces = 60

    Dim _licenceDataBase As String = "DBSSV.CCR"
    Dim _licenceFileName As String = "FLDISK.FLZ"
    Dim _licenceFileNameRunTime As String = "FLDISK.BIN"
    Dim _licenceFileNameNew As String = "FLDisk_Update.FLZ"
    ''' <summary>
    ''' This is a relative name, so the temporary file is created in the current working directory,
    ''' not in the base path.
    ''' </summary>
    Dim _licenceTempFile As String = "##P04Q##"
    ''' <summary>
    ''' Holds the expiry date string written into the licence header. It gets a default on each run
    ''' and is overwritten by database rows that carry their own date.
    ''' </summary>
    Dim _licenceExpiryDate As String = Nothing


    '####################################################################
    '#
    '#  reads the licence database and updates the Licence file
    '#
    '#####################################################################

    Public Function SSVUpdate() As String
        Dim FilePath As String
        Dim FileName As String
        Dim FilesInDir() As String = Nothing
        Dim FLZFilecount As Integer
        Dim clientnumber As Integer = 0

        ' This check only decides whether diagnostic message boxes appear; the update itself runs
        ' either way.
        Dim _isZENNELIA As Boolean = CheckZENNELIAEnvironment()

        'Pfad Bestimmungen
        '----------------------------------------
        Dim BasisPath As String = Zennelia.Environment.BasePath
        Dim ExePath As String = Zennelia.Environment.ExePath


        If String.IsNullOrEmpty(BasisPath) Then
            Return Nothing
        End If

        If String.IsNullOrEmpty(ExePath) Then
            Return Nothing
        End If

        If _isZENNELIA Then
            MsgBox("ZenneliaStatus=1 : Update SSV Lizenz wird ausgeführt")
        End If

        '----------------------------------------------------------
        'Test if Path accessable - write permissions
        '-------------------------------------------
        Try
            ' A file and then a directory of the same name are created and removed, which proves
            ' both kinds of write access in BasisPath. Any failure skips the update silently by
            ' returning Nothing.
            Dim tempFile As String = Path.Combine(BasisPath, "$$Write.Zennelia")
            Dim testWriter As System.IO.StreamWriter
            testWriter = New StreamWriter(tempFile)
            testWriter.WriteLine("Test")
            testWriter.Close()

            File.Delete(tempFile)
            Directory.CreateDirectory(tempFile)
            Directory.Delete(tempFile, True)

        Catch ex As Exception
            Return Nothing
        End Try


        ' pruef ob die Lizenz Datenbank zur Verfuegung steht.
        '------------------------------------------------------------------------

        Dim SystemPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)

        Dim zenneliaPath As String = Path.Combine(SystemPath, "Zennelia")
        Dim licenceDB As String = Path.Combine(zenneliaPath, _licenceDataBase)
        Dim licenceDBCSV As String = Path.ChangeExtension(licenceDB, ".CSV")

        'Test Path
        '-------------------------------------
        If Not File.Exists(licenceDB) Then

            ' The database is looked for first in the CommonApplicationData Zennelia folder, then
            ' at a fixed path on drive D. Failing both, it looks for a .CSV of the same name,
            ' passes that CSV to CodingXML with True, and then deletes the CSV.
            licenceDB = "D:\DBSSV.CCR"
            licenceDBCSV = Path.ChangeExtension(licenceDB, ".CSV")

            If Not File.Exists(licenceDB) Then
                If Not File.Exists(licenceDBCSV) Then

                    If _isZENNELIA Then
                        MsgBox("ZenneliaStatus=1 : Die Datenbank für den Update ist nicht vorhanden.")
                    End If

                    Return Nothing
                Else
                    CodingXML(licenceDBCSV, True, Nothing)
                    File.Delete(licenceDBCSV)

                    If _isZENNELIA Then
                        MsgBox("ZenneliaStatus=1 : Die Datenbank für den Update wurde neu erstellt.")
                    End If
                End If
            Else
                MsgBox("@Entwickler: Die Datenbank kommt von der lokalen D-Platte.")
            End If
        End If

        ' This also covers the CSV branch: if the database still does not exist after CodingXML,
        ' the update stops here.
        If Not File.Exists(licenceDB) Then Return Nothing


        '-----------------------------------------------
        ' pruefen welche fldisk Datei . fltz vorhanden sind
        '--------------------------------------------------

        Try
            ' A failure here leaves FilesInDir as Nothing, which the next check turns into a
            ' silent skip.
            FilesInDir = Directory.GetFiles(BasisPath, "*.FLZ")
        Catch ex As Exception
            If _isZENNELIA Then
                MsgBox(ex.Message)
            End If
        End Try

        If FilesInDir Is Nothing Then
            If _isZENNELIA Then
                MsgBox("ZenneliaStatus=1 : Keine Lizenzdatei im Basisordner gefunden.")
            End If
            Return Nothing
        End If

        FilePath = Nothing
        FLZFilecount = 0

        If FilesInDir.Length = 0 Then

            FilePath = Path.Combine(ExePath, _licenceFileNameRunTime)

            If Not File.Exists(FilePath) Then

                If _isZENNELIA Then
                    MsgBox("ZenneliaStatus=1 : das war die letzte Chance - keine Lizenzdatei im Programmordner gefunden.")
                End If

                Return Nothing
            End If
        Else
            For Each FileName In FilesInDir
                ' On Windows, a three-letter extension pattern also matches longer extensions such
                ' as .FLZX, so the exact extension is checked again. More than one true .FLZ file
                ' ends the update with an error text.
                If Path.GetExtension(FileName).ToUpper = ".FLZ" Then
                    FilePath = FileName
                    FLZFilecount = FLZFilecount + 1
                End If
            Next

            If FLZFilecount > 1 Then
                If _isZENNELIA Then
                    MsgBox("ZenneliaStatus=1: Lizenzdatei nicht eindeutig - mehrere Dateien gefunden.")
                End If
                Return ("Licence File is not unique")
            End If
        End If

        If FLZFilecount = 0 Then
            If _isZENNELIA Then
                MsgBox("ZenneliaStatus=1: Keine Lizenzdatei gefunden.")
            End If
            Return Nothing
        End If
        '--------------------------------------------------

        Dim updatefile As String = Path.Combine(BasisPath, "UpdateProtokoll.txt")
        Try
            File.Delete(updatefile)
        Catch ex As Exception
        End Try
        Dim tw As StreamWriter = New StreamWriter(updatefile, True)

        ' A return value of 0 from Open is taken as success, and both inner paths close the file
        ' again. A licence for which IsSSV returns 0 ends the update silently.
        If FLDisk.Open(FilePath) = 0 Then
            If FLDisk.IsSSV() = 0 Then
                FLDisk.Close()

                Return Nothing
            End If
            clientnumber = FLDisk.ClientNumber()
            Dim builddate As Date = FLDisk.BuildDate()

            FLDisk.Close()
        Else

            If _isZENNELIA Then
                MsgBox("ZenneliaStatus=1 : Die Lizenzdatei konnte nicht geöffnet werden.")
            End If
            Return "Cannot Open Licence File"
        End If

        Dim licenceData() As String = Nothing
        Try
            ' CodingXML is called with False and the CSV path. That CSV is then read into memory
            ' and deleted right away.
            CodingXML(licenceDB, False, licenceDBCSV)
            licenceData = File.ReadAllLines(licenceDBCSV)
            File.Delete(licenceDBCSV)
        Catch ex As Exception
            If _isZENNELIA Then
                MsgBox(ex.Message)
            End If

            Return "Cannot read Custom database"
        End Try

        If licenceData Is Nothing Then
            If _isZENNELIA Then
                MsgBox("ZenneliaStatus=1 : Die Datenbank konnte nicht gelesen werden.")
            End If
            Return "Cannot read Custom database"
        End If

        'Add Custom Licences
        '####################################################################################

        Dim found As Boolean = False
        Dim licenceCollection As New List(Of clsCustomLicence)
        Dim licence0 As clsCustomLicence

        ' Expiry Date setzen = 31.01.Year+1
        _licenceExpiryDate = LicenceSetExpiryDate()

        Try
            ' Rows are 'client,programkey[,expiry]', and a first field that Val reads as 0, such
            ' as a header word, is skipped. A client's rows are expected to be consecutive: after
            ' the first match, the next numeric row for another client ends the loop. For example,
            ' rows for 1234, 1234 and 1300 give two licences for client 1234.
            For Each line0 As String In licenceData
                Dim s() As String = line0.Split(","c)
                If Val(s(0)) > 0 Then
                    If CLng(s(0)) = clientnumber Then
                        'available licences found
                        found = True

                        'Neue Expiry date setzen
                        '----------------------------------
                        If s.Length > 2 Then
                            ' A third field longer than two characters replaces the expiry date.
                            ' Because _licenceExpiryDate stays changed, later rows without their
                            ' own date, and the header, both take the last date read.
                            If s(2).Length > 2 Then
                                _licenceExpiryDate = GetLicenceExpirationDate(s(2))
                            End If
                        End If


                        ' -1 marks the licence as not yet present in the licence file;
                        ' CheckCustomLicenceList sets it to 1 when a matching record is streamed.
                        ' A non-numeric field here is caught and returned as an error text.
                        licence0 = New clsCustomLicence(CInt(s(1)))
                        licence0.ProgramCheck1 = -1
                        licence0.ProgramPurchaseDate = _licenceExpiryDate
                        licenceCollection.Add(licence0)
                    ElseIf found Then
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Dim s As String = "Cannot verify Custom Number" & vbCrLf & ex.Message
            Return (s)
        End Try
        ' A client with no database rows gets neither an update nor an error text.
        If found = False Then
            Return Nothing
        End If
        '#############################################################

        Dim programlist As List(Of programListType) = New List(Of programListType)

        Dim keysPath As String = Path.Combine(GetJalbeRaationEnviromentPath(), "Service")
        keysPath = Path.Combine(keysPath, "FLKeys.XML")
        ' The key list is looked for in the Service folder under the environment path, then at a
        ' fixed path on drive D. Without it, the update stops before any licence data is written.
        If Not File.Exists(keysPath) Then
            keysPath = "D:\FLKeys.XML"
            If File.Exists(keysPath) Then
                MsgBox("@Entwickler: Keys kommt von der lokalen D-Platte")
            Else
                If _isZENNELIA Then
                    MsgBox("ZenneliaStatus=1: FLKeys nicht gefunden - kein Update möglich.")
                End If

                Return Nothing
            End If
        End If

        ' ReadKeysXML fills programlist, and the code, shortname and version fields of its entries
        ' drive the record updates below.
        ReadKeysXML(programlist, keysPath)

        tw.WriteLine("Aktualisierung ausgeführt am : " & Now().ToString)
        tw.WriteLine(StrDup(mcSpaces, "-"))
        tw.WriteLine(My.Resources.UpdateLicenceInfo & clientnumber)
        tw.WriteLine(StrDup(mcSpaces, "-"))

        Dim tempLicenceFile As String = Path.Combine(BasisPath, "tempLicence.ASC")
        Dim licenceFNnew As String = Path.Combine(BasisPath, _licenceFileNameNew)

        Dim header(3) As String
        Dim licence(4) As String


        Try
            File.Delete(_licenceTempFile)
        Catch ex As Exception
        End Try

        ' The original licence file stays in place. This call produces _licenceTempFile, which is
        ' then read as text lines.
        FLDisk.WriteBinFile(_licenceTempFile, FilePath)


        Dim trIn As StreamReader = New StreamReader(_licenceTempFile)
        Dim toOut As StreamWriter = New StreamWriter(tempLicenceFile, False)

        ' The header is read before the loop because records start right after its four lines. The
        ' loop then expects the rest of the file to be whole 5-line records.
        LicenceReadUpdateHeader(trIn, header, _licenceExpiryDate, tw)
        LicenceWriteHeader(header, toOut)

        ' Each pass reads one record, updates its version and date, writes it out, and marks the
        ' matching database licence as present. As a result, AddCustomLicences only appends keys
        ' the file did not already contain.
        While Not trIn.EndOfStream
            LicenceRead(trIn, licence)
            LicenceUpdate(licence, programlist, tw)
            LicenceWrite(licence, toOut)
            'Processed ?
            CheckCustomLicenceList(licence, licenceCollection)
        End While

        'Fehlende Lizenzen ergänzen
        AddCustomLicences(licenceCollection, programlist, toOut, tw)

        toOut.Close()
        trIn.Close()

        ' The rewritten text is passed to the same helper to produce licenceFNnew. Errors while
        ' deleting the temporary files afterwards are ignored.
        FLDisk.WriteBinFile(tempLicenceFile, licenceFNnew)

        Try
            File.Delete(_licenceTempFile)
            File.Delete(tempLicenceFile)
        Catch ex As Exception
        End Try


        Try

            If File.Exists(FilePath) Then
                Dim BackupDir As String = Path.Combine(BasisPath, "LicenceBackup\FLZ\")
                ' A new GUID in the backup name keeps each run's copy distinct, so File.Copy
                ' without overwrite does not collide with earlier backups.
                Dim BackupFile As String = "FLDISK_" & clientnumber.ToString & "_" & System.Guid.NewGuid.ToString & ".FLZ"

                If Not Directory.Exists(BackupDir) Then
                    Directory.CreateDirectory(BackupDir)
                End If

                File.Copy(FilePath, BackupDir & BackupFile)
            End If


            ' The original is overwritten only after the backup is made. Any failure in the backup
            ' or the copy returns an error text.
            File.Copy(licenceFNnew, FilePath, True)
            File.Delete(licenceFNnew)

        Catch ex As Exception
            Return ("Licence Final Copy Error" & vbCrLf & ex.Message)
        End Try

        tw.Close()

        ' The environment is checked again here instead of reusing _isZENNELIA. When the check
        ' holds, the protocol file is started with Process.Start.
        If CheckZENNELIAEnvironment() Then
            Dim pr As New Process
            pr.StartInfo.FileName = updatefile
            pr.Start()
        End If

        Return My.Resources.LicenceUpdateSuccessful

    End Function

    ''' <summary>
    ''' Strips quotes, splits on '-' and rejoins the parts with dots, so 'DD-MM-YYYY' becomes
    ''' 'DD.MM.YYYY'. Fewer than three parts give '31.12.' plus the current year. Parts beyond the
    ''' third are dropped, and the parts are never checked as numbers.
    ''' </summary>
    Private Function GetLicenceExpirationDate(ByVal sDate As String) As String
        'Lese Lizenz Ablaufdatum. String Format : "DD-MM-YYYY"
        '-------------------------------------------------------------
        Dim schedule() As String = Nothing
        Dim ret As String = "31.12." & Date.Today.Year.ToString("0000")

        Try
            Dim d As String = sDate.Replace("""", "")

            Dim CD(0) As Char
            CD(0) = "-"

            schedule = d.Split(CD)

        Catch ex As Exception

        End Try

        'Error
        If schedule Is Nothing Then
            Return ret
        End If

        If schedule.Length < 3 Then
            Return ret
        End If

        Return (schedule(0) & "." & schedule(1) & "." & schedule(2))

    End Function

    Private Function LicenceRead(ByVal r As StreamReader, ByRef licence As String()) As Integer
        Dim i As Integer

        ' Reads one 5-line record into the caller's array. At end of stream ReadLine returns
        ' Nothing, so a trailing partial record has Nothing in its remaining slots.
        For i = 0 To 4
            licence(i) = r.ReadLine
        Next

    End Function

    ''' <summary>
    ''' The record slots are key, check value, second check, version and update date. Key and check
    ''' value are converted to Integer implicitly because Option Strict is Off.
    ''' </summary>
    Private Function LicenceUpdate(ByVal licence As String(), ByVal programlist As List(Of GlobalDefinition.programListType), ByVal p As StreamWriter) As Integer

        Dim programkey As Integer = licence(0)
        Dim programCheck1 As Integer = licence(1)
        Dim progCheck2 As String = licence(2)
        Dim programVersion As String = licence(3)
        Dim programUpdate As String = licence(4)

        For Each prog As programListType In programlist
            If prog.code = programkey Then
                ' A matching program with no version leaves the record untouched, including its
                ' date. Otherwise the date is set to today, even when the version does not change.
                If String.IsNullOrEmpty(prog.version) Then
                    Exit For
                End If
                ' Only five-character versions such as '03/14' are compared, and any other length
                ' keeps the record's version.
                If prog.version.Length = 5 Then
                    programVersion = GetHigherVersion(prog.version, programVersion)
                End If

                programUpdate = Date.Today.ToShortDateString
                p.WriteLine(prog.shortname.PadRight(10) & _
                            prog.code.ToString.PadRight(7) & _
                            My.Resources.VorhandeneVersion & licence(3) & My.Resources.AktualisiertAuf & programVersion & ">")

                Exit For
            End If
        Next

        ' The array is a reference, so these assignments change the caller's record, which
        ' LicenceWrite then writes out.
        licence(3) = programVersion
        licence(4) = programUpdate

    End Function
    ''' <summary>
    ''' Compares the part after '/' first and the part before it only on a tie, both as strings.
    ''' '05/12' against '03/13' gives '03/13' because '13' &gt; '12', and '05/13' against '03/13'
    ''' gives '05/13'. Equal versions return v1.
    ''' </summary>
    Private Function GetHigherVersion(ByVal v1 As String, ByVal v2 As String) As String
        Dim d1() As String = v1.Split("/")
        Dim d2() As String = v2.Split("/")

        If d1(1) <> d2(1) Then
            If d1(1) > d2(1) Then
                Return (v1)
            Else
                Return (v2)
            End If
        End If

        If d1(0) >= d2(0) Then
            Return (v1)
        Else
            Return (v2)
        End If

    End Function
    Private Function LicenceWrite(ByVal licence As String(), ByVal outfile As StreamWriter) As Integer
        Dim i As Integer

        For i = 0 To 4

            outfile.WriteLine(licence(i))

        Next

    End Function

    ''' <summary>
    ''' Header line index 1 holds the expiry date. Its old value is logged, then replaced by the
    ''' module field _licenceExpiryDate, and the new value is logged.
    ''' </summary>
    Private Function LicenceReadUpdateHeader(ByVal r As StreamReader, ByRef header As String(), ByVal expiry As String, ByVal p As StreamWriter) As Integer
        Dim i As Integer

        For i = 0 To 3
            header(i) = r.ReadLine
        Next

        P.WriteLine(My.Resources.LizenzAblaufdatum & header(1))
        header(1) = _licenceExpiryDate
        P.WriteLine(My.Resources.NeuGesetztAuf & header(1))
        P.WriteLine(StrDup(mcSpaces, "-"))

    End Function

    Private Function LicenceWriteHeader(ByVal header As String(), ByVal outfile As StreamWriter) As Integer
        Dim i As Integer

        For i = 0 To 3

            outfile.WriteLine(header(i))

        Next

    End Function
    ''' <summary>
    ''' Default expiry for database rows without their own date: '31.01.' followed by the next
    ''' calendar year.
    ''' </summary>
    Private Function LicenceSetExpiryDate() As String
        Return ("31.01." & (Date.Today.Year + 1))
    End Function

    Private Function CheckCustomLicenceList(ByVal licence() As String, ByVal licenceList As List(Of clsCustomLicence)) As Integer

        ' Only the first licence with the record's key is marked, and a record whose key is not in
        ' the list changes nothing.
        Dim key As Integer = licence(0)

        For Each lic As clsCustomLicence In licenceList
            If lic.Programkey = key Then
                lic.ProgramCheck1 = 1
                Exit For
            End If
        Next

    End Function


    Private Function AddCustomLicences(ByVal licencelist As List(Of clsCustomLicence), ByVal programlist As List(Of programListType), ByVal w As StreamWriter, ByVal p As StreamWriter) As Integer

        Dim l As String = ""
        ' New records get a fixed second line and a third line of 32 zeros. Their version comes
        ' from programlist and their date is today.
        Dim prug As String = StrDup(32, "0")

        For Each lic As clsCustomLicence In licencelist
            ' Licences still at -1 have no record in the file yet. A key missing from programlist
            ' adds nothing. The inner loop has no Exit For, so each programlist entry with that
            ' code appends a record.
            If lic.ProgramCheck1 < 0 Then
                For Each prog As programListType In programlist
                    If prog.code = lic.Programkey Then
                        w.WriteLine(lic.Programkey.ToString)
                        w.WriteLine("104")
                        w.WriteLine(prug)
                        w.WriteLine(prog.version)
                        w.WriteLine(Date.Today.ToShortDateString)

                        p.WriteLine(prog.shortname.PadRight(36, "."c) & _
                                        prog.code.ToString.PadRight(7) & _
                                        prog.version & My.Resources.Ergaenzt)

                    End If
                Next
            End If
        Next

    End Function




End Module
