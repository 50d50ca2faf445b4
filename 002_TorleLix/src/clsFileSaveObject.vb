''' <summary>
''' Describes one file by its name and by a location category. The constructor resolves the folder
''' through GetFileLocation, joins it with the file name into fullPath, and records whether the file
''' exists at that moment. Changing filename or location later does not recompute fullPath or the
''' exist flag. The default Exist property returns the stored flag, and setting it with check True
''' reads the file system again.
''' </summary>
Friend Class clsFileSaveObject
    Private _filename As String
    Private _location As eFilesLocation
    Private _fullpath As String
    Private _description As String
    Private _exist As Boolean
    Private _symbolicName As String

    Sub New(ByVal filename As String, ByVal location As eFilesLocation, ByVal symbolicName As String)
        _symbolicName = symbolicName
        _filename = filename
        _location = location
        ' For location none, GetFileLocation gives Nothing, and Path.Combine throws on a null
        ' argument.
        _fullpath = IO.Path.Combine(GetFileLocation, filename)
        If IO.File.Exists(_fullpath) Then
            _exist = True
        Else
            _exist = False
        End If
    End Sub

    ''' <summary>
    ''' Default indexed property, so obj(True) = x re-tests the file and ignores x, while obj(False)
    ''' = x stores x. The getter ignores its argument.
    ''' </summary>
    Public Default Property Exist(ByVal check As Boolean) As Boolean
        Get
            Return _exist
        End Get
        Set(ByVal value As Boolean)
            If check Then
                _exist = True
                If check Then
                    If Not IO.File.Exists(_fullpath) Then
                        _exist = False
                    End If
                End If
            Else
                _exist = value
            End If
        End Set
    End Property

    Public Property symbolicName() As String
        Get
            Return _symbolicName
        End Get
        Set(ByVal value As String)
            _symbolicName = value
        End Set
    End Property

    Public Property filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property

    Public Property fullPath() As String
        Get
            Return _fullpath
        End Get
        Set(ByVal value As String)
            _fullpath = value
        End Set
    End Property

    Public Property location() As eFilesLocation
        Get
            Return _location
        End Get
        Set(ByVal value As eFilesLocation)
            _location = value
        End Set
    End Property

    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    ''' <summary>
    ''' Maps each location to its path helper: data calls GetDataPath(True) and program calls
    ''' GetProgramPath(False). None and any unlisted value give Nothing.
    ''' </summary>
    ReadOnly Property GetFileLocation() As String
        Get
            Select Case _location
                Case eFilesLocation.base
                    Return GetBasePathLM()
                Case eFilesLocation.baseCU
                    Return GetBasePathCU()
                Case eFilesLocation.tmp
                    Return GetTempPathLM()
                Case eFilesLocation.tmpCU
                    Return GetTempPathCU()
                Case eFilesLocation.user
                    Return GetUserPathLM()
                Case eFilesLocation.userCU
                    Return GetUserPathCU()
                Case eFilesLocation.data
                    Return GetDataPath(True)
                Case eFilesLocation.program
                    Return GetProgramPath(False)
                Case eFilesLocation.none
                    Return Nothing
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Lists and combo boxes show the symbolic name rather than the file name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _symbolicName
    End Function
End Class
