' The example's buttons for J17, J18 and J19.
Partial Public Class MainForm
    Private Sub AddParameterJobs()
    End Sub
End Class
