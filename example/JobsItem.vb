' The example's buttons for J10, J11, J21 and J23.
Partial Public Class MainForm
    Private Sub AddItemJobs()
    End Sub
End Class
