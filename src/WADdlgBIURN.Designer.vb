Partial Class WADdlgBIURN
    Inherits com.sap.bi.et.wad.ui.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnOK As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents rbnResource As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents rbnCommand As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents btnEditCommand As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnHelp As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents ctlCommandParameter As WADctlMDItemPropertiesTable
    Friend WithEvents txtMimeSelect As com.sap.bi.et.wad.WADStyleSheetServices.WADImgSelectBox
    Friend WithEvents txtURLDirect As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents txtCommand As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtTopName As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtTopDescription As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctTopLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents rbnURL As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents grpType As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents rbnMime As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents txtMime As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Friend WithEvents btnMimeSelect As com.sap.bi.et.wad.ui.Forms.Button

    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgBIURN))
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnHelp = New com.sap.bi.et.wad.ui.Forms.Button
        Me.rbnResource = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.rbnCommand = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.btnEditCommand = New com.sap.bi.et.wad.ui.Forms.Button
        Me.rbnURL = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.txtURLDirect = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.txtCommand = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.txtTopName = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.txtTopDescription = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.pctTopLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.grpType = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.rbnMime = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.txtMime = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.btnMimeSelect = New com.sap.bi.et.wad.ui.Forms.Button
        Me.pnlTop.SuspendLayout()
        Me.grpType.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.IsMouseDown = False
        Me.btnOK.Location = New System.Drawing.Point(485, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyle = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.IsMouseDown = False
        Me.btnCancel.Location = New System.Drawing.Point(588, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.btnHelp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnHelp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.IsMouseDown = False
        Me.btnHelp.Location = New System.Drawing.Point(15, 10)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 22)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyle = False
        Me.btnHelp.Visible = False
        '
        'rbnResource
        '
        Me.rbnResource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbnResource.Location = New System.Drawing.Point(15, 305)
        Me.rbnResource.Name = "rbnResource"
        Me.rbnResource.Size = New System.Drawing.Size(176, 24)
        Me.rbnResource.TabIndex = 6
        Me.rbnResource.Text = "BI-Resource (Image) "
        Me.rbnResource.Visible = False
        '
        'rbnCommand
        '
        Me.rbnCommand.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbnCommand.Location = New System.Drawing.Point(15, 245)
        Me.rbnCommand.Name = "rbnCommand"
        Me.rbnCommand.Size = New System.Drawing.Size(264, 24)
        Me.rbnCommand.TabIndex = 7
        Me.rbnCommand.Text = "Command"
        '
        'btnEditCommand
        '
        Me.btnEditCommand.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnEditCommand.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnEditCommand.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEditCommand.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditCommand.IsMouseDown = False
        Me.btnEditCommand.Location = New System.Drawing.Point(655, 275)
        Me.btnEditCommand.Name = "btnEditCommand"
        Me.btnEditCommand.Size = New System.Drawing.Size(30, 22)
        Me.btnEditCommand.TabIndex = 8
        Me.btnEditCommand.Text = "Edit Command"
        Me.btnEditCommand.UseVisualStyle = False
        '
        'rbnURL
        '
        Me.rbnURL.Checked = True
        Me.rbnURL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbnURL.Location = New System.Drawing.Point(15, 20)
        Me.rbnURL.Name = "rbnURL"
        Me.rbnURL.Size = New System.Drawing.Size(645, 25)
        Me.rbnURL.TabIndex = 9
        Me.rbnURL.TabStop = True
        Me.rbnURL.Text = "#Uniform Resource Locator (URL)"
        '
        'txtURLDirect
        '
        Me.txtURLDirect.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.txtURLDirect.Location = New System.Drawing.Point(35, 50)
        Me.txtURLDirect.Name = "txtURLDirect"
        Me.txtURLDirect.Size = New System.Drawing.Size(625, 20)
        Me.txtURLDirect.TabIndex = 10
        '
        'txtCommand
        '
        Me.txtCommand.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtCommand.Enabled = False
        Me.txtCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommand.Location = New System.Drawing.Point(15, 275)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(630, 20)
        Me.txtCommand.TabIndex = 13
        Me.txtCommand.Text = "txtCommand"
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.txtTopName)
        Me.pnlTop.Controls.Add(Me.txtTopDescription)
        Me.pnlTop.Controls.Add(Me.pctTopLogo)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(694, 70)
        Me.pnlTop.TabIndex = 0
        '
        'txtTopName
        '
        Me.txtTopName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopName.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopName.Location = New System.Drawing.Point(20, 5)
        Me.txtTopName.Name = "txtTopName"
        Me.txtTopName.Size = New System.Drawing.Size(615, 20)
        Me.txtTopName.TabIndex = 9100
        Me.txtTopName.TabStop = True
        Me.txtTopName.Text = "#Select Uniform Resource Identifier (URI)"
        '
        'txtTopDescription
        '
        Me.txtTopDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopDescription.Location = New System.Drawing.Point(40, 25)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(595, 45)
        Me.txtTopDescription.TabIndex = 9200
        Me.txtTopDescription.TabStop = True
        Me.txtTopDescription.Text = "#Type in the Uniform Resource Identifier for the resource. You can choose between" & _
            " Uniform Resource Locator and Mime Repository Resource."
        '
        'pctTopLogo
        '
        Me.pctTopLogo.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.pctTopLogo.BackColor = System.Drawing.Color.Transparent
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(641, 14)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 0
        Me.pctTopLogo.TabStop = False
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.rbnURL)
        Me.grpType.Controls.Add(Me.rbnMime)
        Me.grpType.Controls.Add(Me.txtURLDirect)
        Me.grpType.Controls.Add(Me.txtMime)
        Me.grpType.Controls.Add(Me.btnMimeSelect)
        Me.grpType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpType.Location = New System.Drawing.Point(10, 80)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(670, 140)
        Me.grpType.TabIndex = 14
        Me.grpType.TabStop = False
        Me.grpType.Text = "#Identifier Type"
        '
        'rbnMime
        '
        Me.rbnMime.Checked = True
        Me.rbnMime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbnMime.Location = New System.Drawing.Point(15, 80)
        Me.rbnMime.Name = "rbnMime"
        Me.rbnMime.Size = New System.Drawing.Size(645, 25)
        Me.rbnMime.TabIndex = 9
        Me.rbnMime.TabStop = True
        Me.rbnMime.Text = "#Mime Repository Resource"
        '
        'txtMime
        '
        Me.txtMime.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.txtMime.InitReg = ""
        Me.txtMime.Location = New System.Drawing.Point(35, 110)
        Me.txtMime.Name = "txtMime"
        Me.txtMime.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.ReadOnly
        Me.txtMime.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.NoRestriction
        Me.txtMime.Size = New System.Drawing.Size(590, 20)
        Me.txtMime.TabIndex = 10
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = (((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.btnHelp)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Location = New System.Drawing.Point(-1, 305)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(700, 55)
        Me.pnlBottom.TabIndex = 30
        '
        'btnMimeSelect
        '
        Me.btnMimeSelect.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnMimeSelect.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnMimeSelect.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnMimeSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMimeSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMimeSelect.IsMouseDown = False
        Me.btnMimeSelect.Location = New System.Drawing.Point(630, 110)
        Me.btnMimeSelect.Name = "btnMimeSelect"
        Me.btnMimeSelect.Size = New System.Drawing.Size(30, 22)
        Me.btnMimeSelect.TabIndex = 1
        Me.btnMimeSelect.Text = "..."
        Me.btnMimeSelect.UseVisualStyle = False
        '
        'WADdlgBIURN
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(692, 351)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.txtCommand)
        Me.Controls.Add(Me.btnEditCommand)
        Me.Controls.Add(Me.rbnCommand)
        Me.Controls.Add(Me.rbnResource)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WADdlgBIURN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "#Uniform Resource Identifier Selector"
        Me.pnlTop.ResumeLayout(False)
        Me.grpType.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
