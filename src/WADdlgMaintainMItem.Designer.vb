Imports com.sap.bi.et.wad.ui.Forms

Partial Public Class WADdlgMaintainMItem

    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnBack As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents ctlMDItemParameter As WADctlMDItemPropertiesTable
    Friend WithEvents txtItemDescription As TextBox
    Friend WithEvents pnlTop As Panel
    Friend WithEvents pctTopLogo As PictureBox
    Friend WithEvents txtTopName As AccessibleLabel
    Friend WithEvents txtTopDescription As AccessibleLabel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents pnlContent As Panel
    Friend WithEvents lblItemTechnicalName As Label
    Friend WithEvents txtItemName As AccessibleLabel
    Friend WithEvents lblItemDescription As Label
    Friend WithEvents lblItemType As Label
    Friend WithEvents txtItemType As AccessibleLabel

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgMaintainMItem))
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnBack = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnHelp = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.ctlMDItemParameter = New WADctlMDItemPropertiesTable()
        Me.txtItemDescription = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pctTopLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox()
        Me.txtTopName = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.txtTopDescription = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.Panel2 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.lblItemTechnicalName = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.txtItemName = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.lblItemType = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.txtItemType = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.lblItemDescription = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.pnlContent = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(488, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Next"
        Me.btnOK.UseVisualStyle = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(588, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnBack.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(388, 10)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(90, 22)
        Me.btnBack.TabIndex = 3
        Me.btnBack.Text = "Back"
        Me.btnBack.UseVisualStyle = False
        '
        'btnHelp
        '
        Me.btnHelp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnHelp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(15, 10)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 22)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyle = False
        Me.btnHelp.Visible = False
        '
        'ctlMDItemParameter
        '
        Me.ctlMDItemParameter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlMDItemParameter.AutoScroll = True
        Me.ctlMDItemParameter.BackColor = System.Drawing.Color.White
        Me.ctlMDItemParameter.Location = New System.Drawing.Point(-1, 30)
        Me.ctlMDItemParameter.MDItemNode = Nothing
        Me.ctlMDItemParameter.Name = "ctlMDItemParameter"
        Me.ctlMDItemParameter.Size = New System.Drawing.Size(670, 349)
        Me.ctlMDItemParameter.TabIndex = 2
        '
        'txtItemDescription
        '
        Me.txtItemDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItemDescription.Location = New System.Drawing.Point(205, 5)
        Me.txtItemDescription.Name = "txtItemDescription"
        Me.txtItemDescription.Size = New System.Drawing.Size(445, 20)
        Me.txtItemDescription.TabIndex = 1
        Me.txtItemDescription.Text = "Web Item Description"
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.pctTopLogo)
        Me.pnlTop.Controls.Add(Me.txtTopName)
        Me.pnlTop.Controls.Add(Me.txtTopDescription)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(694, 70)
        Me.pnlTop.TabIndex = 0
        '
        'pctTopLogo
        '
        Me.pctTopLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctTopLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(641, 14)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 0
        Me.pctTopLogo.TabStop = False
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
        Me.txtTopName.Text = "Set Web Item Parameters"
        '
        'txtTopDescription
        '
        Me.txtTopDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtTopDescription.Location = New System.Drawing.Point(40, 25)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(592, 42)
        Me.txtTopDescription.TabIndex = 2
        Me.txtTopDescription.TabStop = True
        Me.txtTopDescription.Text = "You can change the parameters for this Reusable Web Item. All changes will have a" & _
            "ffect in Web Templates that uses this Reusable Web Item."
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Location = New System.Drawing.Point(-1, 532)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(694, 45)
        Me.Panel1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblItemTechnicalName)
        Me.Panel2.Controls.Add(Me.txtItemName)
        Me.Panel2.Controls.Add(Me.lblItemType)
        Me.Panel2.Controls.Add(Me.txtItemType)
        Me.Panel2.Location = New System.Drawing.Point(10, 80)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(670, 55)
        Me.Panel2.TabIndex = 7
        '
        'lblItemTechnicalName
        '
        Me.lblItemTechnicalName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemTechnicalName.Location = New System.Drawing.Point(10, 5)
        Me.lblItemTechnicalName.Name = "lblItemTechnicalName"
        Me.lblItemTechnicalName.Size = New System.Drawing.Size(190, 20)
        Me.lblItemTechnicalName.TabIndex = 2
        Me.lblItemTechnicalName.Text = "Technical Name"
        Me.lblItemTechnicalName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItemName
        '
        Me.txtItemName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemName.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemName.Location = New System.Drawing.Point(205, 5)
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.Size = New System.Drawing.Size(450, 20)
        Me.txtItemName.TabIndex = 1
        Me.txtItemName.TabStop = True
        Me.txtItemName.Text = "Web Item Tech Name"
        '
        'lblItemType
        '
        Me.lblItemType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemType.Location = New System.Drawing.Point(10, 30)
        Me.lblItemType.Name = "lblItemType"
        Me.lblItemType.Size = New System.Drawing.Size(190, 20)
        Me.lblItemType.TabIndex = 2
        Me.lblItemType.Text = "Type"
        Me.lblItemType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItemType
        '
        Me.txtItemType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemType.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemType.Location = New System.Drawing.Point(205, 30)
        Me.txtItemType.Name = "txtItemType"
        Me.txtItemType.Size = New System.Drawing.Size(450, 20)
        Me.txtItemType.TabIndex = 1
        Me.txtItemType.TabStop = True
        Me.txtItemType.Text = "Web Item Tech Name"
        '
        'lblItemDescription
        '
        Me.lblItemDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemDescription.Location = New System.Drawing.Point(10, 5)
        Me.lblItemDescription.Name = "lblItemDescription"
        Me.lblItemDescription.Size = New System.Drawing.Size(190, 20)
        Me.lblItemDescription.TabIndex = 2
        Me.lblItemDescription.Text = "Description"
        Me.lblItemDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlContent
        '
        Me.pnlContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlContent.BackColor = System.Drawing.SystemColors.Window
        Me.pnlContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContent.Controls.Add(Me.ctlMDItemParameter)
        Me.pnlContent.Controls.Add(Me.lblItemDescription)
        Me.pnlContent.Controls.Add(Me.txtItemDescription)
        Me.pnlContent.Location = New System.Drawing.Point(10, 145)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(670, 380)
        Me.pnlContent.TabIndex = 8
        '
        'WADdlgMaintainMItem
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(692, 571)
        Me.Controls.Add(Me.pnlContent)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "WADdlgMaintainMItem"
        Me.Text = "Edit Reusable Web Item"
        Me.pnlTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlContent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
