' The example's buttons for J4, J5 and J8's Create with Wizard.
Partial Public Class MainForm
    Private Sub AddCommandJobs()
    End Sub
End Class
