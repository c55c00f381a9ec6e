Partial Class WADctlEditViewTemplateWizard
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    'Note: This method is required by the Windows Form Designer.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnBack As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnNext As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnValidate As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnFinish As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents pnlHost As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlBorder As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents btnSave As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Public WithEvents CONFIGURABLEPANE As WADctlValuesConfigurable
    Friend WithEvents pctTopLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents pnlObjectInfo As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtObjectInfo As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtObjectLongText As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADctlEditViewTemplateWizard))
        Me.btnBack = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.CONFIGURABLEPANE = New WADctlValuesConfigurable()
        Me.btnNext = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnValidate = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnFinish = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.pnlHost = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pctTopLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox()
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.btnSave = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.pnlBorder = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlObjectInfo = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.txtObjectInfo = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.txtObjectLongText = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.pnlHost.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlObjectInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnBack.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(395, 10)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(90, 22)
        Me.btnBack.TabIndex = 32
        Me.btnBack.Text = "< &Back"
        Me.btnBack.UseVisualStyle = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(595, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 35
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'CONFIGURABLEPANE
        '
        Me.CONFIGURABLEPANE.AutoScroll = True
        Me.CONFIGURABLEPANE.BackColor = System.Drawing.SystemColors.Window
        Me.CONFIGURABLEPANE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CONFIGURABLEPANE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CONFIGURABLEPANE.Location = New System.Drawing.Point(0, 0)
        Me.CONFIGURABLEPANE.Name = "CONFIGURABLEPANE"
        Me.CONFIGURABLEPANE.Size = New System.Drawing.Size(698, 480)
        Me.CONFIGURABLEPANE.TabIndex = 0
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnNext.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.Location = New System.Drawing.Point(495, 10)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(90, 22)
        Me.btnNext.TabIndex = 30
        Me.btnNext.Text = "&Next >"
        Me.btnNext.UseVisualStyle = False
        '
        'btnValidate
        '
        Me.btnValidate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnValidate.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnValidate.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnValidate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnValidate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnValidate.Location = New System.Drawing.Point(15, 10)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(90, 22)
        Me.btnValidate.TabIndex = 30
        Me.btnValidate.Text = "Validate"
        Me.ToolTip1.SetToolTip(Me.btnValidate, "Validate")
        Me.btnValidate.UseVisualStyle = False
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnFinish.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFinish.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinish.Location = New System.Drawing.Point(495, 10)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(90, 22)
        Me.btnFinish.TabIndex = 32
        Me.btnFinish.Text = "&Finish"
        Me.ToolTip1.SetToolTip(Me.btnFinish, "Go to first page and start a new Wizard run")
        Me.btnFinish.UseVisualStyle = False
        Me.btnFinish.Visible = False
        '
        'pnlHost
        '
        Me.pnlHost.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHost.BackColor = System.Drawing.SystemColors.Window
        Me.pnlHost.Controls.Add(Me.CONFIGURABLEPANE)
        Me.pnlHost.Location = New System.Drawing.Point(0, 72)
        Me.pnlHost.Name = "pnlHost"
        Me.pnlHost.Size = New System.Drawing.Size(698, 480)
        Me.pnlHost.TabIndex = 12
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.pnlObjectInfo)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(701, 71)
        Me.pnlTop.TabIndex = 4
        '
        'pctTopLogo
        '
        Me.pctTopLogo.BackColor = System.Drawing.Color.Transparent
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(10, 10)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 5
        Me.pctTopLogo.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.btnBack)
        Me.pnlBottom.Controls.Add(Me.btnNext)
        Me.pnlBottom.Controls.Add(Me.btnFinish)
        Me.pnlBottom.Controls.Add(Me.btnValidate)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnSave)
        Me.pnlBottom.Location = New System.Drawing.Point(-1, 555)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(701, 45)
        Me.pnlBottom.TabIndex = 8
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnSave.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(295, 10)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 22)
        Me.btnSave.TabIndex = 34
        Me.btnSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Save the Pattern")
        Me.btnSave.UseVisualStyle = False
        '
        'pnlBorder
        '
        Me.pnlBorder.BackColor = System.Drawing.Color.Maroon
        Me.pnlBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBorder.Location = New System.Drawing.Point(0, 597)
        Me.pnlBorder.Name = "pnlBorder"
        Me.pnlBorder.Size = New System.Drawing.Size(698, 1)
        Me.pnlBorder.TabIndex = 88
        '
        'pnlObjectInfo
        '
        Me.pnlObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectInfo)
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectLongText)
        Me.pnlObjectInfo.Controls.Add(Me.pctTopLogo)
        Me.pnlObjectInfo.Location = New System.Drawing.Point(10, 0)
        Me.pnlObjectInfo.Name = "pnlObjectInfo"
        Me.pnlObjectInfo.Size = New System.Drawing.Size(685, 75)
        Me.pnlObjectInfo.TabIndex = 20
        '
        'txtObjectInfo
        '
        Me.txtObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectInfo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtObjectInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectInfo.ImeMode = System.Windows.Forms.ImeMode.AlphaFull
        Me.txtObjectInfo.Location = New System.Drawing.Point(60, 5)
        Me.txtObjectInfo.Name = "txtObjectInfo"
        Me.txtObjectInfo.Size = New System.Drawing.Size(615, 20)
        Me.txtObjectInfo.TabIndex = 50010
        Me.txtObjectInfo.TabStop = True
        Me.txtObjectInfo.Text = "Object Description (gy h)"
        Me.txtObjectInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObjectLongText
        '
        Me.txtObjectLongText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectLongText.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectLongText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtObjectLongText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectLongText.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtObjectLongText.Location = New System.Drawing.Point(60, 25)
        Me.txtObjectLongText.Name = "txtObjectLongText"
        Me.txtObjectLongText.Size = New System.Drawing.Size(615, 45)
        Me.txtObjectLongText.TabIndex = 50020
        Me.txtObjectLongText.TabStop = True
        Me.txtObjectLongText.Text = "Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text ... "
        Me.txtObjectLongText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WADctlEditViewTemplateWizard
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlHost)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBorder)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WADctlEditViewTemplateWizard"
        Me.Size = New System.Drawing.Size(698, 598)
        Me.pnlHost.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlObjectInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
