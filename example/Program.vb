' The example program: does the designer's part for the library's jobs (see README.md).
Public Module Program
    <STAThread()> _
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New MainForm())
    End Sub
End Module
