' Applies the shared style to this ribbon form and its dialog sub-forms, then sets the window size
' so its right edge sits just past the tab control.
Partial Friend Class frmDialogFull
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    Private Sub SetLayoutFullDialog()
        Style.SetStyleToControl(Me)
        Style.SetStyleToControl(m_frmAddServer)
        Style.SetStyleToControl(m_frmSQLScript)
        Style.SetStyleToControl(m_frmTextString)
        Style.SetStyleToControl(m_frmDeInstall)
        Style.SetStyleToControl(m_frmMessage)
        Style.SetStyleToControl(m_frmSaveRestore)
        Style.SetStyleToControl(m_frmLicenceManager)
        Style.SetStyleToControl(m_frmLicenceInstall)
        Style.SetStyleToControl(m_frmClientInstall)
        Style.SetStyleToControl(m_frmSaveRestore)


        ' The width simplifies to tbc.Left + tbc.Width + 5, so a tab control at Left 10 with Width
        ' 600 gives a form width of 615.
        Me.Width = Me.Width - (Me.Width - (tbc.Left + tbc.Width)) + 5
        Me.Height = 510
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub AvailableFunctionCheck()


    End Sub

End Class
