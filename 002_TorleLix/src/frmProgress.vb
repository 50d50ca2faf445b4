''' <summary>
''' A progress window whose action label repaints at once on each text change, so new text shows
''' during work. Activated and Load do nothing.
''' </summary>
Friend Class frmProgress

  Private Sub lbAction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAction.TextChanged
    lbAction.Refresh()
  End Sub

  Private Sub frmProgress_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

  End Sub

  Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  End Sub
End Class
