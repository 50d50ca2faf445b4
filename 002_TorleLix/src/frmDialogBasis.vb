''' <summary>
''' Starts a one-shot 100 ms timer when the form loads, so that the first tick runs
''' Basis.BasicInstallation with messageBox and 1 only after loading has finished; the exit button
''' closes the form.
''' </summary>
Friend Class frmDialogBasis

    Private Sub frmDialogBasis_Activated(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub frmDialogBasis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TimerInstallationStart.Interval = 100
        TimerInstallationStart.Enabled = True
        TimerInstallationStart.Start()

    End Sub

    Private Sub TimerInstallationStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerInstallationStart.Tick
        ' The timer is switched off before the installation call, so that the call runs once
        ' rather than on every tick.
        TimerInstallationStart.Enabled = False
        TimerInstallationStart.Stop()

        Basis.BasicInstallation(messageBox, 1)

    End Sub


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Me.Close()

    End Sub
End Class
