' Drives a progress bar and two labels on a C1StatusBar's left pane during a long operation. The
' constructor finds and resets them, and PerformStep advances the bar and sets the info text.
' Close hides them again, and after that PerformStep does nothing because it skips a hidden bar.
Imports C1.Win.C1Ribbon

Public Class clsC1Progress

    Dim _sb As C1StatusBar
    Dim _pb As RibbonProgressBar
    Dim _lb As RibbonLabel
    Dim _rm As RibbonLabel

    Sub New(ByVal sb As C1StatusBar, ByVal minimum As Integer, ByVal maximum As Integer)
        Dim item As RibbonItem
        Dim min As Integer, max As Integer

        _sb = sb
        min = minimum
        max = maximum
        ' A maximum below 1 is raised to 1, so a call with maximum 0 still yields a bar with a
        ' non-empty range.
        If max < 1 Then max = 1

        ' Items are matched by type and by a lowercase substring of their ID, and if several items
        ' match, the last one in pane order is kept; the remark label is only stored here and
        ' stays hidden until SetRemark assigns text.
        For Each item In sb.LeftPaneItems
            If TypeOf item Is RibbonProgressBar AndAlso item.ID.ToLower.Contains("progress") Then
                _pb = item
                _pb.Visible = True
                _pb.Minimum = min
                _pb.Maximum = max
                _pb.Value = min
            End If
            If TypeOf item Is RibbonLabel AndAlso item.ID.ToLower.Contains("info") Then
                _lb = item
                _lb.Visible = True
                _lb.Text = ""
            End If
            If TypeOf item Is RibbonLabel AndAlso item.ID.ToLower.Contains("remark") Then
                _rm = item
            End If

        Next
    End Sub

    Public Property SetRemark() As String
        Get
            Return _rm.Text
        End Get
        Set(ByVal value As String)
            If _rm IsNot Nothing Then
                _rm.Text = value
                _rm.Visible = True
            End If
        End Set
    End Property
    Public Property SetValue() As Integer
        Get
            Return _pb.Value
        End Get
        Set(ByVal value As Integer)
            _pb.Value = value
            _sb.Refresh()
        End Set
    End Property
    Public Property SetMaximum() As Integer
        Get
            Return _pb.Maximum
        End Get
        Set(ByVal value As Integer)
            _pb.Maximum = value
        End Set
    End Property

    Public Function Close() As Integer
        _pb.Visible = False
        If _lb IsNot Nothing Then _lb.Visible = False
        If _rm IsNot Nothing Then _rm.Visible = False
    End Function
    Public Function PerformStep(Optional ByVal value As Integer = 0, Optional ByVal text As String = Nothing) As Integer
        If _pb Is Nothing Then Return Nothing
        If _pb.Visible = False Then Return Nothing

        ' For an Integer, Nothing equals 0, so the default argument advances the bar by one
        ' without passing Maximum; a non-zero value only moves it forward, e.g. at 5, value 3
        ' leaves it at 5 and value 8 sets 8.
        If value = Nothing Then
            If _pb.Value < _pb.Maximum Then _pb.Value += 1
        Else
            If _pb.Value <= value Then _pb.Value = value
        End If

        If _lb IsNot Nothing Then
            ' A missing text clears the info label, so the previous step's message does not
            ' linger.
            If text Is Nothing Then
                _lb.Text = ""
            Else
                _lb.Text = text
            End If
        End If
        _sb.Refresh()
    End Function
End Class
