''' <summary>
''' Pairs a display text with an integer index and an optional string tag for list entries. ToString
''' returns the text, so a list control shows it, and tag stays Nothing until it is set.
''' </summary>
Friend Class clsComboObject
    Private _text As String
    Private _tag As String
    Private _index As Integer

    Sub New(ByVal text As String, ByVal index As Integer)
        _text = text
        _index = index
    End Sub
    Public Property text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    Public Property tag() As String
        Get
            Return _tag
        End Get
        Set(ByVal value As String)
            _tag = value
        End Set
    End Property
    Public Property index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return _text
    End Function
End Class
