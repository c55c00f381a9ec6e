Imports com.sap.bi.et.wad.wiz
Imports WADExample

''' <summary>J6 (text), J7 (URI).</summary>
Public Class TextTests
    ''' <summary>
    ''' Returns the caption parameter of the analysis item in the loaded sample, as the same element
    ''' the dialogs edit, so the assertions read whatever the dialog wrote into it.
    ''' </summary>
    Private Shared Function Caption() As XmlElement
        Return MainForm.Find("//bi:item[@name='ANALYSIS_ITEM_1']/bi:param[@name='CAPTION']")
    End Function
    ''' <summary>
    ''' Returns the URL parameter of the link item in the loaded sample, as the same element the URI
    ''' dialog edits.
    ''' </summary>
    Private Shared Function URL() As XmlElement
        Return MainForm.Find("//bi:item[@name='LINK_ITEM_1']/bi:param[@name='URL']")
    End Function

    ''' <summary>J6 on the parameter; iAct ends the dialog.</summary>
    Private Shared Function RunText(ByVal iParam As XmlElement, ByVal iAct As Action(Of WADdlgBIText)) As Boolean
        ' Registers iAct as the handler for the text dialog and then starts it on the parameter's
        ' owner document; in these tests Run gives True when the handler clicks OK and False when
        ' it clicks Cancel.
        Return New DialogScript().On(Of WADdlgBIText)(iAct).Run(Function() WADdlgBIText.Run(iParam.OwnerDocument, Nothing, iParam, Nothing))
    End Function

    ''' <summary>J7 on the parameter; iAct ends the dialog.</summary>
    Private Shared Function RunURI(ByVal iParam As XmlElement, ByVal iAct As Action(Of WADdlgBIURN)) As Boolean
        ' Same pattern as RunText, but for the URI dialog.
        Return New DialogScript().On(Of WADdlgBIURN)(iAct).Run(Function() WADdlgBIURN.Run(iParam.OwnerDocument, Nothing, iParam, Nothing))
    End Function

    ''' <summary>
    ''' Joins with commas the names of every checked radio button anywhere inside the form; with one
    ''' choice selected this is a single name, and with none it is an empty string.
    ''' </summary>
    Private Shared Function Checked(ByVal iForm As Form) As String
        Return String.Join(",", MainForm.Descendants(iForm).OfType(Of RadioButton)().Where(Function(r) r.Checked).Select(Function(r) r.Name))
    End Function

    <Fact>
    Public Sub J6_CaptionOpensOnItsTemplateTextAndOKKeepsIt()
        MainForm.LoadSample()
        Dim lParam = Caption()
        Dim lChoice As String = Nothing, lPreview As String = Nothing
        ' State is read inside the handler, before OK is clicked, because the controls are only
        ' reachable while the dialog is open.
        Assert.True(RunText(lParam, Sub(f)
                                        lChoice = Checked(f)
                                        lPreview = DialogScript.Ctl(Of TextBox)(f, "txtOrig").Text
                                        DialogScript.Click(f, "btnOK")
                                    End Sub))
        Assert.Equal("rbnTemplateText", lChoice)
        Assert.Equal("Sales overview", lPreview)
        ' OK without edits must neither add nor replace children: the one text child with local
        ' key TXT_TITLE stays.
        Assert.Equal(1, lParam.ChildNodes.Count)
        Assert.Equal("TXT_TITLE", CType(lParam.FirstChild, XmlElement).GetAttribute("localkey"))
    End Sub

    ''' <summary>
    ''' Each row selects one text kind, fills it in and clicks OK, then checks the attributes
    ''' written, reopens the dialog, cancels and checks that the same choice and text come back.
    ''' </summary>
    <Theory>
    <InlineData("rbnDirectText", "value=Local text two", "Local text two")>
    <InlineData("rbnReportText", "program=ZWAD_SALES_TEXTS,key=002", "ZWAD_SALES_TEXTS-002")>
    <InlineData("rbnTemplateText", "localkey=TXT_REGION", "%NO_TRANS%")>
    <InlineData("rbnBExTextpool", "bextextkey=TEST_KEY", "Test text")>
    Public Sub J6_EachTextKindWrittenAsItsAttributeAndReadBackIntoItsChoice(ByVal iChoice As String, ByVal iAttributes As String, ByVal iShown As String)
        MainForm.LoadSample()
        Dim lParam = Caption()
        Dim lMissingName As String = Nothing, lRetrieved As String = Nothing
        Dim lScript = New DialogScript().On(Of WADdlgBIText)(
            Sub(f)
                DialogScript.Ctl(Of RadioButton)(f, iChoice).Checked = True
                Select Case iChoice
                    Case "rbnDirectText"
                        ' The double space, the line break and the trailing space test
                        ' normalisation: the expected value is "Local text two", so whitespace
                        ' runs collapse to one space and the trailing space is dropped.
                        DialogScript.Ctl(Of TextBox)(f, "txtDirect").Text = "Local  text" & vbCrLf & "two "
                    Case "rbnReportText"
                        ' The first Retrieve runs with the report name still empty, so the message
                        ' manager's last message is captured for the missing-name check. The
                        ' second run, after the name and key are set, fills the preview.
                        DialogScript.Click(f, "btnRetrieve")
                        lMissingName = com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage.MsgDisplayText
                        DialogScript.Ctl(Of TextBox)(f, "txtReportName").Text = "ZWAD_SALES_TEXTS"
                        DialogScript.Ctl(Of ComboBox)(f, "txtReportKey").Text = "002"
                        DialogScript.Click(f, "btnRetrieve")
                        lRetrieved = DialogScript.Ctl(Of TextBox)(f, "txtOrig").Text
                    Case "rbnTemplateText"
                        ' The template key is chosen through the combo's SelectedKey, not its
                        ' displayed text.
                        DialogScript.Ctl(Of com.sap.bi.et.wad.ui.Controls.BExBCDataBoundComboBox)(f, "cmbTemplateKey").SelectedKey = "TXT_REGION"
                    Case "rbnBExTextpool"
                        ' This button opens a second window, which the handler registered by title
                        ' below fills in and confirms.
                        DialogScript.Click(f, "btnMaintainBExTextpool")
                End Select
                DialogScript.Click(f, "btnOK")
            End Sub)
        ' Only the text-pool row opens the "Global text" window, so the title handler is added
        ' only for it. It enters TEST_KEY and "Test text", which is why bextextkey=TEST_KEY is
        ' expected.
        If iChoice = "rbnBExTextpool" Then
            lScript.OnTitle("Global text", Sub(f)
                                                DialogScript.Ctl(Of TextBox)(f, "txtKey").Text = "TEST_KEY"
                                                DialogScript.Ctl(Of TextBox)(f, "txtText").Text = "Test text"
                                                DialogScript.Click(f, "btnOK")
                                            End Sub)
        End If
        Assert.True(lScript.Run(Function() WADdlgBIText.Run(lParam.OwnerDocument, Nothing, lParam, Nothing)))

        ' Direct text is written as a value attribute on the parameter itself, and every other
        ' kind as attributes of a single child element. That is why the element inspected and the
        ' expected child count (0 or 1) depend on the row.
        Dim lWritten As XmlElement = If(iChoice = "rbnDirectText", lParam, CType(lParam.FirstChild, XmlElement))
        ' Attributes other than name are compared as name=value pairs in document order, so report
        ' text must write program before key.
        Assert.Equal(iAttributes, String.Join(",", lWritten.Attributes.Cast(Of XmlAttribute)().Where(Function(a) a.Name <> "name").Select(Function(a) a.Name & "=" & a.Value)))
        Assert.Equal(If(iChoice = "rbnDirectText", 0, 1), lParam.ChildNodes.Count)
        If iChoice = "rbnReportText" Then
            Assert.Equal("Please specify an ABAP-Reportname", lMissingName)
            Assert.Equal("Revenue by region", lRetrieved)
        End If

        Dim lChoice As String = Nothing, lShown As String = Nothing
        ' Cancel must make Run return False. The handler records the checked choice and the text
        ' each kind shows.
        Assert.False(RunText(lParam, Sub(f)
                                         lChoice = Checked(f)
                                         Select Case iChoice
                                             Case "rbnDirectText" : lShown = DialogScript.Ctl(Of TextBox)(f, "txtDirect").Text
                                             ' Report text is rebuilt as name-key, for example
                                             ' "ZWAD_SALES_TEXTS-002", to compare with the row's
                                             ' expected text.
                                             Case "rbnReportText" : lShown = DialogScript.Ctl(Of TextBox)(f, "txtReportName").Text & "-" & DialogScript.Ctl(Of ComboBox)(f, "txtReportKey").Text
                                             Case Else : lShown = DialogScript.Ctl(Of TextBox)(f, "txtOrig").Text
                                         End Select
                                         DialogScript.Click(f, "btnCancel")
                                     End Sub))
        Assert.Equal(iChoice, lChoice)
        ' The comparison is a prefix because the preview can hold more than one line. For the
        ' template row it starts with %NO_TRANS% and ends with a "DE: Region" line.
        Assert.StartsWith(iShown, lShown)
        If iChoice = "rbnTemplateText" Then Assert.EndsWith(vbCrLf & "DE: Region", lShown)
    End Sub

    ''' <summary>
    ''' In the string form no document is passed. The input string goes in through the variable and
    ''' comes back as a text element. Its inner text is the label: braces for a local key, square
    ''' brackets for a text-pool key, parentheses around program-key for report text. Plain input
    ''' becomes a value attribute with its spaces collapsed.
    ''' </summary>
    <Theory>
    <InlineData("<bi:text xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" localkey=""TXT_TITLE"" />", "localkey", "Text: {TXT_TITLE}")>
    <InlineData("<bi:text xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" bextextkey=""TOTAL"" />", "bextextkey", "Text: [TOTAL]")>
    <InlineData("<bi:text xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" program=""ZWAD_SALES_TEXTS"" key=""001"" />", "program,key", "Text: (ZWAD_SALES_TEXTS-001)")>
    <InlineData("Plain  <b>text", "value", "Plain <b>text")>
    Public Sub J6_StringFormReturnsTheTextElementWithItsLabel(ByVal iText As String, ByVal iAttributes As String, ByVal iLabel As String)
        MainForm.LoadSample()
        ' lText is passed by reference inside the lambda, so after Run it holds the returned
        ' element string rather than the input.
        Dim lText As String = iText
        Assert.True(New DialogScript().On(Of WADdlgBIText)(Sub(f) DialogScript.Click(f, "btnOK")).Run(Function() WADdlgBIText.Run(Nothing, lText, Nothing)))
        Dim lDoc As New XmlDocument
        lDoc.LoadXml(lText)
        Assert.Equal("text", lDoc.DocumentElement.LocalName)
        ' Namespace declarations are skipped by their prefix, so only the data attributes remain,
        ' listed in document order.
        Assert.Equal(iAttributes, String.Join(",", lDoc.DocumentElement.Attributes.Cast(Of XmlAttribute)().Where(Function(a) a.Prefix <> "xmlns").Select(Function(a) a.Name)))
        Assert.Equal(iLabel, lDoc.DocumentElement.InnerText)
    End Sub

    ''' <summary>
    ''' Keys 1, 2 and 4 are added, so the lowest free key is 3, where the highest key plus one would
    ''' give 5. The saved text must then carry EN, not the DE of the added texts.
    ''' </summary>
    <Fact>
    Public Sub J6_NewTemplateTextGetsTheLowestFreeKeyAndIsSavedInTheCurrentLanguage()
        MainForm.LoadSample()
        Dim lTexts As XmlElement = MainForm.Find("/bi:bisp/bi:localtexts")
        For Each lKey In {"1", "2", "4"}
            Dim lE = lTexts.OwnerDocument.CreateElement("bi", "localtext", lTexts.NamespaceURI)
            lE.SetAttribute("key", lKey)
            lE.SetAttribute("lang", "DE")
            lE.InnerText = "Text " & lKey
            lTexts.AppendChild(lE)
        Next
        Dim lParam = Caption()
        Dim lNewKey As String = Nothing
        Assert.True(RunText(lParam, Sub(f)
                                        DialogScript.Click(f, "btnNew")
                                        lNewKey = DialogScript.Ctl(Of com.sap.bi.et.wad.ui.Controls.BExBCDataBoundComboBox)(f, "cmbTemplateKey").SelectedKey
                                        DialogScript.Ctl(Of TextBox)(f, "txtOrig").Text = "Net sales"
                                        ' Save stores "Net sales" under the new key in the local
                                        ' texts before OK writes that key onto the parameter.
                                        DialogScript.Click(f, "btnSave")
                                        DialogScript.Click(f, "btnOK")
                                    End Sub))
        ' Confirms that New picked the gap at 3.
        Assert.Equal("3", lNewKey)
        Assert.Equal("3", CType(lParam.FirstChild, XmlElement).GetAttribute("localkey"))
        Dim lSaved = MainForm.Find("/bi:bisp/bi:localtexts/bi:localtext[@key='3']")
        Assert.Equal("EN", lSaved.GetAttribute("lang"))
        Assert.Equal("Net sales", lSaved.InnerText)
    End Sub

    <Fact>
    Public Sub J7_URLTypedIsWrittenAsValueAndStringFormReturnsIt()
        MainForm.LoadSample()
        Dim lParam = URL()
        Dim lShown As String = Nothing
        Assert.True(RunURI(lParam, Sub(f)
                                       lShown = DialogScript.Ctl(Of TextBox)(f, "txtURLDirect").Text
                                       DialogScript.Ctl(Of TextBox)(f, "txtURLDirect").Text = "http://www.example.org/sales"
                                       DialogScript.Click(f, "btnOK")
                                   End Sub))
        Assert.Equal("http://www.example.com/", lShown)
        Assert.Equal("http://www.example.org/sales", lParam.GetAttribute("value"))

        Dim lText As String = "http://www.example.org/sales"
        Assert.True(New DialogScript().On(Of WADdlgBIURN)(Sub(f)
                                                              DialogScript.Ctl(Of TextBox)(f, "txtURLDirect").Text = "http://www.example.org/"
                                                              DialogScript.Click(f, "btnOK")
                                                          End Sub).Run(Function() WADdlgBIURN.Run(Nothing, lText, Nothing)))
        ' lText was passed by reference, so it now holds the URL typed in the dialog.
        Assert.Equal("http://www.example.org/", lText)
    End Sub

    <Fact>
    Public Sub J7_MimeFileBrowsedIsWrittenAndReopenedUnderTheMimeChoice()
        MainForm.LoadSample()
        Dim lParam = URL()
        Assert.True(New DialogScript().On(Of WADdlgBIURN)(
            Sub(f)
                ' Each handler is keyed by form type, so the browser handler runs when
                ' btnMimeSelect opens that window, before the OK click.
                DialogScript.Ctl(Of RadioButton)(f, "rbnMime").Checked = True
                DialogScript.Click(f, "btnMimeSelect")
                DialogScript.Click(f, "btnOK")
            End Sub).On(Of BexMime.Browser)(
            Sub(f)
                ' The first tree view in the browser is walked from its first root node by the
                ' exact text of each level. First throws if a level has no match, which fails the
                ' test.
                Dim lTree = MainForm.Descendants(f).OfType(Of TreeView)().First()
                Dim lNode As TreeNode = lTree.Nodes(0)
                For Each lPart In {"Customer", "Images", "logo.gif"}
                    lNode = lNode.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = lPart)
                Next
                lTree.SelectedNode = lNode
                DialogScript.Click(f, "OK")
            End Sub).Run(Function() WADdlgBIURN.Run(lParam.OwnerDocument, Nothing, lParam, Nothing)))
        Assert.Equal("bwmimerep:///sap/bw/Mime/Customer/Images/logo.gif", lParam.GetAttribute("value"))

        Dim lChoice As String = Nothing, lShown As String = Nothing
        Assert.False(RunURI(lParam, Sub(f)
                                        lChoice = Checked(f)
                                        lShown = DialogScript.Ctl(Of TextBox)(f, "txtMime").Text
                                        DialogScript.Click(f, "btnCancel")
                                    End Sub))
        Assert.Equal("rbnMime", lChoice)
        Assert.Equal("bwmimerep:///sap/bw/Mime/Customer/Images/logo.gif", lShown)
    End Sub

    <Fact>
    Public Sub J7_CommandChoiceWritesNVKeepsTheCommandsAndURLRemovesThem()
        MainForm.LoadSample()
        Dim lParam = URL()
        ' Command chosen over a URL; the command wizard (J5) is left at once.
        Assert.True(New DialogScript().On(Of WADdlgBIURN)(
            Sub(f)
                ' The wizard opened by btnEditCommand is cancelled by its own handler. OK in the
                ' URI dialog still writes %NV%.
                DialogScript.Ctl(Of RadioButton)(f, "rbnCommand").Checked = True
                DialogScript.Click(f, "btnEditCommand")
                DialogScript.Click(f, "btnOK")
            End Sub).On(Of WADdlgBICommandWizard)(Sub(f) DialogScript.Click(f, "btnCancel")).Run(Function() WADdlgBIURN.Run(lParam.OwnerDocument, Nothing, lParam, Nothing)))
        Assert.Equal("%NV%", lParam.GetAttribute("value"))

        ' A parameter with a command opens on the command choice; OK keeps the command, URL removes it.
        lParam.AppendChild(lParam.OwnerDocument.ImportNode(MainForm.Find("//bi:command[@type='BACK_TO_START']"), True))
        ' The imported copy of the sample's BACK_TO_START command is now the parameter's only
        ' child, and the dialog should show its type.
        Dim lChoice As String = Nothing, lShown As String = Nothing
        Assert.True(RunURI(lParam, Sub(f)
                                       lChoice = Checked(f)
                                       lShown = DialogScript.Ctl(Of TextBox)(f, "txtCommand").Text
                                       DialogScript.Click(f, "btnOK")
                                   End Sub))
        Assert.Equal("rbnCommand", lChoice)
        Assert.Equal("BACK_TO_START", lShown)
        Assert.Equal("%NV%", lParam.GetAttribute("value"))
        ' OK under the command choice leaves the command child in place.
        Assert.Equal(1, lParam.ChildNodes.Count)
        Assert.True(RunURI(lParam, Sub(f)
                                       DialogScript.Ctl(Of RadioButton)(f, "rbnURL").Checked = True
                                       DialogScript.Ctl(Of TextBox)(f, "txtURLDirect").Text = "http://www.example.com/"
                                       DialogScript.Click(f, "btnOK")
                                   End Sub))
        Assert.Equal("http://www.example.com/", lParam.GetAttribute("value"))
        ' Choosing URL writes the typed value and drops the command child, leaving no children.
        Assert.Equal(0, lParam.ChildNodes.Count)
    End Sub
End Class
