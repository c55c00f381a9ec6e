<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADdlgPatternDPChoice
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtTopName As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtTopDescription As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctTopLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents grpType As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents rbtQueryView As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents rbtQuery As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents rbtInfoProvider As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents GroupBox1 As com.sap.bi.et.wad.ui.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgPatternDPChoice))
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.txtTopName = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.txtTopDescription = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.pctTopLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox()
        Me.grpType = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.rbtQueryView = New com.sap.bi.et.wad.ui.Forms.RadioButton()
        Me.rbtQuery = New com.sap.bi.et.wad.ui.Forms.RadioButton()
        Me.rbtInfoProvider = New com.sap.bi.et.wad.ui.Forms.RadioButton()
        Me.GroupBox1 = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.pnlTop.SuspendLayout()
        Me.grpType.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.txtTopName)
        Me.pnlTop.Controls.Add(Me.txtTopDescription)
        Me.pnlTop.Controls.Add(Me.pctTopLogo)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(696, 70)
        Me.pnlTop.TabIndex = 0
        '
        'txtTopName
        '
        Me.txtTopName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopName.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopName.Location = New System.Drawing.Point(20, 5)
        Me.txtTopName.Name = "txtTopName"
        Me.txtTopName.Size = New System.Drawing.Size(612, 20)
        Me.txtTopName.TabIndex = 1
        Me.txtTopName.TabStop = True
        Me.txtTopName.Text = "Choose Data Provider"
        '
        'txtTopDescription
        '
        Me.txtTopDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopDescription.Location = New System.Drawing.Point(40, 25)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(595, 45)
        Me.txtTopDescription.TabIndex = 2
        Me.txtTopDescription.TabStop = True
        Me.txtTopDescription.Text = "Select the data provider you want to use."
        '
        'pctTopLogo
        '
        Me.pctTopLogo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.pctTopLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(643, 14)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 0
        Me.pctTopLogo.TabStop = False
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.rbtQueryView)
        Me.grpType.Controls.Add(Me.rbtQuery)
        Me.grpType.Controls.Add(Me.rbtInfoProvider)
        Me.grpType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpType.Location = New System.Drawing.Point(10, 80)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(670, 120)
        Me.grpType.TabIndex = 1
        Me.grpType.TabStop = False
        Me.grpType.Text = "Type"
        '
        'rbtQueryView
        '
        Me.rbtQueryView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtQueryView.Location = New System.Drawing.Point(20, 20)
        Me.rbtQueryView.Name = "rbtQueryView"
        Me.rbtQueryView.TabIndex = 0
        Me.rbtQueryView.Text = "Query View"
        '
        'rbtQuery
        '
        Me.rbtQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtQuery.Location = New System.Drawing.Point(20, 50)
        Me.rbtQuery.Name = "rbtQuery"
        Me.rbtQuery.TabIndex = 0
        Me.rbtQuery.Text = "Query"
        '
        'rbtInfoProvider
        '
        Me.rbtInfoProvider.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtInfoProvider.Location = New System.Drawing.Point(20, 80)
        Me.rbtInfoProvider.Name = "rbtInfoProvider"
        Me.rbtInfoProvider.TabIndex = 0
        Me.rbtInfoProvider.Text = "Info Provider"
        '
        'GroupBox1
        '
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(10, 210)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(670, 90)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Properties"
        '
        'WADdlgPatternDPChoice
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(692, 351)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WADdlgPatternDPChoice"
        Me.Text = "Data Provider"
        Me.pnlTop.ResumeLayout(False)
        Me.grpType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
