' Prepares and checks a local Firebird server setup, handles its database alias file, and opens a
' network setup PDF. CopyFirebirdFiles restores the server's configuration files from a Firebird
' folder under the environment path. FirebirdInstall takes a clsFirebird instance through a file
' check, a service status check with install or restart, and a user check, and logs each outcome
' as a resource string in the given ListBox. The two alias routines read and rewrite the
' FRILODATABASE entry of an aliases file. The routines share no state, and they report errors in a
' message box or the info list instead of throwing them.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Management
Imports FirebirdSql.Data.FirebirdClient
Imports C1.Win.C1FlexGrid
Imports C1.C1Zip
Imports C1.Win.C1Command
Imports System.Security.Cryptography


Friend Module ServerSettings


    ''' <summary>
    ''' Prüft die Firebird-Serverdateien und kopiert sie bei Bedarf aus dem Installationsordner.
    ''' </summary>
    ''' <param name="fbInstallPath">Pfad zu den Firebird-Serverdateien</param>
    Public Function CopyFirebirdFiles(ByVal fbInstallPath As String) As Boolean


        'Testen ob die Dateien vorhanden sind
        Dim FirebirdDataPath As String = fbInstallPath
        ' The three files are looked for directly in the given folder, and one missing file is
        ' enough to copy the whole source folder over it.
        Dim files() As String = _
            {Path.Combine(FirebirdDataPath, "firebird.conf"), _
            Path.Combine(FirebirdDataPath, "security2.fdb"), _
            Path.Combine(FirebirdDataPath, "aliases.conf")}

        Dim data_missing As Boolean = False
        For Each fileName As String In files
            If Not File.Exists(fileName) Then
                data_missing = True
                Exit For
            End If
        Next

        ' Returns False only when the source Firebird folder is missing. A complete target folder
        ' and a finished copy both give True, and copyDirectory's own outcome is not checked here.
        If data_missing Then
            'die Datenbankdateien wieder anlegen
            Dim SourceFolder As String = GetJalbeRaationEnviromentPath()
            SourceFolder = Path.Combine(SourceFolder, "Firebird")
            If Not Directory.Exists(SourceFolder) Then
                Return False
            End If
            copyDirectory(SourceFolder, FirebirdDataPath)
        End If
        Return True


    End Function

    ''' <summary>
    ''' Prüft die Firebird-Serverdateien und die Konfiguration vor dem ersten Start
    ''' </summary>
    Public Function FirebirdInstall(ByVal fbPath As String, ByVal info As System.Windows.Forms.ListBox) As clsFirebird

        info.Items.Add(My.Resources.FBInstall_Copy_Data)
        info.Refresh()
        ' The same ListBox is handed to clsFirebird, so its messages land in the same list as the
        ' ones added here.
        Dim firebird As New clsFirebird(fbPath, info)


        'Datenpfad prüfen.
        If Not firebird.CheckFiles Then

            ' When the data files are incomplete, the object is returned at once, with no service
            ' or user check done.
            info.Items.Add(My.Resources.FBInstall_Data_Not_Complete)
            Return firebird

        End If


        Dim install As Boolean = False

        ' Only a server that is not installed gets installed here. A stopped server gets one start
        ' attempt followed by a fresh status query, and an unknown status is only reported.
        Select Case firebird.ServerRunning()

            Case clsFirebird.EnumServerStatus.notinstalled
                install = True

            Case clsFirebird.EnumServerStatus.Running
                info.Items.Add(My.Resources.FBInstall_Server_Running)

            Case clsFirebird.EnumServerStatus.Stopped
                info.Items.Add(My.Resources.FBInstall_Server_Running_Status_Stopped)

                'Try to restart the service
                '-----------------------------
                firebird.StartService()
                If firebird.ServerRunning = clsFirebird.EnumServerStatus.Stopped Then
                    info.Items.Add(My.Resources.FBInstall_Server_Restart_Failed)
                Else
                    info.Items.Add(My.Resources.FBInstall_Server_Restart)
                End If

            Case clsFirebird.EnumServerStatus.unknown
                info.Items.Add(My.Resources.FBInstall_Server_Check_Not_Possible)

        End Select

        ' Installation runs in this order: registry entries, then the service, then the start. No
        ' status query follows the start on this path.
        If install Then
            firebird.InstallRegistry()
            firebird.InstallService()
            firebird.StartService()

        End If


        ' The user check runs whatever the server status turned out to be, including after a
        ' failed restart or an unknown status.
        Select Case firebird.CheckZenneliaUser(True)
            Case clsFirebird.EnumUserStatus.added
                info.Items.Add(My.Resources.FBInstall_Zennelia_User_Created)
            Case clsFirebird.EnumUserStatus.exist
                info.Items.Add(My.Resources.FBInstall_Zennelia_User_Exists)
            Case clsFirebird.EnumUserStatus.none
                info.Items.Add(My.Resources.FBInstall_Zennelia_User_Not_Found)
            Case clsFirebird.EnumUserStatus.unknown
                info.Items.Add(My.Resources.FBInstall_Zennelia_User_Not_Checked)
        End Select

        info.Refresh()
        Return firebird


    End Function

    ''' <summary>
    ''' Zennelia Datenbank Alias lesen und zurückgeben
    ''' </summary>
    Public Function ServerGetAliasContent(ByVal aliasFileName As String) As String

        Dim aliasData() As String
        Dim txt As String = ""

        'Alias holen
        Try
            aliasData = IO.File.ReadAllLines(aliasFileName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try

        For Each line As String In aliasData
            ' Any line that contains '#' anywhere is skipped, and the name match here is
            ' case-sensitive. The first remaining match wins.
            If line.IndexOf("#") < 0 Then
                If line.IndexOf("FRILODATABASE") >= 0 Then
                    ' Takes everything after the first '=' and trims it, so 'FRILODATABASE =
                    ' C:\Data\db.fdb' yields 'C:\Data\db.fdb'. A line without '=' gives IndexOf -1
                    ' and therefore start 0, so the whole trimmed line is returned.
                    txt = line.Substring(line.IndexOf("=") + 1).Trim
                    Exit For
                End If

            End If
        Next

        ' An empty string comes back both after a read error and when no line matches.
        Return txt

    End Function

    Public Sub ServerSetAliasValue(ByVal AliasDBPath As String, ByVal AliasFilePath As String, ByVal value As String, ByVal infoBox As ListBox)

        Dim aliasData() As String


        'Alias holen
        '-----------------------
        Try
            aliasData = IO.File.ReadAllLines(AliasFilePath)
        Catch ex As Exception
            infoBox.Items.Add(ex.Message)
            Exit Sub
        End Try

        For i As Integer = 0 To aliasData.Length - 1
            ' Unlike ServerGetAliasContent, this match is case-insensitive and does not skip lines
            ' containing '#'. Only the first matching line is replaced, and if none matches, the
            ' file is written back unchanged.
            If aliasData(i).ToUpper.IndexOf("FRILODATABASE") >= 0 Then
                aliasData(i) = "FRILODATABASE=" & AliasDBPath.ToString
                Exit For

            End If
        Next
        '---------------------------------


        'Alias zurückschreiben
        '--------------------------------
        Try
            ' The whole file is rewritten from the array, so every other line stays exactly as
            ' read.
            IO.File.WriteAllLines(AliasFilePath, aliasData)
        Catch ex As Exception
            infoBox.Items.Add(ex.Message)
        End Try

    End Sub

    Friend Sub cmdShowNetworkInfoClick()
        Dim Docpath As String = ""
        Dim found As Boolean = False

        ' Search order is the network share (only when m_StatusZENNELIANet is set), then the
        ' Firebird install path, then the root of every CD drive. The first hit wins.
        If m_StatusZENNELIANet Then
            Docpath = Addpath("\\fileserver.example\organisation\Entwicklung\Dokumente", "ZENNELIADatabaseNetwork.PDF")
            If IO.File.Exists(Docpath) Then found = True
        End If

        'Im Firebird Path testen 
        If found = False Then
            Docpath = Addpath(GetFBInstallPath, "ZENNELIADatabaseNetwork.PDF")
            If IO.File.Exists(Docpath) Then found = True
        End If

        'Auf CD suchen.
        If found = False Then

            For Each d As DriveInfo In DriveInfo.GetDrives
                If d.DriveType = DriveType.CDRom Then
                    ' DriveInfo.Name ends with a backslash, so "E:\" gives
                    ' "E:\ZENNELIADatabaseNetwork.PDF".
                    Docpath = d.Name & "ZENNELIADatabaseNetwork.PDF"

                    If IO.File.Exists(Docpath) Then
                        found = True
                        Exit For
                    End If
                End If
            Next

        End If

        ' The first path found is started as a Process with the PDF as its file name. If no
        ' location had the file, the insert-disc message is shown instead.
        If found Then
            Dim pr As New Process
            pr.StartInfo.FileName = Docpath
            pr.Start()
        Else
            MsgBox(My.Resources.Docu_Not_Found_Insert_Disc)
        End If

    End Sub


End Module
