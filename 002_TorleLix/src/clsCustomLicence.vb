''' <summary>
''' Holds licence data for one program key. The key is fixed at construction and read-only; version,
''' controller, purchase date and two integer check values are set afterwards. Every property only
''' stores and returns its value, without any validation or cross-checking.
''' </summary>
Friend Class clsCustomLicence

    Private _key As Integer
    Private _version As String
    Private _purchaseDate As String
    Private _controller As String
    Private _check1 As Integer
    Private _check2 As Integer

    Sub New(ByVal prgkey As Integer)
        _key = prgkey
        _version = Nothing
        _purchaseDate = Nothing
        _controller = Nothing
        ' Assigning Nothing to an Integer stores 0, so both check values start at 0, while the
        ' three strings start as Nothing.
        _check1 = Nothing
        _check2 = Nothing
    End Sub
    Public ReadOnly Property Programkey() As Integer
        Get
            Return _key
        End Get

    End Property
    Public Property ProgramVersion() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property
    Public Property ProgramController() As String
        Get
            Return _controller
        End Get
        Set(ByVal value As String)
            _controller = value
        End Set
    End Property
    Public Property ProgramPurchaseDate() As String
        Get
            Return _purchaseDate
        End Get
        Set(ByVal value As String)
            _purchaseDate = value
        End Set
    End Property
    Public Property ProgramCheck1() As Integer
        Get
            Return _check1
        End Get
        Set(ByVal value As Integer)
            _check1 = value
        End Set
    End Property
    Public Property ProgramCheck2() As Integer
        Get
            Return _check2
        End Get
        Set(ByVal value As Integer)
            _check2 = value
        End Set
    End Property
End Class
