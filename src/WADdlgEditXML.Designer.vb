<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADdlgEditXML
    Inherits ui.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents pnlBottom As ui.Forms.Panel
    Friend WithEvents btnOK As ui.Forms.Button
    Friend WithEvents btnCancel As ui.Forms.Button
    Friend WithEvents txtXML As ui.Forms.TextBox
    Friend WithEvents pnlTop As ui.Forms.Panel
    Friend WithEvents txtTopName As ui.Forms.AccessibleLabel
    Friend WithEvents txtTopDescription As ui.Forms.AccessibleLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlBottom = New ui.Forms.Panel
        Me.btnOK = New ui.Forms.Button
        Me.btnCancel = New ui.Forms.Button
        Me.txtXML = New ui.Forms.TextBox
        Me.pnlTop = New ui.Forms.Panel
        Me.txtTopName = New ui.Forms.AccessibleLabel
        Me.txtTopDescription = New ui.Forms.AccessibleLabel
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(584, 42)
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Location = New System.Drawing.Point(386, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(482, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.txtTopName)
        Me.pnlTop.Controls.Add(Me.txtTopDescription)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(584, 56)
        '
        'txtTopName
        '
        Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTopName.Location = New System.Drawing.Point(20, 5)
        Me.txtTopName.Name = "txtTopName"
        Me.txtTopName.Size = New System.Drawing.Size(540, 20)
        Me.txtTopName.Text = "Edit XML"
        '
        'txtTopDescription
        '
        Me.txtTopDescription.Location = New System.Drawing.Point(40, 27)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(520, 22)
        Me.txtTopDescription.Text = "Edit the XML text. OK accepts well-formed XML only."
        '
        'txtXML
        '
        Me.txtXML.AcceptsReturn = True
        Me.txtXML.AcceptsTab = True
        Me.txtXML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtXML.Multiline = True
        Me.txtXML.Name = "txtXML"
        Me.txtXML.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtXML.WordWrap = False
        '
        'WADdlgEditXML
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(584, 402)
        Me.Controls.Add(Me.txtXML)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "WADdlgEditXML"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit XML"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
