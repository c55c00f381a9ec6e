' Edits one caption text held by a web template XML element. The text can be a direct value, a
' report text fetched from the backend by program and key, a localized text keyed in the
' template's or reusable item's own text table, or a key into a global text pool. The shared Run
' functions hand the element to SetParentNode, which reads the existing bi:text child or value
' attribute and checks the matching radio button. That button's CheckedChanged handler sets up the
' controls and refreshes the read-only preview. On OK, CommitNode rewrites the element for the
' chosen mode, and the string overload of Run turns the result into a bi:text XML string that
' carries a short display summary.
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.appl.Log
Imports com.sap.bi.et.common.BExControls
Imports com.sap.bi.et.wad.wadconst.WADTmplLocalTexts
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExData
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.common
Imports System.Xml
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common.BExTextsServices
Imports com.sap.bi.et.wad.pageobjects
Imports bex = com.sap.bi.et.common

Public Class WADdlgBIText
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    ''' <summary>
    ''' Gates every write of the preview text into the bi:text element's inner text in CommitNode.
    ''' SetParentNode resets it to False on every load.
    ''' </summary>
    Private mOrigTextIsValid As Boolean = False
    ''' <summary>
    ''' The bi:text child being edited. It is Nothing until SetParentNode finds one, or until
    ''' CreateBiTextNodeIfNecessary creates one during commit.
    ''' </summary>
    Private mbiTextNode As XmlElement
    ''' <summary>
    ''' The element that owns the text. Its value attribute or its single bi:text child is what the
    ''' dialog reads in SetParentNode and rewrites in CommitNode.
    ''' </summary>
    Private mParentNode As XmlElement

    ''' <summary>
    ''' Every localized row of the template or reusable item, in all languages. New keys and saved
    ''' texts are added here directly.
    ''' </summary>
    Private mMyTextsArray As LOCALTEXTDataTable
    ''' <summary>
    ''' The rows bound to cmbTemplateKey, rebuilt by UpdateComboBoxWithActualTexts. Keys missing a
    ''' current-language row appear with a placeholder entry instead.
    ''' </summary>
    Private mTextsInThisLanguage As LOCALTEXTDataTable
    ''' <summary>
    ''' True only while the combo's DataSource is being replaced, so
    ''' cmbTemplateKey_SelectedIndexChanged ignores the index changes fired by rebinding.
    ''' </summary>
    Private mInitializingComboBox As Boolean = False
    ''' <summary>
    ''' Sentinel passed as the default to BExTextPool.BWTextReport. Getting it back means no text
    ''' was found, which keeps that case apart from a real empty text.
    ''' </summary>
    Private Const cNEVER As String = "--/\--"
    ''' <summary>
    ''' Prevents a nested run of txtOrig_Leave while its save prompt is open.
    ''' </summary>
    Private mLeaveProcessing As Boolean = False
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


#End Region

    ''' <summary>
    ''' Text storage modes, one per radio button. mType maps the checked button to a value, and
    ''' CommitNode branches on that value.
    ''' </summary>
    Private Enum BITextType
        NONE = 1
        SAPBWTEXT = 2
        TEMPLATETEXT = 3
        BEXTEXT = 4
    End Enum

    ''' <summary>
    ''' Applies localized captions and tooltips, then starts the preview in read-only mode.
    ''' SetParentNode has already run from Run before the form is shown, so the radio button and
    ''' text contents are set by this point.
    ''' </summary>
    Private Sub WADdlgBIText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '-----------------------------------------------------------
        '   Button Text
        '----------------------------------------------------------

        btnOK.Text = WADR3Text.cOK
        btnHelp.Text = WADR3Text.cHELP
        btnCancel.Text = WADR3Text.cCANCEL

        btnRetrieve.Text = WADR3Text.WADText("210", "Retrieve Text")

        ToolTip1.SetToolTip(btnChange, WADR3Text.WADText("111", "Change text"))
        ToolTip1.SetToolTip(btnNew, WADR3Text.WADText("212", "Create new text entry"))
        ToolTip1.SetToolTip(btnSave, WADR3Text.WADText("213", "Save new text entry to template storage"))
        rbnDirectText.Text = WADR3Text.WADText("214", "Local(non-translated) text")
        rbnReportText.Text = WADR3Text.WADText("215", "Localized Report text (deprectated)")
        rbnTemplateText.Text = WADR3Text.WADText("217", "Localized text stored within the object")
        rbnBExTextpool.Text = WADR3Text.WADText("218", "Localized texts stored globally in a table")

        lblKey.Text = WADR3Text.WADText("233", "Key")
        lblReport.Text = WADR3Text.WADText("219", "Report")
        txtReportName.AccessibleName = WADR3Text.WADText("977", "Report Name")
        txtReportKey.AccessibleName = WADR3Text.WADText("978", "Report Key")

        grpTextEdit.Text = WADR3Text.WADText("979", "Current Text Preview")
        grpProperties.Text = WADR3Text.WADText("899", "Text Properties")
        grpTextType.Text = WADR3Text.WADText("229", "Text Type")

        btnMaintainBExTextpool.Text = WADR3Text.WADText("228", "Maintain ...")
        btnNew.Text = WADR3Text.WADText("900", "New")
        btnChange.Text = WADR3Text.WADText("901", "Edit")
        btnSave.Text = WADR3Text.WADText("017", "Save")
        ToolTip1.SetToolTip(btnMaintainBExTextpool, WADR3Text.WADText("226", "Maintain global texts in current language"))

        '-----------------------------------------------------------
        '   Text entry 
        '----------------------------------------------------------
        txtOrig.AccessibleName = WADR3Text.WADText("980", "Content")
        '-----------------------------------------------------------
        '   top header 
        '----------------------------------------------------------
        If Communication.CommunicationFactory.Connected Then
            ' The header shows the current ISO language only when connected; otherwise it shows
            ' "??" as the language placeholder.
            txtTopName.Text = WADR3Text.WADText("904", "Edit Text in Language &1", WADStatics.CurrentISOLang)
        Else
            txtTopName.Text = WADR3Text.WADText("904", "Edit Text in Language &1", "??")
        End If
        txtTopDescription.Text = WADR3Text.WADText("903", "Select the source for the text or type the text directly.")
        Me.Text = WADR3Text.WADText("902", "Text Editing")

        SetOrigInput(False)
    End Sub

    ''' <summary>
    ''' Commits the edited text into mParentNode before setting OK. This lets the caller read the
    ''' result from the element once the modal dialog returns.
    ''' </summary>
    Private Sub GoNext()
        Call CommitNode()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Derived from whichever radio button is checked. If none is checked, it asserts and falls
    ''' back to TEMPLATETEXT.
    ''' </summary>
    Private ReadOnly Property mType() As BITextType

        Get
            If rbnDirectText.Checked Then
                Return BITextType.NONE
            ElseIf rbnTemplateText.Checked Then
                Return BITextType.TEMPLATETEXT
            ElseIf rbnBExTextpool.Checked Then
                Return BITextType.BEXTEXT
            ElseIf rbnReportText.Checked Then
                Return BITextType.SAPBWTEXT
            Else
                Log.Trace.Assert(False, "Never")
                Return BITextType.TEMPLATETEXT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the localized text table and then decides the mode from the element's current content.
    ''' When iReusableWebItemName is set, texts come from that reusable web item; otherwise they
    ''' come from the current template. Setting a radio button's Checked fires its handler, which
    ''' configures the controls and preview. Attribute priority on the bi:text child is program,
    ''' then bextextkey, then localkey, then value. For example, a child with both bextextkey and
    ''' localkey opens in global text pool mode.
    ''' </summary>
    Public Sub SetParentNode(ByVal iParentNode As XmlElement, ByVal iReusableWebItemName As String)

        Dim lTextNodes As XmlNodeList
        If iReusableWebItemName IsNot Nothing Then
            Dim reusableWebItem As WebLibItem
            reusableWebItem = WebLibItemFactory.GetReusableWebItem(iReusableWebItemName)

            If reusableWebItem IsNot Nothing Then
                Me.cmbTemplateKey.ValueMember = "KEY"
                Me.cmbTemplateKey.DisplayMember = "KEY_N_TEXT"

                ' MyTextsArray must be assigned before UpdateComboBoxWithActualTexts, which reads
                ' it to build the combo source.
                MyTextsArray = reusableWebItem.ItemTexts
                Call UpdateComboBoxWithActualTexts()

                Me.cmbTemplateKey.ValueMember = "KEY"
                Me.cmbTemplateKey.DisplayMember = "KEY_N_TEXT"
            Else
                Log.Trace.Fail("Reusable Web Item is not registred in the factory", "")
            End If
        Else

            If WebTemplateFactory.CurTemplate IsNot Nothing Then

                Me.cmbTemplateKey.ValueMember = "KEY"
                Me.cmbTemplateKey.DisplayMember = "KEY_N_TEXT"

                MyTextsArray = WebTemplateFactory.CurTemplate.TemplateTexts
                Call UpdateComboBoxWithActualTexts()

                Me.cmbTemplateKey.ValueMember = "KEY"
                Me.cmbTemplateKey.DisplayMember = "KEY_N_TEXT"
            Else
                Log.Debug.Fail("No Current Template ? ", "")
            End If
        End If
        ' Cleared here so a text loaded from the element is not written back as inner text unless
        ' the flag is set again.
        mOrigTextIsValid = False

        mParentNode = iParentNode
        '-----------------------------------------------------------
        '   iParentNode is the bisp command
        '   we need to find the texts by having a look into 
        '-----------------------------------------------------------
        If Communication.CommunicationFactory.Connected Then
        End If
        ' Finds bi:text children in the bi namespace. At most one is expected, and only the first
        ' is used.
        lTextNodes = mParentNode.SelectNodes("./bi:text", BINamespaceManager.xmlnsmgr)
        Log.Debug.Assert(((lTextNodes Is Nothing OrElse lTextNodes.Count = 0) OrElse lTextNodes.Count = 1), "No information provided", "")
        ' A value attribute on the parent wins even if a bi:text child exists. With neither
        ' present, the dialog opens in direct mode with an empty text.
        If mParentNode.HasAttribute("value") OrElse _
            (lTextNodes Is Nothing OrElse lTextNodes.Count = 0) Then
            Me.rbnDirectText.Checked = True
            Me.txtOrig.Text = mParentNode.GetAttribute("value")
            txtDirect.Text = mParentNode.GetAttribute("value")
            Exit Sub
        End If

        mbiTextNode = CType(lTextNodes.Item(0), XmlElement)

        If mbiTextNode.HasAttribute("program") Then
            Me.txtOrig.Text = mbiTextNode.InnerText
            Me.txtReportName.Text = mbiTextNode.GetAttribute("program")
            Me.txtReportKey.Text = mbiTextNode.GetAttribute("key")
            Me.rbnReportText.Checked = True
        ElseIf mbiTextNode.HasAttribute("bextextkey") Then
            Me.txtOrig.Text = mbiTextNode.InnerText
            Me.cmbBExTextpoolKey.Text = mbiTextNode.GetAttribute("bextextkey")
            Me.rbnBExTextpool.Checked = True
        ElseIf mbiTextNode.HasAttribute("localkey") Then
            ' Selecting the key fires cmbTemplateKey_SelectedIndexChanged, which fills the preview
            ' from the text table, so txtOrig is not set here.
            Me.cmbTemplateKey.SelectedKey = mbiTextNode.GetAttribute("localkey")
            Me.rbnTemplateText.Checked = True
        ElseIf mbiTextNode.HasAttribute("value") Then
            Me.txtDirect.Text = mbiTextNode.GetAttribute("value")
            Me.rbnDirectText.Checked = True
        Else
            Log.Debug.Fail("no way (at least normal way..) for this !", "")
            Me.rbnDirectText.Checked = True
            Me.txtOrig.Text = mbiTextNode.InnerText
        End If

    End Sub

    ''' <summary>
    ''' Builds the combo source from MyTextsArray for the converted current language. A key with a
    ''' current-language row contributes exactly that row. A key without one contributes one entry
    ''' per row of that key. Each such entry's text is a "%NO_TRANS%" notice listing every
    ''' language's text, and its display string is "key: &lt;no translation...&gt;". For example,
    ''' key 3 with only German and French rows yields two combo entries for key 3 with the same
    ''' notice text. The rebinding is wrapped in mInitializingComboBox so selection handlers do not
    ''' refresh the preview mid-update.
    ''' </summary>
    Private Sub UpdateComboBoxWithActualTexts()
        TextsInThisLanguage = WADStatics.New_TMPLTEXTTABLE()
        Dim curLanguage As String = LangConversion.Convert2to1(WADStatics.CurrentISOLang)
        For Each cBaseRow As LOCALTEXTRow In MyTextsArray
            Dim curKeyRow As LOCALTEXTRow = CType( _
                BExCommonData.SelectSingleRow(MyTextsArray, _
                    "KEY='" & cBaseRow.KEY & "'"), LOCALTEXTRow)

            Dim curLangRow As LOCALTEXTRow = CType( _
                BExCommonData.SelectSingleRow(MyTextsArray, _
                    "KEY='" & cBaseRow.KEY & "' AND LANG='" & curLanguage & "'"), _
                                    LOCALTEXTRow)
            ' curKeyRow filters on cBaseRow's own key, so it matches at least cBaseRow itself.
            If Not curLangRow Is Nothing AndAlso Not curKeyRow Is Nothing Then
                ' Only the current-language row is added; rows of the same key in other languages
                ' are skipped, which keeps one entry per translated key.
                If cBaseRow.LANG = curLanguage Then
                    TextsInThisLanguage.AddLOCALTEXTRow( _
                        cBaseRow.KEY, cBaseRow.LANG, cBaseRow._TEXT, cBaseRow.KEY_N_TEXT)
                End If
            ElseIf curLangRow Is Nothing AndAlso Not curKeyRow Is Nothing Then
                Dim curDisplayString As String = ""
                curDisplayString = "%NO_TRANS% " + WADR3Text.WADText("X11", "Translation in this language Missing! Keep the prefix if you do not want to translate it!")
                For Each crow As LOCALTEXTRow In MyTextsArray
                    If crow.KEY = cBaseRow.KEY Then
                        ' Each language's text is appended on its own line, with the language
                        ' converted back for display.
                        curDisplayString += vbCrLf & LangConversion.Convert1to2(crow.LANG) & ": " & crow._TEXT
                    End If
                Next
                TextsInThisLanguage.AddLOCALTEXTRow( _
                    cBaseRow.KEY, cBaseRow.LANG, curDisplayString, cBaseRow.KEY & ": " & WADR3Text.WADText("X12", "<no translation in the language &1>", WADStatics.CurrentISOLang))
            Else
                Log.Debug.Fail("not possible. this row has to be somhere...", "")
            End If

        Next
        Me.cmbTemplateKey.BeginUpdate()
        mInitializingComboBox = True
        Me.cmbTemplateKey.DataSource = TextsInThisLanguage
        mInitializingComboBox = False
        Me.cmbTemplateKey.EndUpdate()

    End Sub
    ''' <summary>
    ''' Silent variant of btnRetrieve_Click, used when switching to report mode. It does nothing
    ''' offline or without a report name, and it clears the preview when the backend returns the
    ''' sentinel.
    ''' </summary>
    Private Sub PickupTextFromBackend()
        If False = Communication.CommunicationFactory.Connected Then
            Exit Sub
        End If
        If Me.txtReportName.Text = String.Empty Then
            Exit Sub
        End If

        Dim bwText As String = BExTextPool.BWTextReport( _
                Me.txtReportName.Text, Me.txtReportKey.Text, cNEVER)
        If bwText = cNEVER Then
            Me.txtOrig.Text = ""
        Else
            Me.txtOrig.Text = bwText
        End If

    End Sub

    Private Property MyTextsArray() As LOCALTEXTDataTable
        Get
            Return mMyTextsArray
        End Get
        Set(ByVal Value As LOCALTEXTDataTable)
            mMyTextsArray = Value
        End Set
    End Property
    Private Property TextsInThisLanguage() As LOCALTEXTDataTable
        Get
            Return mTextsInThisLanguage
        End Get
        Set(ByVal Value As LOCALTEXTDataTable)
            mTextsInThisLanguage = Value
        End Set
    End Property

    ''' <summary>
    ''' Rewrites mParentNode for the selected mode. It first removes the value attribute and the
    ''' children, so only the new representation remains. Direct mode stores a trimmed value with
    ''' line breaks turned into spaces. The other modes reuse or create the bi:text child and clear
    ''' all its attributes, then set just one key kind. The inner text is copied from txtOrig only
    ''' when mOrigTextIsValid is True.
    ''' </summary>
    Private Sub CommitNode()
        Call mParentNode.RemoveAttribute("value")
        Dim ocNode As Xml.XmlNode

        For Each ocNode In mParentNode.ChildNodes
            Call mParentNode.RemoveChild(ocNode)
        Next

        Select Case mType
            Case BITextType.NONE
                Call mParentNode.SetAttribute("value", WADHTMLEntities.ReplaceLineBreaksWithSpacesAndCleanseDoubleSpaces(Me.txtDirect.Text.Trim))
            Case BITextType.SAPBWTEXT
                CreateBiTextNodeIfNecessary()
                ClearBITextAttributes()
                Call mbiTextNode.SetAttribute("program", Me.txtReportName.Text)
                Call mbiTextNode.SetAttribute("key", Me.txtReportKey.Text)
                ' The report key is also stored in the registry under TEXT_DIALOG_REPORTKEY.
                Call BExRegistryServices.RegistrySet(BExTrace.APPPrefix, "TEXT_DIALOG_REPORTKEY", Me.txtReportKey.Text)
                If mOrigTextIsValid Then
                    mbiTextNode.InnerText = Me.txtOrig.Text
                End If
            Case BITextType.TEMPLATETEXT
                Call mParentNode.RemoveAttribute("value")
                CreateBiTextNodeIfNecessary()
                ClearBITextAttributes()
                Call mbiTextNode.SetAttribute("localkey", Me.cmbTemplateKey.SelectedKey)

                If mOrigTextIsValid Then
                    mbiTextNode.InnerText = Me.txtOrig.Text
                End If
            Case BITextType.BEXTEXT
                Call mParentNode.RemoveAttribute("value")
                CreateBiTextNodeIfNecessary()
                ClearBITextAttributes()
                Call mbiTextNode.SetAttribute("bextextkey", Me.cmbBExTextpoolKey.Text)
                If mOrigTextIsValid Then
                    mbiTextNode.InnerText = Me.txtOrig.Text
                End If
            Case Else
                Log.Trace.Assert(False, "UNKNOWN TEXT TYPE!")
        End Select
    End Sub
    ''' <summary>
    ''' Removing every attribute first keeps a bi:text node from carrying keys of two modes, such as
    ''' program and localkey together.
    ''' </summary>
    Private Sub ClearBITextAttributes()
        Call mbiTextNode.RemoveAllAttributes()
    End Sub
    ''' <summary>
    ''' Ensures mbiTextNode exists and is attached. A new node is created in the bi namespace of the
    ''' parent's document. It is inserted only when the parent has no children, which holds right
    ''' after CommitNode removed them. More than one child is reported through Log.Trace.Fail.
    ''' </summary>
    Private Sub CreateBiTextNodeIfNecessary()
        If mbiTextNode Is Nothing Then
            Dim newBiTextNode As XmlElement
            newBiTextNode = mParentNode.OwnerDocument.CreateElement( _
                    "bi", _
                    "text", _
                    "http://xml.sap.com/2005/01/bi/wad/bisp")
            mbiTextNode = newBiTextNode
        End If
        If mParentNode.ChildNodes.Count = 0 Then
            Call mParentNode.InsertBefore(mbiTextNode, Nothing)
        End If
        If mParentNode.ChildNodes.Count > 1 Then
            Log.Trace.Fail("Too many children: " & mParentNode.ChildNodes.Count, "")
        End If
    End Sub

    ''' <summary>
    ''' Direct mode edits txtDirect instead of txtOrig. It disables every key, retrieval and
    ''' maintenance control and hides the properties group, so the preview box grows.
    ''' </summary>
    Private Sub rbnDirectText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnDirectText.CheckedChanged
        If rbnDirectText.Checked Then
            Me.txtOrig.Visible = False
            Me.txtDirect.Visible = True
            Me.txtReportKey.Enabled = False
            Me.txtReportName.Enabled = False
            Me.cmbTemplateKey.Enabled = False
            Me.btnChange.Enabled = False
            Me.btnNew.Enabled = False
            Me.btnRetrieve.Enabled = False
            Me.btnSave.Enabled = False
            Me.cmbBExTextpoolKey.Enabled = False
            Me.btnMaintainBExTextpool.Enabled = False

            Me.pnlPropertiesGlobalText.Visible = False
            Me.pnlPropertiesLocalizedText.Visible = False
            Me.pnlPropertiesReportText.Visible = False
            SetPropertiesMode(False)
        End If

    End Sub

    ''' <summary>
    ''' Report mode enables program name, key and Retrieve. It immediately tries to fetch the text
    ''' for the current name and key.
    ''' </summary>
    Private Sub rbnReportText_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbnReportText.CheckedChanged
        If rbnReportText.Checked Then
            Me.txtOrig.Visible = True
            Me.txtDirect.Visible = False
            Me.txtReportKey.Enabled = True
            Me.txtReportName.Enabled = True
            Me.btnRetrieve.Enabled = True
            Me.cmbTemplateKey.Enabled = False
            Me.btnChange.Enabled = False
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.cmbBExTextpoolKey.Enabled = False
            Me.btnMaintainBExTextpool.Enabled = False

            Me.pnlPropertiesGlobalText.Visible = False
            Me.pnlPropertiesLocalizedText.Visible = False
            Me.pnlPropertiesReportText.Visible = True
            PickupTextFromBackend()
            SetPropertiesMode(True)
        End If

    End Sub
    ''' <summary>
    ''' Template mode enables the key combo and the New, Edit and Save buttons. Calling the
    ''' selection handler directly refreshes the preview for the already selected key.
    ''' </summary>
    Private Sub rbnTemplateText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnTemplateText.CheckedChanged
        If rbnTemplateText.Checked Then
            Me.txtOrig.Visible = True
            Me.txtDirect.Visible = False
            Me.txtReportKey.Enabled = False
            Me.txtReportName.Enabled = False
            Me.btnRetrieve.Enabled = False
            Me.cmbTemplateKey.Enabled = True
            Me.btnChange.Enabled = True
            Me.btnNew.Enabled = True
            Me.btnSave.Enabled = True
            Me.cmbBExTextpoolKey.Enabled = False
            Me.btnMaintainBExTextpool.Enabled = False

            Me.pnlPropertiesGlobalText.Visible = False
            Me.pnlPropertiesLocalizedText.Visible = True
            Me.pnlPropertiesReportText.Visible = False
            cmbTemplateKey_SelectedIndexChanged(Nothing, Nothing)
            SetPropertiesMode(True)
        End If
    End Sub
    ''' <summary>
    ''' Global pool mode enables the pool key combo and its maintenance button. The selection
    ''' handler is called directly to show the current key's text.
    ''' </summary>
    Private Sub rbnBExTextpool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnBExTextpool.CheckedChanged
        If rbnBExTextpool.Checked Then
            Me.txtOrig.Visible = True
            Me.txtDirect.Visible = False
            Me.txtReportKey.Enabled = False
            Me.txtReportName.Enabled = False
            Me.btnRetrieve.Enabled = False
            Me.cmbTemplateKey.Enabled = False
            Me.btnChange.Enabled = False
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.cmbBExTextpoolKey.Enabled = True
            Me.btnMaintainBExTextpool.Enabled = True

            Me.pnlPropertiesGlobalText.Visible = True
            Me.pnlPropertiesLocalizedText.Visible = False
            Me.pnlPropertiesReportText.Visible = False
            cmbBExTextpoolKey_SelectedIndexChanged(Nothing, Nothing)
            SetPropertiesMode(True)
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the properties group and resizes the preview group to fill the freed space.
    ''' The bottom edge stays at 525 either way: 285 + 240 with properties, and 205 + 320 without.
    ''' </summary>
    Private Sub SetPropertiesMode(ByVal iYesNo As Boolean)
        Me.grpProperties.Visible = iYesNo
        If iYesNo Then
            Me.grpTextEdit.Height = 240
            Me.grpTextEdit.Top = 285
        Else
            Me.grpTextEdit.Height = 320
            Me.grpTextEdit.Top = 205
        End If
    End Sub
    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Call Message.MsgBox("No help for the wicked: WADdlgBIText", MsgBoxStyle.OkOnly, Nothing)
    End Sub

    ''' <summary>
    ''' txtOrig_Leave runs first so a pending template text edit is offered for saving before GoNext
    ''' commits the element.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        txtOrig_Leave(Nothing, Nothing)
        GoNext()
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Shows the dialog modally for an existing parent element, which is changed in place when the
    ''' user confirms. Wizard mode disables every radio button except report text. A document whose
    ''' first child has islibitem="true" takes localized texts from the reusable web item named by
    ''' that child's name attribute; otherwise texts come from the current template. Returns True
    ''' only for an OK result.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As XmlDocument, ByRef cNode As XmlElement, ByVal iParentNode As XmlElement, _
                ByVal iParentForm As System.Windows.Forms.Form, Optional ByVal iWizardMode As Boolean = False) As Boolean
        Dim cfrmAWT As New WADdlgBIText
        If iWizardMode Then
            cfrmAWT.rbnDirectText.Enabled = False
            cfrmAWT.rbnTemplateText.Enabled = False
            cfrmAWT.rbnBExTextpool.Enabled = False
        End If
        If iDoc.FirstChild Is Nothing Then
            cfrmAWT.SetParentNode(iParentNode, Nothing)
        Else
            If CType(iDoc.FirstChild, XmlElement).GetAttribute("islibitem") = "true" Then
                cfrmAWT.SetParentNode(iParentNode, CType(iDoc.FirstChild, XmlElement).GetAttribute("name"))
            Else
                cfrmAWT.SetParentNode(iParentNode, Nothing)
            End If
        End If

        If WADDialogStarter.ShowDialog(cfrmAWT, _
            iParentForm, _
                Nothing, Nothing) = System.Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' String-based entry point. cText may hold a serialized bi:text element or a plain value. If
    ''' iDoc is Nothing, a temporary document with the bi namespace is created. The text is wrapped
    ''' in a temporary param element named CAPTION, the element overload of Run is called, and on OK
    ''' cText is replaced with a new bi:text element's XML.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As XmlDocument, ByRef cText As String, ByVal iParentForm As System.Windows.Forms.Form, _
                        Optional ByVal iWizardMode As Boolean = False) As Boolean
        If iDoc Is Nothing Then
            iDoc = New BExXMLDoc
            CType(iDoc, BExXMLDoc).LoadXml("<bi:tmpdoc xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />")
        End If
        Log.Debug.Assert(Not (cText <> String.Empty AndAlso _
                            (cText.StartsWith("<bi:attribute") OrElse cText.StartsWith("sapbwpa"))), _
                            "No information provided", "")
        Dim curParentNode As Xml.XmlElement
        curParentNode = iDoc.CreateElement( _
            "bi", _
            "param", _
            "http://xml.sap.com/2005/01/bi/wad/bisp")
        Call curParentNode.SetAttribute("name", "CAPTION")

        Dim cNode As System.Xml.XmlElement = Nothing
        ' Text that parses as an XML bi:text element in the bi namespace becomes a child element.
        ' Text that fails to parse, or that has another root, is kept as a direct value.
        If cText <> String.Empty Then
            Dim curText As New BExXMLDoc
            Try
                ' The XmlResolver is cleared before parsing, so no external resources are resolved
                ' while loading cText.
                curText.XmlResolver = Nothing
                Call curText.LoadXml(cText)
                If curText.DocumentElement IsNot Nothing AndAlso _
                        curText.DocumentElement.LocalName = "text" AndAlso _
                            curText.DocumentElement.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp" Then
                    cNode = curText.DocumentElement
                End If
            Catch ex As Exception
                'Nothing -Continue with legacy mode
            End Try
        End If
        If cNode IsNot Nothing Then
            'The value is a text node.
            curParentNode.AppendChild(curParentNode.OwnerDocument.ImportNode(cNode, True))
        Else
            'The value is a direct value
            Call curParentNode.SetAttribute("value", cText)
        End If

        Dim tmpOtherNode As XmlElement = Nothing
        If Run(iDoc, tmpOtherNode, curParentNode, iParentForm, iWizardMode) Then
            ' The result copies the attributes of the value or of the bi:text child. Its inner
            ' text is a summary for display. With the localized label "Text", localkey 3 gives
            ' "Text: {3}", bextextkey ABC gives "Text: [ABC]", and program P with key 10 gives
            ' "Text: (P-10)".
            Dim dirtyElement As XmlElement = iDoc.CreateElement( _
                "bi", _
                "text", _
                "http://xml.sap.com/2005/01/bi/wad/bisp")
            If curParentNode.HasAttribute("value") Then
                Call dirtyElement.SetAttribute("value", WADHTMLEntities.ReplaceLineBreaksWithSpacesAndCleanseDoubleSpaces( _
                    curParentNode.GetAttribute("value").Trim))
            ElseIf curParentNode.ChildNodes.Count = 1 Then
                Dim cAttr As XmlAttribute
                For Each cAttr In curParentNode.ChildNodes.Item(0).Attributes
                    dirtyElement.SetAttribute(cAttr.Name, cAttr.Value)
                Next
            Else
                Log.Trace.Fail("Could not retrive data from node!", "")
            End If
            ' A direct value appears both as the value attribute and as the inner text, each
            ' trimmed and with line breaks turned into spaces.
            If dirtyElement.HasAttribute("value") Then
                dirtyElement.InnerText = WADHTMLEntities.ReplaceLineBreaksWithSpacesAndCleanseDoubleSpaces( _
                    curParentNode.GetAttribute("value").Trim)
            ElseIf dirtyElement.HasAttribute("localkey") Then
                dirtyElement.InnerText = WADR3Text.WADText("736", "Text") & ": {" & dirtyElement.GetAttribute("localkey") & "}"
            ElseIf dirtyElement.HasAttribute("bextextkey") Then
                dirtyElement.InnerText = WADR3Text.WADText("736", "Text") & ": [" & dirtyElement.GetAttribute("bextextkey") & "]"
            ElseIf dirtyElement.HasAttribute("program") AndAlso dirtyElement.HasAttribute("key") Then
                dirtyElement.InnerText = WADR3Text.WADText("736", "Text") & ": (" & dirtyElement.GetAttribute("program") & "-" & dirtyElement.GetAttribute("key") & ")"
            Else
                'Should never happen, unless someone will change the interface to the text dialog
                Log.Trace.Fail("Unknown BI-text tag. Visualized value will eb set to default", "")
                dirtyElement.InnerText = WADR3Text.WADText("736", "Text") & ": " & dirtyElement.GetAttribute("value")
            End If

            cText = dirtyElement.OuterXml
            Run = True
        Else
            Run = False
        End If

    End Function

    ''' <summary>
    ''' Fetches the report text on demand and reports problems on the status bar. It needs a
    ''' connection and a report name. A report status of -1 shows a message box, but retrieval is
    ''' still attempted. The sentinel result is reported as an error and leaves the preview
    ''' unchanged.
    ''' </summary>
    Private Sub btnRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetrieve.Click
        If False = Communication.CommunicationFactory.Connected Then
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.EISERROR, WADR3Text.cIMPOSSIBLENOTCON))
            Exit Sub
        End If
        If Me.txtReportName.Text = String.Empty Then
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.EISFAILED, WADR3Text.WADText("270", "Please specify an ABAP-Reportname")))
            Exit Sub
        End If

        If -1 = BExTexts.DetermineReportStatus(Me.txtReportName.Text) Then
            Message.MsgBox(WADR3Text.WADText("763", "The message could not be retrieved at the backend"), MsgBoxStyle.OkOnly, Nothing)
        End If

        Dim bwText As String = BExTextPool.BWTextReport( _
                                    Me.txtReportName.Text, _
                                Me.txtReportKey.Text, _
                                cNEVER)
        If bwText = cNEVER Then
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.EISERROR, WADR3Text.WADText(WADR3Text.cIMPOSSIBLENOTCON, "Text or key not present (in Language) ")))
        Else
            Me.txtOrig.Text = bwText
        End If

    End Sub

    ''' <summary>
    ''' btnSave.Visible serves as the edit-state flag. SetOrigInput shows Save only in edit mode, so
    ''' this button toggles between edit and read-only.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        If btnSave.Visible Then
            SetOrigInput(False)
        Else
            SetOrigInput(True)
            txtOrig.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Offers to save any pending edit, then adds a placeholder row under a fresh key. It selects
    ''' that key and opens the preview for typing.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        txtOrig_Leave(Nothing, Nothing)
        Dim newkey As String = GenerateNewKey()
        cmbTemplateKey.SelectedKey = newkey
        Log.Debug.Assert(cmbTemplateKey.SelectedKey = newkey, "New Row was not correctly created!", "")
        SetOrigInput(True)
        txtOrig.Focus()
    End Sub

    ''' <summary>
    ''' Stores the edited preview as the current-language text of the selected key. It creates the
    ''' row if missing, rebuilds the combo, reselects the key, and returns to read-only mode. Text
    ''' that still starts with "%NO_TRANS%" is not stored; the notice says to keep the prefix to
    ''' leave the text untranslated.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtOrig.Text.StartsWith("%NO_TRANS%") Then
            SetOrigInput(False)
            Exit Sub
        End If
        Dim cRow As LOCALTEXTRow = _
            CType(BExCommonData.SelectSingleRow(MyTextsArray, _
            "KEY='" & cmbTemplateKey.SelectedKey & "' AND LANG='" & LangConversion.Convert2to1(WADStatics.CurrentISOLang) & "'"), _
            LOCALTEXTRow)
        If cRow Is Nothing Then
            cRow = MyTextsArray.AddLOCALTEXTRow( _
                cmbTemplateKey.SelectedKey, LangConversion.Convert2to1(WADStatics.CurrentISOLang), txtDirect.Text, cmbTemplateKey.SelectedKey & ": " & txtOrig.Text.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " "))
        End If
        ' The row's text is set even if it was just created, replacing the txtDirect value used
        ' when adding it.
        cRow._TEXT = txtOrig.Text
        ' The display string uses spaces for line breaks. Key 3 with text "Sales" and "Total" on
        ' two lines becomes "3: Sales Total".
        cRow.KEY_N_TEXT = cmbTemplateKey.SelectedKey & ": " & txtOrig.Text.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        cRow.AcceptChanges()
        cRow.Table.AcceptChanges()
        UpdateComboBoxWithActualTexts()
        cmbTemplateKey.SelectedKey = cRow.KEY
        SetOrigInput(False)
    End Sub

    ''' <summary>
    ''' Refreshes the preview for the selected key in the current language, leaving edit mode when a
    ''' row is found. Without such a row, a non-empty key that has rows in other languages gets the
    ''' "%NO_TRANS%" notice listing them. A key with no rows at all clears the preview. An empty key
    ''' leaves the preview unchanged.
    ''' </summary>
    Private Sub cmbTemplateKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemplateKey.SelectedIndexChanged
        If mInitializingComboBox Then Exit Sub
        Dim cKey As String = cmbTemplateKey.SelectedKey
        Dim cTextRow As LOCALTEXTRow = _
          CType(BExCommonData.SelectSingleRow( _
                MyTextsArray, _
                "KEY='" & cmbTemplateKey.SelectedKey & "' AND LANG='" & LangConversion.Convert2to1(WADStatics.CurrentISOLang) & "'"), _
                LOCALTEXTRow)

        If cTextRow Is Nothing Then
            Dim curLanguage As String = LangConversion.Convert2to1(WADStatics.CurrentISOLang)

            Dim cRow As LOCALTEXTRow
            If cmbTemplateKey.SelectedKey <> String.Empty Then
                'If Not Key Emtpy means that the Language is wrong
                cRow = CType(BExCommonData.SelectSingleRow(MyTextsArray, _
                   "KEY='" & cmbTemplateKey.SelectedKey & "'"), _
                   LOCALTEXTRow)
                If cRow Is Nothing Then
                    Log.Debug.Fail("wow. the text is not in the list!", "")
                    txtOrig.Text = ""
                    Exit Sub
                End If
            End If

            Dim curDisplayString As String = ""
            curDisplayString = "%NO_TRANS% " + WADR3Text.WADText("X11", "Translation in this language Missing! Keep the prefix if you do not want to translate it!")
            For Each cLangRow As LOCALTEXTRow In MyTextsArray
                If cLangRow.KEY = cmbTemplateKey.SelectedKey Then
                    curDisplayString += vbCrLf & LangConversion.Convert1to2(cLangRow.LANG) & ": " & cLangRow._TEXT
                End If
            Next
            If cmbTemplateKey.SelectedKey <> String.Empty Then
                txtOrig.Text = curDisplayString
            End If
            Exit Sub
        End If

        txtOrig.Text = cTextRow._TEXT
        SetOrigInput(False)
    End Sub

    ''' <summary>
    ''' Looks up the selected key in the global text pool table. Here the match uses LANGU with the
    ''' ISO language as returned, not the converted form used for template texts. A missing row
    ''' shows a "%NO_TRANS%" notice. The preview is always left read-only.
    ''' </summary>
    Private Sub cmbBExTextpoolKey_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim cKey As String = Me.cmbBExTextpoolKey.Text
        Dim dtsBExTexts As BExTextsServices.dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable
        dtsBExTexts = BExdlgTextpoolMaintenance.DTABEXTexts
        Dim cTextRow As BExTextsServices.dtsBExTextPoolTexts.DTABEXTEXTPOOLRow = _
           CType( _
               BExCommonData.SelectSingleRow( _
                   dtsBExTexts, _
                "KEY='" & Me.cmbBExTextpoolKey.Text & "' AND LANGU='" & WADStatics.CurrentISOLang & "'"), _
                    BExTextsServices.dtsBExTextPoolTexts.DTABEXTEXTPOOLRow)

        If cTextRow Is Nothing Then
            txtOrig.Text = "%NO_TRANS% " + WADR3Text.WADText("X23", "Translation in this language Missing!")
        Else
            txtOrig.Text = cTextRow.TEXT
        End If
        SetOrigInput(False)
        Call Me.cmbBExTextpoolKey.RegSetValue()
    End Sub

    ''' <summary>
    ''' Returns the lowest free numeric key from 1 to 999. For example, with keys 1 and 2 in use, it
    ''' returns "3". It also adds an empty current-language row for that key, with display string "3
    ''' :", and rebuilds the combo so the key can be selected at once. When all 999 are taken, it
    ''' shows a message and returns "XXX" without adding a row.
    ''' </summary>
    Private Function GenerateNewKey() As String

        For curKeyInt As Integer = 1 To 999
            Dim curKey As String = curKeyInt.ToString

            Dim cTextRow As LOCALTEXTRow = _
                CType(BExCommonData.SelectSingleRow( _
                MyTextsArray, _
                    "KEY='" & curKey & "'"), _
                        LOCALTEXTRow)

            If Not cTextRow Is Nothing Then
                Continue For
            End If

            cTextRow = MyTextsArray.AddLOCALTEXTRow( _
                curKey, LangConversion.Convert2to1(WADStatics.CurrentISOLang), "", curKey & " :")
            cTextRow.AcceptChanges()
            cTextRow.Table.AcceptChanges()
            UpdateComboBoxWithActualTexts()
            GenerateNewKey = curKey
            Exit Function
        Next
        Call Message.MsgBox("Key Space Exhausted, beginning to overwrite entries!!!", MsgBoxStyle.OkOnly, Nothing)
        Return "XXX"
    End Function
    ''' <summary>
    ''' Switches the preview between edit mode, which is writable with a white background and shows
    ''' Save, and preview mode, which is read-only with the inactive caption color and shows Edit.
    ''' The accessible name and group caption change with it.
    ''' </summary>
    Private Sub SetOrigInput(ByVal iState As Boolean)
        If iState Then
            Me.txtOrig.AccessibleName = ""
            Me.grpTextEdit.Text = WADR3Text.WADText("981", "Current Text Input")
            Me.btnChange.Visible = False
            Me.btnSave.Visible = True
            Me.txtOrig.BackColor = System.Drawing.Color.White
            Me.txtOrig.Cursor = System.Windows.Forms.Cursors.IBeam
            Me.txtOrig.ReadOnly = False
        Else
            Me.txtOrig.AccessibleName = WADR3Text.WADText("982", "read only")
            Me.grpTextEdit.Text = WADR3Text.WADText("979", "Current Text Preview")
            Me.btnSave.Visible = False
            Me.btnChange.Visible = True
            Me.txtOrig.BackColor = System.Drawing.SystemColors.InactiveCaption
            Me.txtOrig.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.txtOrig.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the global text maintenance dialog. An empty result means nothing was chosen.
    ''' Otherwise the returned key is selected and the preview refreshed.
    ''' </summary>
    Private Sub btnMaintainBExTextpool_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMaintainBExTextpool.Click
        Dim newKey As String = BExdlgTextpoolMaintenance.MaintainBExTextpool(Me)
        If newKey = String.Empty Then Exit Sub
        Me.cmbBExTextpoolKey.Text = newKey
        cmbBExTextpoolKey_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Prompts to save only in template mode while the preview is editable. A Yes answer saves
    ''' through btnSave_Click. Any other answer moves focus to the Save button and leaves the edit
    ''' unsaved and editable.
    ''' </summary>
    Private Sub txtOrig_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If rbnTemplateText.Checked = False Then
            Exit Sub
        End If
        If Me.txtOrig.ReadOnly Then
            Exit Sub
        End If
        If mLeaveProcessing Then
            Exit Sub
        End If

        mLeaveProcessing = True
        Dim answer As MsgBoxResult
        answer = Message.MsgBox("Save the text changes?", MsgBoxStyle.YesNo, Nothing)
        If answer = MsgBoxResult.Yes Then
            btnSave_Click(Nothing, Nothing)
        ElseIf answer = MsgBoxResult.No Then
            btnSave.Focus()
        ElseIf answer = MsgBoxResult.Abort Then
            btnSave.Focus()
        Else
            Log.Trace.Fail("Wrong Msg Answer", "")
            btnSave.Focus()
        End If
        mLeaveProcessing = False
    End Sub

End Class
