''' <summary>
''' Bundles a Process with a message string. The process field starts as a new, unstarted Process
''' that callers can configure or replace, and message stays Nothing until it is set.
''' </summary>
Friend Class clsMyProcess
    Private _process As New Process
    Private _message As String

    Public Property process() As Process
        Get
            Return _process
        End Get
        Set(ByVal value As Process)
            _process = value
        End Set
    End Property

    Public Property message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property
End Class
