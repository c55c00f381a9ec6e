Imports com.sap.bi.et.selector.api
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz
Imports WADExample

''' <summary>J17, J18, J19.</summary>
Public Class ParameterTests
    Private Const cDropdown As String = "//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='CHARACTERISTIC_SELECTION']"

    ''' <summary>
    ''' Finds the element with MainForm.Find and wraps it with MainForm.InstanceOf, giving a
    ''' parameter instance whose Value the dispatcher reads and writes. The sample must be loaded
    ''' first, because Find searches MainForm's current document.
    ''' </summary>
    Private Shared Function Instance(ByVal iXPath As String) As WADcParameterInstance
        Return MainForm.InstanceOf(MainForm.Find(iXPath))
    End Function

    ''' <summary>
    ''' Calls the F4 dispatcher with a three-slot argument array: the "F4:PARAMINSTANCE" kind, the
    ''' instance's current value, and the instance itself. The tests read slot 0 of the answer as
    ''' the instance and slot 1 as the changed XmlElement. Most editors answer Nothing when their
    ''' dialog is closed.
    ''' </summary>
    Private Shared Function F4Param(ByVal iXPath As String) As Object()
        Dim lPI As WADcParameterInstance = Instance(iXPath)
        Return WADsF4GUIServices.F4ServiceParam(New Object() {"F4:PARAMINSTANCE", lPI.Value, lPI}, Nothing)
    End Function

    ''' <summary>The visible button of that name (dialogs with hidden alternative panels).</summary>
    Private Shared Sub ClickVisible(ByVal f As Form, ByVal iName As String)
        ' Filtering on Visible stops a button of the same name on a hidden panel from being
        ' pressed instead. First throws when no visible button matches, so a wrong name fails the
        ' test at once. Callers may pass either the control name ("btnOK") or the caption.
        MainForm.Descendants(f).OfType(Of Button)().First(Function(b) (b.Name = iName OrElse b.Text = iName) AndAlso b.Visible).PerformClick()
    End Sub

    ''' <summary>In a list dialog (open dialog, selector): selects the row of that key, then OK/Open.</summary>
    Private Shared Sub PickRow(ByVal f As Form, ByVal iKey As String, ByVal iButton As String)
        ' Takes the first ListView in Descendants order, so this assumes the list dialog's item
        ' list comes before any other ListView.
        Dim lList As ListView = MainForm.Descendants(f).OfType(Of ListView)().First()
        For Each lItem As ListViewItem In lList.Items
            ' Every row is assigned, so any preselection the dialog made, such as the stored
            ' value, is cleared. Only rows whose text equals iKey remain selected; if none match,
            ' the button is pressed with nothing selected.
            lItem.Selected = lItem.Text = iKey
        Next
        DialogScript.Click(f, iButton)
    End Sub

    Private Shared Function Keys(ByVal f As Form) As String()
        ' Answers the first-column text of each row of the dialog's first list, in list order, so
        ' a test can check which objects were offered before a row is picked.
        Return MainForm.Descendants(f).OfType(Of ListView)().First().Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub J17_CharacteristicHelpListsTheQuerysCharacteristicsAndReturnsTheChosenOne()
        ' Every test reloads the sample page first, because tests write parameter values and
        ' attributes into the shared document.
        MainForm.LoadSample()
        Dim lRows As Integer
        ' The handler runs when the value help dialog appears, while F4ServiceCharacteristic
        ' blocks inside Run. Run then hands back whatever string the service answers.
        Dim lResult = New DialogScript().On(Of WADdlgValueHelpSelect)(
            Sub(f)
                ' Typing the prefix "0REG" filters the grid. The row count read next shows that
                ' only one row is left, and the service answers that row's full key, 0REGION.
                DialogScript.Ctl(Of TextBox)(f, "txtPropertyName").Text = "0REG"
                Dim lGrid As DataGrid = DialogScript.Ctl(Of DataGrid)(f, "dtgValues")
                lRows = CType(lGrid.DataSource, Data.DataView).Count
                ' Row 0 is made current and the value-help radio button is checked, so the answer
                ' comes from the grid row and not from a typed custom value.
                lGrid.CurrentRowIndex = 0
                DialogScript.Ctl(Of RadioButton)(f, "rdbtnValuehelp").Checked = True
                ClickVisible(f, "btnOK")
            End Sub).Run(Function() WADsF4GUIServices.F4ServiceCharacteristic("QUERY:0SALES_Q001:0COUNTRY", Nothing))
        Assert.Equal(1, lRows)
        Assert.Equal("0REGION", lResult)
    End Sub

    <Fact>
    Public Sub J18_ParameterDispatcherOpensTheChartEditorForItsCustomizing()
        MainForm.LoadSample()
        ' The chart customizing parameter dispatches to a dialog titled "Chart editor". Its first
        ' text box holds the customizing XML, and OK hands that text back.
        Dim lResult = New DialogScript().OnTitle("Chart editor", Sub(f)
                                                                     MainForm.Descendants(f).OfType(Of TextBox)().First().Text = "<chart type=""bar"" />"
                                                                     DialogScript.Click(f, "OK")
                                                                 End Sub).Run(Function() F4Param("//bi:item[@name='CHART_ITEM_1']/bi:param[@name='CHART_CUSTOMIZING']"))
        ' On success, slot 0 of the dispatcher's answer is the parameter instance that was passed
        ' in.
        Assert.IsType(Of WADcParameterInstance)(lResult(0))
        ' The edited text reaches the page element's value attribute, not only the returned array.
        Assert.Equal("<chart type=""bar"" />", MainForm.Find("//bi:item[@name='CHART_ITEM_1']/bi:param[@name='CHART_CUSTOMIZING']").GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J19_SelectorOpensOnTheCharacteristicWithTheStoredValueAndMapsTheChoice()
        MainForm.LoadSample()
        Dim lPI As WADcParameterInstance = Instance(cDropdown & "/bi:param[@name='INITIAL_VALUE']")
        Dim lQuery As String = Nothing
        ' lQuery is passed by reference and filled with the query name. The returned context
        ' carries the characteristic the selector is opened on.
        Dim lContext As SelContext = WADSelectorHost.MapParameterTreeToSelectorContext(lPI, lQuery)
        Assert.Equal("0SALES_Q001", lQuery)
        Assert.Equal("0COUNTRY", lContext.SelectionObject.TechName)
        Dim lSelected As ListViewItem() = Nothing
        Dim lDynamic As Boolean
        Dim lResult = New DialogScript().OnTitle("Select Values", Sub(f)
                                                                      ' The selection is captured before PickRow
                                                                      ' overwrites it, so it records what the selector
                                                                      ' preselected from the stored value DE.
                                                                      lSelected = MainForm.Descendants(f).OfType(Of ListView)().First().SelectedItems.Cast(Of ListViewItem)().ToArray()
                                                                      PickRow(f, "FR", "OK")
                                                                  End Sub).Run(Function() WADSelectorHost.CallSelectorForContext(lContext, lDynamic, lQuery))
        Assert.Equal({"DE"}, lSelected.Select(Function(i) i.Text).ToArray())
        ' A plain characteristic does not ask for the dynamic call.
        ' StructureAsksForTheDynamicCallAndTheValueHelpAnswers shows the opposite case.
        Assert.False(lDynamic)
        ' Mapping the selector's answer back through the parameter instance gives the single key
        ' FR.
        Assert.Equal("FR", WADSelectorHost.MapSelectorResultToParameterValue(lResult, lPI))
        ' Cancel answers Nothing
        Assert.Null(New DialogScript().OnTitle("Select Values", Sub(f) f.Close()).Run(Function() WADSelectorHost.CallSelectorForContext(lContext, lDynamic, lQuery)))
    End Sub

    <Fact>
    Public Sub F4TypesOpenTheirEditors()
        MainForm.LoadSample()
        ' F4: the value help writes the typed value
        Dim lF4 = New DialogScript().On(Of WADdlgValueHelpSelect)(Sub(f)
                                                                     ' DATA_PROVIDER_REF opens the classic value help.
                                                                     ' Text typed into the custom value box becomes the
                                                                     ' parameter value when OK is pressed.
                                                                     DialogScript.Ctl(Of TextBox)(f, "txtCustomValue").Text = "HIDDEN"
                                                                     ClickVisible(f, "btnOK")
                                                                 End Sub).Run(Function() F4Param("//bi:item[@name='ANALYSIS_ITEM_1']/bi:param[@name='DATA_PROVIDER_REF']"))
        ' Slot 1 of the answer is the changed XmlElement, and its value attribute now holds the
        ' typed text.
        Assert.Equal("HIDDEN", CType(lF4(1), XmlElement).GetAttribute("value"))
        ' CD: the XML editor on the parameter's XML, OK replaces it
        Dim lOld As String = Nothing
        Dim lCD = New DialogScript().On(Of WADdlgEditXML)(Sub(f)
                                                    ' The editor's text is read before it is replaced,
                                                    ' so lOld shows that the editor was seeded with the
                                                    ' parameter's current mapping, which mentions
                                                    ' 0COUNTRY.
                                                    lOld = f.TheText
                                                    ' The replacement mapping changes the series
                                                    ' characteristic from 0COUNTRY to 0REGION. Pressing
                                                    ' OK replaces the parameter's child content with
                                                    ' this XML.
                                                    f.TheText = "<cm:mapping xmlns:cm=""http://bi.sap.com/2005/01/bi/wad/chart/mapping""><cm:series characteristic=""0REGION"" /></cm:mapping>"
                                                    DialogScript.Click(f, "btnOK")
                                                End Sub).Run(Function() F4Param("//bi:item[@name='CHART_ITEM_1']/bi:param[@name='CHART_MAPPING']"))
        Assert.NotNull(lCD)
        Assert.Contains("0COUNTRY", lOld)
        Assert.Equal("0REGION", MainForm.Find("//bi:param[@name='CHART_MAPPING']/*/*").Attributes("characteristic").Value)
        ' RC, ET, FN: their dialogs open; cancelled ET and FN answer Nothing
        Dim lRC = New DialogScript().OnTitle("Report editor", Sub(f) f.Close()).Run(Function() F4Param("//bi:item[@name='REPORT_ITEM_1']/bi:param[@name='REPORT_CUSTOMIZING']"))
        ' Unlike the ET and FN editors, the report customizing call answers something other than
        ' Nothing even though its dialog was closed.
        Assert.NotNull(lRC)
        Assert.Null(New DialogScript().On(Of WADdlgEscaped)(Sub(f) f.Close()).Run(Function() F4Param("//bi:item[@name='SCRIPT_ITEM_1']/bi:param[@name='SCRIPT']")))
        Assert.Null(New DialogScript().On(Of WADdlgFunctionName)(Sub(f) f.Close()).Run(Function() F4Param("//bi:param[@name='SCRIPT_FUNCTION']")))
    End Sub

    <Fact>
    Public Sub OpenDialogTypesPickTheirObjects()
        MainForm.LoadSample()
        ' The initial state of DP_1 is rewritten to hold a nested INFOPROVIDER parameter starting
        ' at 0SD_C03. This gives the INFOPROVIDER case below an element to find.
        Dim lState As XmlElement = MainForm.Find("//bi:data_provider[@name='DP_1']/bi:param[@name='INITIAL_STATE']")
        lState.InnerXml = "<bi:param name=""INFOPROVIDER"" value=""0SD_C03"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />"
        lState.SetAttribute("value", "INFOPROVIDER")
        ' Each case lists the parameter's XPath, a key the Open dialog must list, and the key to
        ' pick. After picking, the parameter's value attribute equals the picked key, for example
        ' 0CO_V001 for QUERY_VIEW.
        For Each lCase As String() In {New String() {"//bi:param[@name='QUERY_VIEW']", "0SALES_V001", "0CO_V001"},
                                       New String() {"//bi:param[@name='FILTER']", "0SALES_F001", "0SALES_F002"},
                                       New String() {"//bi:param[@name='TEMPLATE']", "0TPL_SALES", "0TPL_COST"},
                                       New String() {"//bi:param[@name='REUSABLE_ITEM']", "0RWI_SALES_CHART", "0RWI_SALES_TABLE"},
                                       New String() {"//bi:param[@name='INFOPROVIDER']", "0SD_C03", "0CO_C01"},
                                       New String() {"//bi:param[@name='PLANNING_FUNCTION']", "0PF_COPY", "0PF_DELETE"},
                                       New String() {"//bi:param[@name='PLANNING_SEQUENCE']", "0PS_INIT", "0PS_CLOSE"}}
            Dim lListed As String() = Nothing
            Dim lResult = New DialogScript().OnTitle("Open", Sub(f)
                                                                 ' The listed keys are read before the pick, because
                                                                 ' PickRow presses Open and the dialog then closes.
                                                                 lListed = Keys(f)
                                                                 PickRow(f, lCase(2), "Open")
                                                             End Sub).Run(Function() F4Param(lCase(0)))
            Assert.Contains(lCase(1), lListed)
            Assert.NotNull(lResult)
            Assert.Equal(lCase(2), MainForm.Find(lCase(0)).GetAttribute("value"))
        Next
        ' Cancel answers Nothing and keeps the value
        Assert.Null(New DialogScript().OnTitle("Open", Sub(f) f.Close()).Run(Function() F4Param("//bi:param[@name='PLANNING_FUNCTION']")))
        ' The loop left PLANNING_FUNCTION at 0PF_DELETE, and closing the dialog does not change
        ' it.
        Assert.Equal("0PF_DELETE", MainForm.Find("//bi:param[@name='PLANNING_FUNCTION']").GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub ParameterTypesOpenTextUriAndCommandDialogs()
        MainForm.LoadSample()
        ' CAPTION, URL and INSTRUCTION each open their own dialog type. Closing any of them gives
        ' Nothing.
        Assert.Null(New DialogScript().On(Of WADdlgBIText)(Sub(f) f.Close()).Run(Function() F4Param("//bi:item[@name='ANALYSIS_ITEM_1']/bi:param[@name='CAPTION']")))
        Assert.Null(New DialogScript().On(Of WADdlgBIURN)(Sub(f) f.Close()).Run(Function() F4Param("//bi:item[@name='LINK_ITEM_1']/bi:param[@name='URL']")))
        ' The [1] predicate matches BUTTON parameters that are the first of that name among their
        ' siblings. INSTRUCTION is searched anywhere below them.
        Assert.Null(New DialogScript().On(Of WADdlgCommandSequence)(Sub(f) f.Close()).Run(Function() F4Param("//bi:param[@name='BUTTON'][1]//bi:param[@name='INSTRUCTION']")))
    End Sub

    <Fact>
    Public Sub TypeOverwriteOfThePageWinsOverTheMetadata()
        MainForm.LoadSample()
        ' An f4type attribute on the page element overrides the parameter's metadata type. With CD
        ' set, the XML editor opens where J18 saw the chart editor.
        MainForm.Find("//bi:param[@name='CHART_CUSTOMIZING']").SetAttribute("f4type", "CD")
        Dim lOpened As Boolean
        Dim lCD = New DialogScript().On(Of WADdlgEditXML)(Sub(f)
                                                    lOpened = True
                                                    f.Close()
                                                End Sub).Run(Function() F4Param("//bi:param[@name='CHART_CUSTOMIZING']"))
        Assert.True(lOpened)
        ' Like the CD case in F4TypesOpenTheirEditors, a closed XML editor still answers something
        ' other than Nothing.
        Assert.NotNull(lCD)
    End Sub

    <Fact>
    Public Sub ElementFormTakesTheParameterElement()
        MainForm.LoadSample()
        Dim lParam As XmlElement = MainForm.Find("//bi:param[@name='TEMPLATE']")
        ' The "F4:PARAM" kind passes the XmlElement itself in slot 2, with Nothing as the value.
        ' The answer's slot 0 is that same element object, and its value attribute is updated in
        ' place.
        Dim lResult = New DialogScript().OnTitle("Open", Sub(f) PickRow(f, "0TPL_COST", "Open")).Run(Function() WADsF4GUIServices.F4ServiceParam(New Object() {"F4:PARAM", Nothing, lParam}, Nothing))
        Assert.Same(lParam, lResult(0))
        Assert.Equal("0TPL_COST", lParam.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub CustomItemDialogForChartAndReportOnly()
        MainForm.LoadSample()
        ' The check accepts either an item type name string or an item element.
        Assert.True(WADsF4GUIServices.isCustomDialogItem("CHART_ITEM"))
        Assert.True(WADsF4GUIServices.isCustomDialogItem(MainForm.Find("//bi:item[@name='REPORT_ITEM_1']")))
        Assert.False(WADsF4GUIServices.isCustomDialogItem("MAP_ITEM"))
        Dim lChart As XmlElement = MainForm.Find("//bi:item[@name='CHART_ITEM_1']")
        ' CallCustomItemDialog answers True when the chart editor is confirmed with OK and False
        ' when it is closed.
        Assert.True(New DialogScript().OnTitle("Chart editor", Sub(f) DialogScript.Click(f, "OK")).Run(Function() WADsF4GUIServices.CallCustomItemDialog(lChart, Nothing)))
        Assert.False(New DialogScript().OnTitle("Chart editor", Sub(f) f.Close()).Run(Function() WADsF4GUIServices.CallCustomItemDialog(lChart, Nothing)))
    End Sub

    <Fact>
    Public Sub CharacteristicValueIsParsedAndCancelAnswersItsLastPart()
        MainForm.LoadSample()
        Dim lListed As Integer
        ' "QUERY:0CO_Q001:0DIVISION" holds a query and a characteristic separated by colons. The
        ' grid lists three values, and closing the dialog answers the last part, 0DIVISION.
        Assert.Equal("0DIVISION", New DialogScript().On(Of WADdlgValueHelpSelect)(Sub(f)
                                                                                     lListed = CType(DialogScript.Ctl(Of DataGrid)(f, "dtgValues").DataSource, Data.DataView).Count
                                                                                     f.Close()
                                                                                 End Sub).Run(Function() WADsF4GUIServices.F4ServiceCharacteristic("QUERY:0CO_Q001:0DIVISION", Nothing)))
        Assert.Equal(3, lListed)
        ' With only two parts there is no characteristic part, so a cancelled dialog answers the
        ' empty string.
        Assert.Equal("", New DialogScript().On(Of WADdlgValueHelpSelect)(Sub(f) f.Close()).Run(Function() WADsF4GUIServices.F4ServiceCharacteristic("QUERY:0CO_Q001", Nothing)))
        ' This call runs outside a DialogScript, so a string without the QUERY: prefix is answered
        ' unchanged without a dialog.
        Assert.Equal("0COUNTRY", WADsF4GUIServices.F4ServiceCharacteristic("0COUNTRY", Nothing))
    End Sub

    <Fact>
    Public Sub StructureAsksForTheDynamicCallAndTheValueHelpAnswers()
        MainForm.LoadSample()
        ' Pointing CHARACTERISTIC at SALES_KF makes the selector decline. It answers Nothing and
        ' sets lDynamic by reference, with no dialog handler registered.
        MainForm.Find(cDropdown & "/bi:param[@name='CHARACTERISTIC']").SetAttribute("value", "SALES_KF")
        Dim lPI As WADcParameterInstance = Instance(cDropdown & "/bi:param[@name='INITIAL_VALUE']")
        Dim lQuery As String = Nothing
        Dim lContext As SelContext = WADSelectorHost.MapParameterTreeToSelectorContext(lPI, lQuery)
        Dim lDynamic As Boolean
        Assert.Null(WADSelectorHost.CallSelectorForContext(lContext, lDynamic, lQuery))
        Assert.True(lDynamic)
        ' through the dispatcher the classic value help takes over
        Dim lResult = New DialogScript().On(Of WADdlgValueHelpSelect)(Sub(f)
                                                                         DialogScript.Ctl(Of TextBox)(f, "txtCustomValue").Text = "REVENUE"
                                                                         ClickVisible(f, "btnOK")
                                                                     End Sub).Run(Function() WADsF4GUIServices.F4ServiceParam(New Object() {"F4:PARAMINSTANCE", Nothing, lPI}, Nothing))
        Assert.NotNull(lResult)
        Assert.Equal("REVENUE", lPI.Value)
    End Sub

    <Fact>
    Public Sub SelectorResultKeepsTheCompoundKeyExceptForVariables()
        MainForm.LoadSample()
        MainForm.Find(cDropdown & "/bi:param[@name='CHARACTERISTIC']").SetAttribute("value", "0REGION")
        ' The characteristic 0REGION has compound keys, and the stored initial value DE/BY is one
        ' of them.
        MainForm.Find(cDropdown & "/bi:param[@name='INITIAL_VALUE']").SetAttribute("value", "DE/BY")
        ' Each case lists the target XPath, the key to pick and the expected stored value. The
        ' dropdown value keeps the whole compound key US/CA, while the variable value keeps only
        ' its last part, NY.
        For Each lCase As String() In {New String() {cDropdown & "/bi:param[@name='INITIAL_VALUE']", "US/CA", "US/CA"},
                                       New String() {"//bi:command[@type='SET_VARIABLE_VALUE']/bi:param[@name='VARIABLE_VALUE']", "US/NY", "NY"}}
            Dim lPreselected As String = Nothing
            Dim lResult = New DialogScript().OnTitle("Select Values", Sub(f)
                                                                          ' SelectedItems(0) throws if nothing was
                                                                          ' preselected. Both cases expect DE/BY to be
                                                                          ' preselected.
                                                                          lPreselected = MainForm.Descendants(f).OfType(Of ListView)().First().SelectedItems(0).Text
                                                                          PickRow(f, lCase(1), "OK")
                                                                      End Sub).Run(Function() F4Param(lCase(0)))
            Assert.Equal("DE/BY", lPreselected)
            Assert.Equal(lCase(2), MainForm.Find(lCase(0)).GetAttribute("value"))
        Next
    End Sub
End Class
