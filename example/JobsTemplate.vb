' The example's buttons for J1, J2, J3 and J22.
Partial Public Class MainForm
    Private Sub AddTemplateJobs()
    End Sub
End Class
