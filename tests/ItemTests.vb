Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz
Imports WADExample

''' <summary>J10, J11, J21, J23.</summary>
Public Class ItemTests
    ''' <summary>
    ''' The format slot {0} takes a parameter name, and the path is scoped to parameters below the
    ''' dropdown item.
    ''' </summary>
    Private Const cDropdownParam As String = "//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='{0}']"

    ''' <summary>Selects the parameter row in the dialog's parameter table and sets its value.</summary>
    Private Shared Sub SetParameter(ByVal f As Form, ByVal iName As String, ByVal iValue As String)
        ' The table is found here by its control name, ctlMDItemParameter, and the row by its
        ' trimmed first column.
        Dim lTable As Control = DialogScript.Ctl(Of Control)(f, "ctlMDItemParameter")
        MainForm.Descendants(lTable).OfType(Of ListView)().First().Items.Cast(Of ListViewItem)().First(Function(r) r.Text.Trim() = iName).Selected = True
        MainForm.Descendants(lTable).OfType(Of TextBox)().First().Text = iValue
        ' Only Set is clicked, so the row holds the value. The caller decides whether the dialog
        ' is then closed with OK or Cancel.
        DialogScript.Click(lTable, "Set")
    End Sub

    ''' <summary>The value help on a parameter of the page, with the person's steps; the parameter's element afterwards.</summary>
    Private Shared Function Pick(ByVal iXPath As String, ByVal iSteps As Action(Of WADdlgValueHelpSelect), Optional ByRef oOK As Boolean = False) As XmlElement
        ' The parameter instance wraps the element found by iXPath. Run returns PickValueHelp's
        ' Boolean into oOK, which the caller may ignore, and the returned lPI.Node lets the caller
        ' see what the dialog wrote.
        Dim lPI As WADcParameterInstance = MainForm.ParamInstance(MainForm.Find(iXPath))
        oOK = New DialogScript().On(Of WADdlgValueHelpSelect)(iSteps).Run(Function() MainForm.PickValueHelp(lPI))
        Return lPI.Node
    End Function

    <Fact>
    Public Sub J10_OKMergesTheEditedParametersIntoTheSameElement()
        MainForm.LoadSample()
        Dim lItem As XmlElement = MainForm.Find("//bi:item[@name='CHART_ITEM_1']")
        Dim lNode As XmlElement = lItem
        ' After OK, lNode must still be the very element it was before, so the edited parameters
        ' are merged into the existing element and not swapped for a new one.
        Dim lOK = New DialogScript().On(Of WADdlgMaintainMItem)(Sub(f)
                                                                   SetParameter(f, "WIDTH", "640")
                                                                   DialogScript.Click(f, "btnOK")
                                                               End Sub).Run(Function() WADdlgMaintainMItem.MaintainItem(lNode, Nothing))
        Assert.True(lOK)
        Assert.Same(lItem, lNode)
        Assert.Same(lItem, MainForm.Find("//bi:item[@name='CHART_ITEM_1']"))
        Assert.Equal("640", MainForm.Find("//bi:item[@name='CHART_ITEM_1']/bi:param[@name='WIDTH']").GetAttribute("value"))
        ' A parameter the dialog did not touch keeps its value after the merge.
        Assert.Equal("DP_1", MainForm.Find("//bi:item[@name='CHART_ITEM_1']/bi:param[@name='DATA_PROVIDER_REF']").GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J10_CancelLeavesTheItemUnchanged()
        MainForm.LoadSample()
        Dim lItem As XmlElement = MainForm.Find("//bi:item[@name='LINK_ITEM_1']")
        ' The whole markup is snapshotted, so any change at all, not only to TARGET, would fail
        ' the comparison below.
        Dim lBefore As String = lItem.OuterXml
        Dim lOK = New DialogScript().On(Of WADdlgMaintainMItem)(Sub(f)
                                                                   SetParameter(f, "TARGET", "_self")
                                                                   DialogScript.Click(f, "btnCancel")
                                                               End Sub).Run(Function() WADdlgMaintainMItem.MaintainItem(CType(lItem.ParentNode, XmlElement), lItem, Nothing))
        Assert.False(lOK)
        Assert.Equal(lBefore, lItem.OuterXml)
    End Sub

    <Fact>
    Public Sub J10_ReusableItemNeedsADescription()
        MainForm.LoadSample()
        ' The reusable item comes from the backend catalog through MainForm.ReusableItem.
        Dim lItem As XmlElement = MainForm.ReusableItem("0RWI_SALES_CHART")
        Dim lRefused As Boolean
        Dim lShown As String = Nothing
        ' There are three steps in order. First the description is cleared and OK is pressed. Then
        ' the message box whose title contains "Designer" is answered with its OK button, which is
        ' found by text. Finally the item dialog, back on top, gets a description and OK.
        Dim lOK = New DialogScript().On(Of WADdlgMaintainMItem)(Sub(f)
                                                                   lShown = DialogScript.Ctl(Of TextBox)(f, "txtItemDescription").Text
                                                                   DialogScript.Ctl(Of TextBox)(f, "txtItemDescription").Text = ""
                                                                   DialogScript.Click(f, "btnOK")
                                                               End Sub).OnTitle("Designer", Sub(f)
                                                                                                                lRefused = True
                                                                                                                DialogScript.Click(f, "OK")
                                                                                                            End Sub).On(Of WADdlgMaintainMItem)(Sub(f)
                                                                                                                                                    DialogScript.Ctl(Of TextBox)(f, "txtItemDescription").Text = "Revenue chart"
                                                                                                                                                    DialogScript.Click(f, "btnOK")
                                                                                                                                                End Sub).Run(Function() WADdlgMaintainMItem.MaintainLibItem(lItem, Nothing))
        ' The description shown when the dialog opened is the item's existing one.
        Assert.Equal("Sales chart", lShown)
        Assert.True(lRefused)
        Assert.True(lOK)
        ' The description is stored in the item's "text" attribute.
        Assert.Equal("Revenue chart", lItem.GetAttribute("text"))
    End Sub

    <Fact>
    Public Sub J10_RunInsertsTheMaintainedItemIntoTheParent()
        MainForm.LoadSample()
        Dim lBody As XmlElement = MainForm.Find("//h:body")
        Dim lItem As XmlElement = MainForm.NewItem("TEXT_ITEM")
        ' The steps are typed as a lambda over WADdlgMaintainMItem so that the same sequence can
        ' be queued for both runs below.
        Dim lSteps = Sub(f As WADdlgMaintainMItem)
                         SetParameter(f, "CSS_CLASS", "HEADING")
                         DialogScript.Click(f, "btnOK")
                     End Sub
        Dim lOK = New DialogScript().On(Of WADdlgMaintainMItem)(lSteps).Run(Function() WADdlgMaintainMItem.Run(lBody.OwnerDocument, lItem, lBody, Nothing))
        Assert.True(lOK)
        ' With a parent given, Run inserts the maintained item under it.
        Assert.Same(lBody, lItem.ParentNode)
        Assert.Equal("HEADING", MainForm.Find("//bi:item[@type='TEXT_ITEM']/bi:param[@name='CSS_CLASS']").GetAttribute("value"))
        ' without a parent the item is edited where it is; without an item there is nothing to show
        Dim lLoose As XmlElement = MainForm.NewItem("TEXT_ITEM")
        ' With no parent, the item is edited where it is and stays loose, with no parent node.
        Assert.True(New DialogScript().On(Of WADdlgMaintainMItem)(lSteps).Run(Function() WADdlgMaintainMItem.Run(lBody.OwnerDocument, lLoose, Nothing, Nothing)))
        Assert.Null(lLoose.ParentNode)
        ' The item is not in the page, so its parameter is looked up by a relative path with the
        ' namespace manager.
        Assert.Equal("HEADING", CType(lLoose.SelectSingleNode("bi:param[@name='CSS_CLASS']", com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr), XmlElement).GetAttribute("value"))
        ' With no item, no dialog opens. The script has no steps, so its Done check passes, and
        ' Run returns False.
        Assert.False(New DialogScript().Run(Function() WADdlgMaintainMItem.Run(lBody.OwnerDocument, Nothing, lBody, Nothing)))
    End Sub

    <Fact>
    Public Sub J11_FilterNarrowsTheListAndTheListedValueIsWritten()
        MainForm.LoadSample()
        Dim lRows As New List(Of Integer)
        Dim lOK As Boolean
        ' The view's row count is recorded three times: unfiltered, after the "0C*" pattern and
        ' after "0REG". The assert expects 4, 2 and 1, which means typing in the filter box
        ' narrows the grid's view at once.
        Dim lNode = Pick(String.Format(cDropdownParam, "CHARACTERISTIC"), Sub(f)
                                                                              Dim lView = CType(DialogScript.Ctl(Of DataGrid)(f, "dtgValues").DataSource, Data.DataView)
                                                                              lRows.Add(lView.Count)
                                                                              DialogScript.Ctl(Of TextBox)(f, "txtPropertyName").Text = "0C*"
                                                                              lRows.Add(lView.Count)
                                                                              DialogScript.Ctl(Of TextBox)(f, "txtPropertyName").Text = "0REG"
                                                                              lRows.Add(lView.Count)
                                                                              ' The listed-value choice is selected before OK on
                                                                              ' the value-help panel, so the single remaining row
                                                                              ' is what gets written.
                                                                              DialogScript.Ctl(Of RadioButton)(f, "rdbtnValuehelp").Checked = True
                                                                              DialogScript.Click(DialogScript.Ctl(Of Control)(f, "ctlValueHelp"), "btnOK")
                                                                          End Sub, lOK)
        Assert.True(lOK)
        Assert.Equal({4, 2, 1}, lRows.ToArray())
        Assert.Equal("0REGION", lNode.GetAttribute("value"))
        ' Both the row's key and its description reach the node, as value and text.
        Assert.Equal("Region", lNode.GetAttribute("text"))
    End Sub

    <Fact>
    Public Sub J11_OpensOnTheStoredValueAndOKKeepsIt()
        MainForm.LoadSample()
        ' The stored value is set before the dialog opens, so the dialog starts from it.
        MainForm.Find(String.Format(cDropdownParam, "CHARACTERISTIC")).SetAttribute("value", "0CALYEAR")
        ' OK with nothing changed must leave the stored value in place.
        Dim lNode = Pick(String.Format(cDropdownParam, "CHARACTERISTIC"), Sub(f) DialogScript.Click(DialogScript.Ctl(Of Control)(f, "ctlValueHelp"), "btnOK"))
        Assert.Equal("0CALYEAR", lNode.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J11_ManualInputIsWritten()
        MainForm.LoadSample()
        Dim lCustom As Boolean
        Dim lNode = Pick(String.Format(cDropdownParam, "CHARACTERISTIC"), Sub(f)
                                                                              DialogScript.Ctl(Of TextBox)(f, "txtCustomValue").Text = "0MATERIAL"
                                                                              ' Typing in the custom box must already have checked
                                                                              ' the custom radio button. This is read before OK.
                                                                              lCustom = DialogScript.Ctl(Of RadioButton)(f, "rdbtnCustom").Checked
                                                                              DialogScript.Click(DialogScript.Ctl(Of Control)(f, "ctlValueHelp"), "btnOK")
                                                                          End Sub)
        Assert.True(lCustom)
        Assert.Equal("0MATERIAL", lNode.GetAttribute("value"))
    End Sub

    <Theory>
    <InlineData("CHARACTERISTIC", "%NM%", "ctlValueHelp")>
    <InlineData("INITIAL_VALUE", "%NV%", "ctlResUnavail")>
    Public Sub J11_DefaultIsTheMarkerOfMandatoryOrNot(ByVal iParam As String, ByVal iMarker As String, ByVal iPanel As String)
        ' Each row pairs a parameter with the marker its default must write and the panel the
        ' dialog must show for it. Only the ctlValueHelp case keeps the listed-value choice
        ' enabled.
        MainForm.LoadSample()
        Dim lListed As Boolean = True
        Dim lPanelShown As Boolean
        Dim lNode = Pick(String.Format(cDropdownParam, iParam), Sub(f)
                                                                    lPanelShown = DialogScript.Ctl(Of Control)(f, iPanel).Visible
                                                                    lListed = DialogScript.Ctl(Of RadioButton)(f, "rdbtnValuehelp").Enabled
                                                                    DialogScript.Ctl(Of RadioButton)(f, "rdbtnDefault").Checked = True
                                                                    DialogScript.Click(DialogScript.Ctl(Of Control)(f, iPanel), "btnOK")
                                                                End Sub)
        Assert.True(lPanelShown)
        Assert.Equal(iPanel = "ctlValueHelp", lListed)
        Assert.Equal(iMarker, lNode.GetAttribute("value"))
        ' Choosing the default writes only the marker, with no text attribute.
        Assert.False(lNode.HasAttribute("text"))
    End Sub

    <Fact>
    Public Sub J11_PredefinedSetGivesOutputValueAndLeavesTheNode()
        MainForm.LoadSample()
        ' The dialog is built by hand here and fed a result set made from the parameter instance,
        ' instead of going through PickValueHelp.
        Dim lPI As WADcParameterInstance = MainForm.ParamInstance(MainForm.Find(String.Format(cDropdownParam, "CHARACTERISTIC")))
        Dim lDialog As New WADdlgValueHelpSelect
        lDialog.PredefinedResultSet = WADF4HelpProvider.ConstructF4SetServerNew(lPI, lPI.MDParam, New WADKeyValueSet(lPI.ParamName))
        ' a message of the backend beside the values: shown below OK and Cancel, not over them
        WADF4HelpProvider.GetValueHelps(Nothing, Nothing, Nothing, Nothing, "CHARACTERISTIC", Nothing, lDialog.PredefinedResultSet)
        ' In predefined-set mode the dialog works on the set filled by the GetValueHelps call
        ' above.
        lDialog.UsePredefinedResultSet = True
        Dim lCovered As Boolean = True
        Dim lResult = New DialogScript().On(Of WADdlgValueHelpSelect)(Sub(f)
                                                                         Dim lHelp = DialogScript.Ctl(Of Control)(f, "ctlValueHelp")
                                                                         Dim lMessages = DialogScript.Ctl(Of Control)(lHelp, "ctlMessages")
                                                                         ' lCovered stays True when the messages are hidden
                                                                         ' or overlap Panel1, so the False assert needs them
                                                                         ' both visible and clear of it.
                                                                         lCovered = Not lMessages.Visible OrElse lMessages.Bounds.IntersectsWith(DialogScript.Ctl(Of Control)(lHelp, "Panel1").Bounds)
                                                                         DialogScript.Ctl(Of TextBox)(f, "txtPropertyName").Text = "0CAL"
                                                                         DialogScript.Ctl(Of RadioButton)(f, "rdbtnValuehelp").Checked = True
                                                                         DialogScript.Click(DialogScript.Ctl(Of Control)(f, "ctlValueHelp"), "btnOK")
                                                                     End Sub).Run(Function() lDialog.ShowDialog())
        Assert.Equal(DialogResult.OK, lResult)
        Assert.False(lCovered)
        ' The chosen value is only given out through OutputValue, and the node keeps its old
        ' "0COUNTRY".
        Assert.Equal("0CALYEAR", lDialog.OutputValue)
        Assert.Equal("0COUNTRY", lPI.Node.GetAttribute("value"))
    End Sub

    ''' <summary>
    ''' Each row gives a path to a context element, the local name and type the previous tree's root
    ''' must have, and a parameter that must be present. When the last value is Nothing, only the
    ''' parameter's presence is checked.
    ''' </summary>
    <Theory>
    <InlineData("//bi:item[@name='CHART_ITEM_1']", "item", "CHART_ITEM", "WIDTH", "400")>
    <InlineData("//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='CHARACTERISTIC']", "item", "DROPDOWN_ITEM", "VISIBILITY", "VISIBLE")>
    <InlineData("//bi:data_provider[@name='DP_1']", "data_provider", "QUERY_VIEW_DATA_PROVIDER", "INITIAL_STATE", "QUERY")>
    <InlineData("//bi:command[@type='SET_ITEM_PARAMETERS']", "command", "SET_ITEM_PARAMETERS", "TARGET_ITEM_REF", Nothing)>
    <InlineData("//bi:cmd_item_parameters", "item", "CHART_ITEM", "DATA_PROVIDER_REF", "DP_1")>
    <InlineData("//bi:cmd_data_provider_parameters", "data_provider", "QUERY_VIEW_DATA_PROVIDER", "FILTER", Nothing)>
    Public Sub J21_PreviousTreeOfEachContextKind(ByVal iXPath As String, ByVal iRoot As String, ByVal iType As String, ByVal iParam As String, ByVal iValue As String)
        MainForm.LoadSample()
        Dim lNode As XmlElement = MainForm.Find(iXPath)
        Dim lPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lNode)
        Assert.Equal(iRoot, lPrevious.LocalName)
        Assert.Equal(iType, lPrevious.GetAttribute("type"))
        ' The previous tree is built in a document of its own, separate from the page.
        Assert.NotSame(lNode.OwnerDocument, lPrevious.OwnerDocument)
        Dim lParam As XmlElement = WADsBIXDoc.Simple.getParameterNode(lPrevious, iParam)
        Assert.NotNull(lParam)
        ' A value is compared only for rows that give one.
        If iValue IsNot Nothing Then Assert.Equal(iValue, lParam.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J21_CommandPreviousKeepsTheTargetsOwnValues()
        MainForm.LoadSample()
        Dim lChart As XmlElement = MainForm.Find("//bi:item[@name='CHART_ITEM_1']")
        ' A WIDTH of 640 is added to the chart first, so the previous tree of the item-parameters
        ' command can be shown to carry the target's own values.
        Dim lWidth As XmlElement = CType(lChart.AppendChild(lChart.OwnerDocument.CreateElement("bi", "param", lChart.NamespaceURI)), XmlElement)
        lWidth.SetAttribute("name", "WIDTH")
        lWidth.SetAttribute("value", "640")
        Dim lItemPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(MainForm.Find("//bi:cmd_item_parameters"))
        Assert.Equal("640", WADsBIXDoc.Simple.getParameterNode(lItemPrevious, "WIDTH").GetAttribute("value"))
        ' HEIGHT comes out as 300 next to the added WIDTH.
        Assert.Equal("300", WADsBIXDoc.Simple.getParameterNode(lItemPrevious, "HEIGHT").GetAttribute("value"))

        Dim lDP2 As XmlElement = MainForm.Find("//bi:data_provider[@name='DP_2']")
        ' FILTER is removed from DP_2, and the command is pointed at DP_2. The previous tree must
        ' follow DP_2's query-view state and not a query.
        lDP2.RemoveChild(WADsBIXDoc.Simple.getParameterNode(lDP2, "FILTER"))
        Dim lParams As XmlElement = MainForm.Find("//bi:cmd_data_provider_parameters")
        WADsBIXDoc.Simple.getParameterNode(CType(lParams.ParentNode, XmlElement), "TARGET_DATA_PROVIDER_REF").SetAttribute("value", "DP_2")
        Dim lDPPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lParams)
        Dim lState As XmlElement = WADsBIXDoc.Simple.getParameterNode(lDPPrevious, "INITIAL_STATE")
        Assert.Equal("QUERY_VIEW", lState.GetAttribute("value"))
        Assert.Equal("0SALES_V001", WADsBIXDoc.Simple.getParameterNode(lState, "QUERY_VIEW").GetAttribute("value"))
        Assert.Null(WADsBIXDoc.Simple.getParameterNode(lState, "QUERY"))
        ' FILTER is present in the previous tree even though DP_2 no longer has one.
        Assert.NotNull(WADsBIXDoc.Simple.getParameterNode(lDPPrevious, "FILTER"))
    End Sub

    <Fact>
    Public Sub J21_CommandParametersWithoutResolvableTargetAndWithoutContext()
        MainForm.LoadSample()
        ' a target of another type than the parameters' type: that type's defaults
        Dim lParams As XmlElement = MainForm.Find("//bi:cmd_item_parameters")
        ' A type that differs from the target item's gives that type's defaults, such as ROW_LIMIT
        ' 100.
        lParams.SetAttribute("type", "ANALYSIS_ITEM")
        Dim lPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lParams)
        Assert.Equal("ANALYSIS_ITEM", lPrevious.GetAttribute("type"))
        Assert.Equal("100", WADsBIXDoc.Simple.getParameterValueOrDefault(lPrevious, "ROW_LIMIT", ""))
        ' no target: the parameters' own type
        lParams.SetAttribute("type", "CHART_ITEM")
        ' With the target reference removed, the parameters' own type is used, and
        ' DATA_PROVIDER_REF comes out empty.
        lParams.ParentNode.RemoveChild(WADsBIXDoc.Simple.getParameterNode(CType(lParams.ParentNode, XmlElement), "TARGET_ITEM_REF"))
        lPrevious = WADPreviousNodeServices.getBIPreviousElement(lParams)
        Assert.Equal("CHART_ITEM", lPrevious.GetAttribute("type"))
        Assert.Equal("", WADsBIXDoc.Simple.getParameterValueOrDefault(lPrevious, "DATA_PROVIDER_REF", ""))
        ' outside any item, command or data provider
        Assert.Null(WADPreviousNodeServices.getBIPreviousElement(MainForm.Find("//h:body")))
    End Sub

    <Fact>
    Public Sub J23_DisplayShowsTheCurrentMessagesAndHidesWithoutThem()
        Dim lRows As String = Nothing
        Dim lCleared As String = Nothing
        ' Run is used with no steps only to get an STA thread. The form is shown modeless and
        ' disposed within the job.
        Call New DialogScript().Run(Function()
                                   Using lForm As New Form
                                       Dim lDisplay As New WADctlMessageDisplay With {.Dock = DockStyle.Bottom}
                                       lForm.Controls.Add(lDisplay)
                                       lForm.Show()
                                       ' The display is registered as the current one so that
                                       ' SetCurrentMessages reaches it. It is reset to Nothing at
                                       ' the end so it does not carry into other tests.
                                       WADctlMessageDisplay.CurrentMessageDisplay = lDisplay
                                       Dim lDoc As New BExXMLDoc
                                       ' Two messages are added, one of type W and one of type E.
                                       WADsMessages.AddMessages(lDoc, "<messages><message type=""W"" class=""WAD"" number=""101"">Check the page.</message><message type=""E"" class=""CMD"" number=""7"">Broken command.</message></messages>", Nothing)
                                       WADsMessages.SetCurrentMessages(lDoc)
                                       lRows = MainForm.MessageRows(lDisplay)
                                       ' Setting an empty message document must hide the display.
                                       WADsMessages.SetCurrentMessages(New BExXMLDoc)
                                       lCleared = MainForm.MessageRows(lDisplay)
                                       WADctlMessageDisplay.CurrentMessageDisplay = Nothing
                                   End Using
                                   Return True
                               End Function)
        ' The rows list number, class, text and icon. The W message shows icon 3 and the E message
        ' icon 4.
        Assert.Equal("display visible: True" & vbCrLf & "101 (WAD) | Check the page. | icon 3" & vbCrLf & "7 (CMD) | Broken command. | icon 4", lRows)
        Assert.Equal("display visible: False", lCleared)
    End Sub
End Class
