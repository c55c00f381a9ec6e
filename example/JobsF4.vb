' The example's buttons for J13, J14, J15, J16 and J20.
Partial Public Class MainForm
    Private Sub AddF4Jobs()
    End Sub
End Class
