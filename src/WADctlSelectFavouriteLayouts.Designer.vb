Partial Class WADctlSelectFavouriteLayouts
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ctlSelectLayout = New WADctlSelectNewTemplate
        Me.SuspendLayout()
        '
        'ctlSelectLayout
        '
        Me.ctlSelectLayout.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlSelectLayout.Location = New System.Drawing.Point(0, 0)
        Me.ctlSelectLayout.Name = "ctlSelectLayout"
        Me.ctlSelectLayout.Size = New System.Drawing.Size(300, 200)
        Me.ctlSelectLayout.TabIndex = 0
        '
        'WADctlSelectFavouriteLayouts
        '
        Me.Controls.Add(Me.ctlSelectLayout)
        Me.Name = "WADctlSelectFavouriteLayouts"
        Me.Size = New System.Drawing.Size(300, 200)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ctlSelectLayout As WADctlSelectNewTemplate
End Class
