' The example's buttons for J6 and J7.
Partial Public Class MainForm
    Private Sub AddTextJobs()
    End Sub
End Class
