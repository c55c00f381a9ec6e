''' <summary>
''' Class whose only shown code is a constructor that calls InitializeComponent.
''' </summary>
Public Class WADdlgPatternDPChoice

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
