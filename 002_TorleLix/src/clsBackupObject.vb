''' <summary>
''' Describes one backup folder, accepted only if a given check file exists in it. The constructor
''' strips one trailing backslash and takes the last path segment as the display text, which
''' ToString and description return. It sets reference to True when CheckPathType reports a network
''' or removable drive. When the check file is missing, the description stays Nothing, the folder
''' path stays unset, and BackupName also gives Nothing.
''' </summary>
Friend Class clsBackupObject
    Dim _description As String
    Dim _folderpath As String
    Dim _reference As Boolean
    Sub New(ByVal path As String, ByVal checkfile As String)
        'checkfile wird auf Existenz überprüft
        Dim cleanpath As String
        Dim sArr() As String

        'path bereinigen (\ am Ende)
        cleanpath = path
        If cleanpath.EndsWith("\") Then
            ' For example, "D:\Backup\" becomes "D:\Backup"; only one trailing backslash is
            ' removed.
            cleanpath = path.Substring(0, cleanpath.Length - 1)
        End If

        If Not IO.File.Exists(IO.Path.Combine(cleanpath, checkfile)) Then
            _description = Nothing
        Else
            If path.StartsWith("\\") Then
                sArr = cleanpath.Substring(1).Split(New Char() {"\"c, "/"c})
            Else
                sArr = cleanpath.Split(New Char() {"\"c, "/"c})
            End If
            ' The last segment becomes the display name; for example, "D:\Backup\Set1" gives
            ' "Set1".
            _description = sArr(sArr.Length - 1)
            _folderpath = cleanpath
            Select Case CheckPathType(path)
                Case IO.DriveType.Network, IO.DriveType.Removable
                    _reference = True
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Computed again from folderPath rather than taken from description, so the two can differ
    ''' once either is changed through its setter. Split always returns at least one element, so the
    ''' last segment is always read.
    ''' </summary>
    ReadOnly Property BackupName() As String
        Get
            If String.IsNullOrEmpty(_description) Then
                Return Nothing
            End If

            Dim aPath() As String = Nothing

            aPath = _folderpath.Split(New Char() {"\"c, "/"c})
            If aPath.Length > 0 Then
                Return aPath(aPath.Length - 1)
            End If
            Return Nothing
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _description
    End Function

    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property folderPath() As String
        Get
            Return _folderpath
        End Get
        Set(ByVal value As String)
            _folderpath = value
        End Set
    End Property

    Public Property reference() As Boolean
        Get
            Return _reference
        End Get
        Set(ByVal value As Boolean)
            _reference = value
        End Set
    End Property
End Class
