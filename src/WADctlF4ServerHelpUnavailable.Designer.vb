<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADctlF4ServerHelpUnavailable
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As Global.com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents btnDetails As Global.com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnOK As Global.com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents lblContext As Global.com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lMessages As WADctlMessageDisplay
    Friend WithEvents lcoItem As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents lcoText As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents lcoMsgNo As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents txtContext As Global.com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents txtTechName As Global.com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents txtText As Global.com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents btnCancel As Global.com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents ctlDropdown As Global.com.sap.bi.et.wad.prop3.WADctlTSDDComboBox
    Friend WithEvents lblTechname As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents Label3 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblVHNotAvailable As Global.com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents Panel1 As Global.com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents Panel2 As Global.com.sap.bi.et.wad.ui.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.Label1 = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnDetails = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.txtContext = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.lblContext = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lMessages = New WADctlMessageDisplay
        Me.lcoItem = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.lcoText = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.lcoMsgNo = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.txtTechName = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.txtText = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.lblTechname = New com.sap.bi.et.wad.ui.Forms.Label
        Me.Label3 = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblVHNotAvailable = New com.sap.bi.et.wad.ui.Forms.Label
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.Panel2 = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(440, 64)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The dynamic Valuehelp services for this parameter is not implemented or returned " & _
            "an Error; This may be due to the fact that the information currently provided do" & _
            "es not allow a specific valuehelp ( e.g. Data provider not sufficiently specifie" & _
            "d) ;  that the Java-Stack is unavailable or that the function is generally not y" & _
            "et imlpemented (OSS BW-BEX-ET-RT ). You may directly enter the technical name of " & _
            "the the Required entry. "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'btnDetails
        '
        Me.btnDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDetails.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnDetails.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetails.Location = New System.Drawing.Point(20, 10)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(80, 22)
        Me.btnDetails.TabIndex = 2
        Me.btnDetails.Text = "Show Details"
        Me.btnDetails.UseVisualStyle = False
        Me.btnDetails.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(448, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyle = False
        '
        'txtContext
        '
        Me.txtContext.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtContext.Location = New System.Drawing.Point(10, 280)
        Me.txtContext.Multiline = True
        Me.txtContext.Name = "txtContext"
        Me.txtContext.Size = New System.Drawing.Size(465, 72)
        Me.txtContext.TabIndex = 4
        Me.txtContext.Text = ""
        Me.txtContext.Visible = False
        '
        'lblContext
        '
        Me.lblContext.Location = New System.Drawing.Point(15, 210)
        Me.lblContext.Name = "lblContext"
        Me.lblContext.Size = New System.Drawing.Size(160, 16)
        Me.lblContext.TabIndex = 5
        Me.lblContext.Text = "Context Information"
        Me.lblContext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblContext.Visible = False
        '
        'lMessages
        '
        Me.lMessages.BackColor = System.Drawing.SystemColors.Info
        Me.lMessages.Location = New System.Drawing.Point(10, 65)
        Me.lMessages.Name = "lMessages"
        Me.lMessages.Size = New System.Drawing.Size(440, 240)
        Me.lMessages.TabIndex = 13
        '
        'lcoItem
        '
        Me.lcoItem.Text = "Level"
        Me.lcoItem.Width = 42
        '
        'lcoText
        '
        Me.lcoText.Text = "Message"
        Me.lcoText.Width = 56
        '
        'lcoMsgNo
        '
        Me.lcoMsgNo.Text = "#"
        Me.lcoMsgNo.Width = 52
        '
        'txtTechName
        '
        Me.txtTechName.Location = New System.Drawing.Point(15, 65)
        Me.txtTechName.Name = "txtTechName"
        Me.txtTechName.Size = New System.Drawing.Size(208, 20)
        Me.txtTechName.TabIndex = 7
        Me.txtTechName.Text = ""
        Me.txtTechName.Visible = False
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(195, 200)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(216, 20)
        Me.txtText.TabIndex = 8
        Me.txtText.Text = ""
        Me.txtText.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(548, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'lblTechname
        '
        Me.lblTechname.Location = New System.Drawing.Point(575, 35)
        Me.lblTechname.Name = "lblTechname"
        Me.lblTechname.Size = New System.Drawing.Size(208, 16)
        Me.lblTechname.TabIndex = 10
        Me.lblTechname.Text = "Technical Name"
        Me.lblTechname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTechname.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(210, 245)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'lblVHNotAvailable
        '
        Me.lblVHNotAvailable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVHNotAvailable.BackColor = System.Drawing.Color.Transparent
        Me.lblVHNotAvailable.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVHNotAvailable.Location = New System.Drawing.Point(5, 5)
        Me.lblVHNotAvailable.Name = "lblVHNotAvailable"
        Me.lblVHNotAvailable.Size = New System.Drawing.Size(613, 24)
        Me.lblVHNotAvailable.TabIndex = 12
        Me.lblVHNotAvailable.Text = "Valuehelp is not available for this object."
        Me.lblVHNotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnDetails)
        Me.Panel1.Location = New System.Drawing.Point(-5, 195)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(655, 45)
        Me.Panel1.TabIndex = 14
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblVHNotAvailable)
        Me.Panel2.Location = New System.Drawing.Point(10, 15)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(625, 35)
        Me.Panel2.TabIndex = 15
        '
        'WADctlF4ServerHelpUnavailable
        '
        Me.Controls.Add(Me.lMessages)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblTechname)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.txtTechName)
        Me.Controls.Add(Me.lblContext)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtContext)
        Me.Name = "WADctlF4ServerHelpUnavailable"
        Me.Size = New System.Drawing.Size(645, 235)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
