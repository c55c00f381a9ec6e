Partial Public Class WADCWControl
    Inherits WADCWControlBase

#Region "windows form designer stuff"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Dispose is overridden to clean up your control
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'The designer needs this, otherwise it creates a component window and can end really ugly!
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        '
        'CWControl
        '
        Me.Text = "CWControl"


    End Sub

#End Region
End Class
