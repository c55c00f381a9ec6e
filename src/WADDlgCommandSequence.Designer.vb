Partial Class WADdlgCommandSequence
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents btnOK As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents lcoDescription As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents btnHelp As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents lsvCommands As com.sap.bi.et.wad.ui.Forms.ListView
    Friend WithEvents lcoCommandName As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents lcoNr As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents btnInsert As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnDelete As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnMvUp As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnMvDown As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnMaintain As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnDeleteAll As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents HelpProvider1 As com.sap.bi.et.wad.ui.Forms.HelpProvider
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtTopName As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtTopDescription As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctTopLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents pnlObjectInfo As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtObjectInfo As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtObjectLongText As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctObjectLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents pnlBtnUp As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlBtnDown As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlCmdDetails As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtCmdDetails As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgCommandSequence))
        Me.btnMaintain = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.lsvCommands = New com.sap.bi.et.wad.ui.Forms.ListView
        Me.lcoNr = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.lcoCommandName = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.lcoDescription = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.btnHelp = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnInsert = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnDelete = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnMvUp = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnMvDown = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnDeleteAll = New com.sap.bi.et.wad.ui.Forms.Button
        Me.HelpProvider1 = New com.sap.bi.et.wad.ui.Forms.HelpProvider
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.txtTopName = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.txtTopDescription = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.pctTopLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlObjectInfo = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.txtObjectInfo = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.txtObjectLongText = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.pctObjectLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.pnlBtnUp = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlBtnDown = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlCmdDetails = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.txtCmdDetails = New System.Windows.Forms.TextBox
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlObjectInfo.SuspendLayout()
        Me.pnlBtnUp.SuspendLayout()
        Me.pnlBtnDown.SuspendLayout()
        Me.pnlCmdDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMaintain
        '
        Me.btnMaintain.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnMaintain.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnMaintain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMaintain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaintain.IsMouseDown = False
        Me.btnMaintain.Location = New System.Drawing.Point(311, 10)
        Me.btnMaintain.Name = "btnMaintain"
        Me.btnMaintain.Size = New System.Drawing.Size(90, 22)
        Me.btnMaintain.TabIndex = 90040
        Me.btnMaintain.Text = "Edit"
        Me.btnMaintain.UseVisualStyle = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.IsMouseDown = False
        Me.btnOK.Location = New System.Drawing.Point(490, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 90060
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyle = False
        '
        'lsvCommands
        '
        Me.lsvCommands.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvCommands.AutoArrange = False
        Me.lsvCommands.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsvCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lcoNr, Me.lcoCommandName, Me.lcoDescription})
        Me.lsvCommands.FullRowSelect = True
        Me.lsvCommands.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvCommands.HideSelection = False
        Me.lsvCommands.LabelWrap = False
        Me.lsvCommands.Location = New System.Drawing.Point(10, 75)
        Me.lsvCommands.MultiSelect = False
        Me.lsvCommands.Name = "lsvCommands"
        Me.lsvCommands.Size = New System.Drawing.Size(637, 240)
        Me.lsvCommands.TabIndex = 30010
        Me.lsvCommands.View = System.Windows.Forms.View.Details
        '
        'lcoNr
        '
        Me.lcoNr.Text = "No."
        Me.lcoNr.Width = 40
        '
        'lcoCommandName
        '
        Me.lcoCommandName.Text = "Technical Name"
        Me.lcoCommandName.Width = 250
        '
        'lcoDescription
        '
        Me.lcoDescription.Text = "Description"
        Me.lcoDescription.Width = 344
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnHelp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnHelp.Enabled = False
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.IsMouseDown = False
        Me.btnHelp.Location = New System.Drawing.Point(375, 543)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(80, 22)
        Me.btnHelp.TabIndex = 0
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyle = False
        Me.btnHelp.Visible = False
        '
        'btnInsert
        '
        Me.btnInsert.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnInsert.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnInsert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnInsert.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInsert.IsMouseDown = False
        Me.btnInsert.Location = New System.Drawing.Point(210, 10)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(90, 22)
        Me.btnInsert.TabIndex = 90030
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyle = False
        '
        'btnDelete
        '
        Me.btnDelete.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnDelete.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.IsMouseDown = False
        Me.btnDelete.Location = New System.Drawing.Point(10, 10)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 22)
        Me.btnDelete.TabIndex = 90010
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyle = False
        '
        'btnMvUp
        '
        Me.btnMvUp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnMvUp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnMvUp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMvUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMvUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMvUp.IsMouseDown = False
        Me.btnMvUp.Location = New System.Drawing.Point(0, 0)
        Me.btnMvUp.Name = "btnMvUp"
        Me.btnMvUp.Size = New System.Drawing.Size(22, 113)
        Me.btnMvUp.TabIndex = 30030
        Me.btnMvUp.UseVisualStyle = False
        '
        'btnMvDown
        '
        Me.btnMvDown.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnMvDown.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnMvDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMvDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMvDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMvDown.IsMouseDown = False
        Me.btnMvDown.Location = New System.Drawing.Point(0, 0)
        Me.btnMvDown.Name = "btnMvDown"
        Me.btnMvDown.Size = New System.Drawing.Size(22, 113)
        Me.btnMvDown.TabIndex = 30020
        Me.btnMvDown.UseVisualStyle = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.IsMouseDown = False
        Me.btnCancel.Location = New System.Drawing.Point(590, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 90070
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnDeleteAll.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnDeleteAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDeleteAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAll.IsMouseDown = False
        Me.btnDeleteAll.Location = New System.Drawing.Point(110, 10)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(90, 22)
        Me.btnDeleteAll.TabIndex = 90020
        Me.btnDeleteAll.Text = "Delete All"
        Me.btnDeleteAll.UseVisualStyle = False
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.txtTopName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTopName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopName.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopName.Location = New System.Drawing.Point(20, 5)
        Me.txtTopName.Name = "txtTopName"
        Me.txtTopName.Size = New System.Drawing.Size(612, 20)
        Me.txtTopName.TabIndex = 10010
        Me.txtTopName.TabStop = True
        Me.txtTopName.Text = "Command List"
        Me.txtTopName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTopDescription
        '
        Me.txtTopDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTopDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopDescription.Location = New System.Drawing.Point(40, 25)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(595, 45)
        Me.txtTopDescription.TabIndex = 10020
        Me.txtTopDescription.TabStop = True
        Me.txtTopDescription.Text = "Edit your command sequence below ...Edit your command sequence below ... Edit you" & _
            "r command sequence below ... Edit your command sequence below ... Edit your comm" & _
            "and sequence below ... Edit your command sequence below ... Edit your command se" & _
            "quence below ... Edit your command sequence below ... E"
        Me.txtTopDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pctTopLogo
        '
        Me.pctTopLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctTopLogo.BackColor = System.Drawing.Color.Transparent
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(641, 14)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 0
        Me.pctTopLogo.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.btnMaintain)
        Me.pnlBottom.Controls.Add(Me.btnDeleteAll)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnDelete)
        Me.pnlBottom.Controls.Add(Me.btnInsert)
        Me.pnlBottom.Location = New System.Drawing.Point(-1, 532)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(695, 45)
        Me.pnlBottom.TabIndex = 90
        '
        'pnlObjectInfo
        '
        Me.pnlObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlObjectInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectInfo)
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectLongText)
        Me.pnlObjectInfo.Controls.Add(Me.pctObjectLogo)
        Me.pnlObjectInfo.Controls.Add(Me.pnlCmdDetails)
        Me.pnlObjectInfo.Location = New System.Drawing.Point(10, 321)
        Me.pnlObjectInfo.Name = "pnlObjectInfo"
        Me.pnlObjectInfo.Size = New System.Drawing.Size(670, 205)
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
        Me.txtObjectInfo.Location = New System.Drawing.Point(50, 5)
        Me.txtObjectInfo.Name = "txtObjectInfo"
        Me.txtObjectInfo.Size = New System.Drawing.Size(608, 20)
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
        Me.txtObjectLongText.Size = New System.Drawing.Size(598, 45)
        Me.txtObjectLongText.TabIndex = 50020
        Me.txtObjectLongText.TabStop = True
        Me.txtObjectLongText.Text = "Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text " & _
            "... Object Long Text ... Object Long Text ... Object Long Text ... Object Long T" & _
            "ext ... "
        Me.txtObjectLongText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pctObjectLogo
        '
        Me.pctObjectLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctObjectLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctObjectLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctObjectLogo.Location = New System.Drawing.Point(10, 5)
        Me.pctObjectLogo.Name = "pctObjectLogo"
        Me.pctObjectLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctObjectLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctObjectLogo.TabIndex = 0
        Me.pctObjectLogo.TabStop = False
        '
        'pnlBtnUp
        '
        Me.pnlBtnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBtnUp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBtnUp.Controls.Add(Me.btnMvUp)
        Me.pnlBtnUp.Location = New System.Drawing.Point(656, 201)
        Me.pnlBtnUp.Name = "pnlBtnUp"
        Me.pnlBtnUp.Size = New System.Drawing.Size(24, 115)
        Me.pnlBtnUp.TabIndex = 30031
        '
        'pnlBtnDown
        '
        Me.pnlBtnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBtnDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBtnDown.Controls.Add(Me.btnMvDown)
        Me.pnlBtnDown.Location = New System.Drawing.Point(656, 75)
        Me.pnlBtnDown.Name = "pnlBtnDown"
        Me.pnlBtnDown.Size = New System.Drawing.Size(24, 115)
        Me.pnlBtnDown.TabIndex = 30031
        '
        'pnlCmdDetails
        '
        Me.pnlCmdDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCmdDetails.BackColor = System.Drawing.SystemColors.Window
        Me.pnlCmdDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCmdDetails.Controls.Add(Me.txtCmdDetails)
        Me.pnlCmdDetails.Location = New System.Drawing.Point(5, 70)
        Me.pnlCmdDetails.Name = "pnlCmdDetails"
        Me.pnlCmdDetails.Size = New System.Drawing.Size(658, 130)
        Me.pnlCmdDetails.TabIndex = 20
        '
        'txtCmdDetails
        '
        Me.txtCmdDetails.BackColor = System.Drawing.SystemColors.Control
        Me.txtCmdDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCmdDetails.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtCmdDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCmdDetails.Location = New System.Drawing.Point(0, 0)
        Me.txtCmdDetails.MaxLength = 90000000
        Me.txtCmdDetails.Multiline = True
        Me.txtCmdDetails.Name = "txtCmdDetails"
        Me.txtCmdDetails.ReadOnly = True
        Me.txtCmdDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCmdDetails.Size = New System.Drawing.Size(656, 128)
        Me.txtCmdDetails.TabIndex = 0
        Me.txtCmdDetails.Text = ""
        '
        'WADdlgCommandSequence
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(690, 573)
        Me.Controls.Add(Me.pnlBtnUp)
        Me.Controls.Add(Me.pnlBtnDown)
        Me.Controls.Add(Me.lsvCommands)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlObjectInfo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(698, 602)
        Me.Name = "WADdlgCommandSequence"
        Me.Text = "Edit Command"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlObjectInfo.ResumeLayout(False)
        Me.pnlBtnUp.ResumeLayout(False)
        Me.pnlBtnDown.ResumeLayout(False)
        Me.pnlCmdDetails.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
