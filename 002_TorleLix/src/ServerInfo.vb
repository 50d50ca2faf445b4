' Holds the connection and path settings of one Firebird server and copies them to and from a
' registry key under HKEY_LOCAL_MACHINE. The constructor fixes ServerKey, the last segment of the
' key path shared by SetRegistry and GetRegistry, so each instance reads and writes exactly one
' subkey. SetRegistry deletes and recreates that key, then stores every field as a string value.
' GetRegistry reads the values back through ValueFromReg, using the field defaults as fallbacks.
' SetDataDefaults and SetLocalServerDefaults fill groups of fields before a write or after an
' incomplete read.
Imports Microsoft.Win32
Class ServerInfo

    Public name As String = ""
    Public publicName As String = ""
    Public user As String = "zenneliaSTD"
    Public pw As String = "<FIREBIRD_PASSWORD>"
    ''' <summary>
    ''' Kept as 0 or 1; SetRegistry stores it as the string "0" or "1" and GetRegistry turns it back
    ''' into a number with CInt.
    ''' </summary>
    Public useAlias As Integer = 1                'ist neue Datenbank ein Alias
    Public dbDataFile As String = Nothing         'Pfad zur Firebird-Datei. False-> wird aus Alias gelesen
    Public aliasName As String = "FRILODATABASE"
    Public enableAlias As Integer = 0             'Aliasverwaltung wird mit Config erledigt
    Public projectFolderPath As String = Nothing  'Pfad zum Projektordner
    Public localComputer As Integer = 0           'Server läuft auf lokalem Computer
    ''' <summary>
    ''' GetRegistry falls back to the same mC_FB_DefaultPort value, so a missing port value reads
    ''' back as this default.
    ''' </summary>
    Public fireBirdPort As Integer = mC_FB_DefaultPort 'Standardwert
    'InstallKey
    Public ServerKey As String
    Public ZenneliaServer As Integer = 0               'kennzeichnet, ob der Firebirdserver von Zennelia installiert wurde

    ''' <summary>
    ''' New() or New(False) works on the "Server" subkey; New(True) works on "ServerLocal", so both
    ''' server entries can coexist.
    ''' </summary>
    Sub New(Optional ByVal serverOnly As Boolean = False)
        If serverOnly Then
            ServerKey = "ServerLocal"
        Else
            ServerKey = "Server"
        End If
    End Sub
    ''' <summary>
    ''' Overwrites both paths together; GetRegistry calls this when either of them is missing.
    ''' </summary>
    Sub SetDataDefaults()
        projectFolderPath = GetProjectFolderDefaultPath()
        dbDataFile = GetFBDataBaseDefaultFile()
    End Sub

    ''' <summary>
    ''' Changes only name, localComputer and useAlias; all other fields, including the port and
    ''' paths, keep their current values.
    ''' </summary>
    Sub SetLocalServerDefaults()
        name = "localhost"
        localComputer = 1
        useAlias = 0
    End Sub

    ''' <summary>
    ''' Returns 0 when every value was written, otherwise minus the number of failed values; for
    ''' example, two failed writes give -2. A result of -1 comes either from the key creation
    ''' failing or from exactly one failed value.
    ''' </summary>
    Public Function SetRegistry() As Integer

        Dim Keyname As String
        Dim infoline As String
        Dim errors As Integer = 0

        ' Returns before touching the registry when m_PathProgram is not set; the result is then
        ' the function's default, 0.
        If m_PathProgram Is Nothing Then Exit Function

        Keyname = "Software\Valsatec + Beldevan GmbH\Globals\" & ServerKey   'Globals
        Try
            ' Deleting first removes values left over from an earlier write, so anything skipped
            ' below, such as an empty alias, is absent afterwards. DeleteSubKey throws when the
            ' key does not exist or has subkeys; that is swallowed here.
            Registry.LocalMachine.DeleteSubKey(Keyname)
        Catch ex As Exception
        End Try
        'Softwarehaus an oberster Stelle
        Try
            ' Only creates the key and closes it again at once; the values are written afterwards
            ' through the static Registry.SetValue.
            Using Registry.LocalMachine.CreateSubKey(Keyname)
            End Using
            ' Registry.SetValue needs the full key name beginning with the root key, unlike the
            ' CreateSubKey call above.
            Keyname = "HKEY_LOCAL_MACHINE\" & Keyname
        Catch ex As Exception
            MsgBox("Fehler beim Anlegen des Registry-Eintrags für den Server.")
            SetRegistry = -1
            Exit Function
        End Try

        'Name
        infoline = "Name"
        Try
            Registry.SetValue(Keyname, infoline, name)
        Catch ex As Exception
            MsgBox("Der Servername <" & name & "> wurde nicht gesetzt.")
            errors += 1
        End Try

        'User
        infoline = "User"
        Try
            Registry.SetValue(Keyname, infoline, user)
        Catch ex As Exception
            MsgBox("Der Username <" & user & "> wurde nicht gesetzt.")
            errors += 1
        End Try

        'Password
        infoline = "PLZ"
        Try
            ' Stored under the value name "PLZ", which GetRegistry reads back.
            Registry.SetValue(Keyname, infoline, pw)
        Catch ex As Exception
            MsgBox("Das Passwort <" & pw & "> wurde nicht gesetzt.")
            errors += 1
        End Try

        'Datenbankpfad (nur, wenn keine Instanz vorliegt)
        infoline = "databasePath"
        ' An empty path is skipped, so the value is missing from the freshly created key;
        ' GetRegistry then reads Nothing and SetDataDefaults refills both paths.
        If (dbDataFile.Length > 0) Then
            Try
                Registry.SetValue(Keyname, infoline, dbDataFile)
            Catch ex As Exception
                MsgBox("Der Datenbankpfad für die Datenbank <" & dbDataFile & "> wurde nicht gesetzt." & vbCrLf & ex.Message)
                errors += 1
            End Try
        End If

        'Projektordnerpfad
        infoline = "projectFolderPath"
        If (projectFolderPath.Length > 0) Then
            Try
                Registry.SetValue(Keyname, infoline, projectFolderPath)
            Catch ex As Exception
                MsgBox("Der Ablagepfad für die Projekte <" & projectFolderPath & "> wurde nicht gesetzt." & vbCrLf & ex.Message)
                errors += 1
            End Try
        End If

        'Datenbankalias
        infoline = "databaseAlias"
        ' When skipped, GetRegistry later falls back to "FRILODATABASE".
        If (aliasName.Length > 0) Then
            Try
                Registry.SetValue(Keyname, infoline, aliasName)
            Catch ex As Exception
                MsgBox("Der Zugriffsname (Alias) für die Datenbank <" & aliasName & "> wurde nicht gesetzt.")
                errors += 1
            End Try
        End If

        'useAlias
        infoline = "useAlias"
        Try
            ' Integer settings are written as strings, and GetRegistry converts them back with
            ' CInt.
            Registry.SetValue(Keyname, infoline, CStr(useAlias))
        Catch ex As Exception
            MsgBox("Das Einstellung für die Verwendung eines Pseudonyms (Alias) wurde nicht gesetzt.")
            errors += 1
        End Try

        'enableAlias
        infoline = "enableAlias"
        Try
            Registry.SetValue(Keyname, infoline, CStr(enableAlias))
        Catch ex As Exception
            MsgBox("Das Einstellung für zur Veränderung eines Pseudonyms (Alias) wurde nicht gesetzt.")
            errors += 1
        End Try

        'Computer ist der Server ja/nein
        infoline = "localComputer"
        Try
            Registry.SetValue(Keyname, infoline, CStr(localComputer))
        Catch ex As Exception
            MsgBox("Der Computertyp (lokal oder Netz) wurde nicht gesetzt.")
            errors += 1
        End Try

        'Firebird-Port
        infoline = "FirebirdPort"
        Try
            Registry.SetValue(Keyname, infoline, CStr(fireBirdPort))
        Catch ex As Exception
            MsgBox("Der Wert des Firebird-Port wurde nicht gesetzt.")
            errors += 1
        End Try

        'Zennelia-Server ja/nein
        infoline = "ZenneliaServer"
        Try
            Registry.SetValue(Keyname, infoline, CStr(ZenneliaServer))
        Catch ex As Exception
            MsgBox("Der Zennelia-Status des Firebird-Servers wurde nicht gesetzt.")
            errors += 1
        End Try

        If errors > 0 Then
            Return -errors
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' A missing name gives Nothing, which the callers take as "no server stored"; every other
    ''' missing value falls back to the same default as its field. A stored number that is not
    ''' numeric makes CInt throw.
    ''' </summary>
    Sub GetRegistry()

        Dim Keyname As String

        ' This is the same subkey path that SetRegistry builds, but without the hive prefix.
        Keyname = "Software\Valsatec + Beldevan GmbH\Globals\" & ServerKey

        name = ValueFromReg(Keyname, "Name", Nothing)
        user = ValueFromReg(Keyname, "User", "zenneliaSTD")
        pw = ValueFromReg(Keyname, "PLZ", "<FIREBIRD_PASSWORD>")
        dbDataFile = ValueFromReg(Keyname, "databasePath", Nothing)
        projectFolderPath = ValueFromReg(Keyname, "projectFolderPath", Nothing)
        aliasName = ValueFromReg(Keyname, "databaseAlias", "FRILODATABASE")
        ' CInt parses the stored string; for a missing value the default "0" yields 0.
        useAlias = CInt(ValueFromReg(Keyname, "useAlias", CStr(0)))
        enableAlias = CInt(ValueFromReg(Keyname, "enableAlias", CStr(0)))
        localComputer = CInt(ValueFromReg(Keyname, "localComputer", CStr(0)))
        fireBirdPort = CInt(ValueFromReg(Keyname, "FirebirdPort", CStr(mC_FB_DefaultPort)))
        ZenneliaServer = CInt(ValueFromReg(Keyname, "ZenneliaServer", CStr(0)))
        'Wenn keine Datenbankpfade vorliegen, Defaultwerte anlegen (wenn alter Server.mdb Eintrag o.ä.)
        If projectFolderPath Is Nothing Or dbDataFile Is Nothing Then
            SetDataDefaults()
        End If

    End Sub

    ''' <summary>
    ''' Passes "???" as the lookup default. It returns def when the lookup throws, gives Nothing, or
    ''' gives "???", so a value stored literally as "???" is also read as missing.
    ''' </summary>
    Private Function ValueFromReg(ByVal key As String, ByVal name As String, ByVal def As String) As String
        Dim ret As String
        Try
            ret = GetRegValueLM(key, name, "???")
        Catch ex As Exception
            Return def
        End Try
        If ret Is Nothing Then
            Return def
        End If
        If ret = "???" Then
            Return def
        End If
        Return ret
    End Function

End Class
