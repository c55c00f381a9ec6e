Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.common.F4Service
Imports com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces
Imports com.sap.bi.et.wad.wiz
Imports WADExample

''' <summary>J13, J14, J15, J16, J20.</summary>
Public Class F4Tests
    ''' <summary>
    ''' Init runs before every lookup, so the factory is the default provider whichever test comes
    ''' first. The service object comes back as-is, and the tests render it with
    ''' MainForm.F4ServiceName, where a key with no service renders as "Nothing".
    ''' </summary>
    Private Shared Function Service(ByVal iKey As Object) As Object
        WADsF4ServiceProviderFactory.Init()
        Return F4DefaultServiceProvider.Instance.ObtainF4Service(iKey)
    End Function

    ''' <summary>
    ''' The cast to F4DialogReturnValueService means this helper only fits keys that the rules test
    ''' maps to that single-value service. Invoke gets the old value and Nothing as its second
    ''' argument, and its string result is what the tests compare.
    ''' </summary>
    Private Shared Function Invoke(ByVal iKey As Object, ByVal iOld As String) As String
        Return CType(Service(iKey), F4DialogReturnValueService).Invoke(iOld, Nothing)
    End Function

    ''' <summary>In the backend's open dialog: chooses the type (when given) and the object, then Open.</summary>
    Private Shared Sub Pick(ByVal f As Form, ByVal iType As Object, ByVal iName As String)
        ' The type is set only when one is given. With Nothing, the type the dialog preselected
        ' from the old value stays as it is, and J20 and the reusable-item case depend on that.
        If iType IsNot Nothing Then MainForm.Descendants(f).OfType(Of ComboBox)().First().SelectedItem = iType
        ' First throws when no row's text matches iName exactly, so a missing object makes the
        ' step fail instead of picking something else.
        MainForm.Descendants(f).OfType(Of ListView)().First().Items.Cast(Of ListViewItem)().First(Function(i) i.Text = iName).Selected = True
        ' Click matches the button's name or its caption with "&" removed, so "Open" also finds a
        ' caption that carries a mnemonic.
        DialogScript.Click(f, "Open")
    End Sub

    ''' <summary>In the item dialog's parameter table: sets the value of the first row iRow picks, then OK.</summary>
    Private Shared Sub SetParameterAndOK(ByVal f As Form, ByVal iRow As Func(Of ListViewItem, Boolean), ByVal iValue As String)
        ' The parameter table is found by its type rather than by a control name, so this helper
        ' does not depend on what the table is called on the form.
        Dim lTable As Control = MainForm.Descendants(f).First(Function(c) TypeOf c Is com.sap.bi.et.wad.prop3.WADctlPropertiesTable)
        ' iRow decides the row, and First takes the topmost match in list order.
        MainForm.Descendants(lTable).OfType(Of ListView)().First().Items.Cast(Of ListViewItem)().First(iRow).Selected = True
        MainForm.Descendants(lTable).OfType(Of TextBox)().First().Text = iValue
        ' Set is searched for inside the table only, so a button of the same text elsewhere on the
        ' form cannot be hit. The dialog's own OK is then clicked by its control name.
        DialogScript.Click(lTable, "Set")
        DialogScript.Click(f, "btnOK")
    End Sub

    <Fact>
    Public Sub J13_InitMakesTheFactoryTheDefaultProvider()
        MainForm.LoadSample()
        WADsF4ServiceProviderFactory.Init()
        ' Same checks identity, so it proves the default provider is the factory's own instance
        ' and not an equal copy.
        Assert.Same(WADsF4ServiceProviderFactory.Definstance, F4DefaultServiceProvider.Instance)
        ' F4ServiceName renders a service as "Outer(Inner)", and here the data-provider column
        ' code must give the single-value dialog wrapping the data-provider service.
        Assert.Equal("F4DialogReturnValueService(F4ServiceDataProvider)", MainForm.F4ServiceName(F4DefaultServiceProvider.Instance.ObtainF4Service(MainForm.F4Column("F4:DP"))))
    End Sub

    <Fact>
    Public Sub J14_DataProviderPickerReturnsTypeAndName()
        MainForm.LoadSample()
        ' The old value names a query, but the result starts with "VIEW:". This shows that the
        ' returned prefix follows the type chosen in the dialog and not the one passed in.
        Dim lResult = New DialogScript().OnTitle("Open", Sub(f) Pick(f, BExObjectType.QueryView, "0SALES_V002")).Run(Function() Invoke(MainForm.F4Column("F4:DP"), "QUERY:0SALES_Q001"))
        Assert.Equal("VIEW:0SALES_V002", lResult)
    End Sub

    <Fact>
    Public Sub J15_XmlAttributeEditorRefusesMalformedXmlAndReturnsTheEditedText()
        MainForm.LoadSample()
        Dim lRefused As Boolean
        ' The queue holds three steps in order: the XML editor, then a message box whose title
        ' contains "Designer", then the editor again. The first OK with unclosed markup brings up
        ' the message. Closing it puts the same editor back on top for the second step, which
        ' enters well-formed text.
        Dim lResult = New DialogScript().On(Of WADdlgEditXML)(
            Sub(f)
                ' The editor opens on the old value that was passed to Invoke.
                Assert.Equal("<a x=""1"" />", f.TheText)
                f.TheText = "<a x=""2"">"
                DialogScript.Click(f, "btnOK")
            End Sub).OnTitle("Designer", Sub(f)
                                                             ' The flag is set on the job's UI thread inside the
                                                             ' closure and is read only after Run has joined that
                                                             ' thread.
                                                             lRefused = True
                                                             f.Close()
                                                         End Sub).On(Of WADdlgEditXML)(
            Sub(f)
                f.TheText = "<a x=""2"" />"
                DialogScript.Click(f, "btnOK")
            End Sub).Run(Function() Invoke("F4XMLEDITATTRIBUTE", "<a x=""1"" />"))
        Assert.True(lRefused)
        Assert.Equal("<a x=""2"" />", lResult)
        ' the shared form: an empty text starts from the sample; the prefix is bound to its namespace
        Dim lXML As String = ""
        ' EditXML is called directly here. lXML is passed in by reference, because the assertions
        ' below read the edited text back from it after the dialog closes.
        Dim lRC = New DialogScript().On(Of WADdlgEditXML)(
            Sub(f)
                ' Since lXML starts empty, the editor shows the sample text given as the last
                ' argument.
                Assert.Equal("<cm:mapping />", f.TheText)
                f.TheText = "<cm:mapping><cm:series /></cm:mapping>"
                DialogScript.Click(f, "btnOK")
            End Sub).Run(Function() WADdlgEditXML.EditXML(lXML, "cm", "http://bi.sap.com/2005/01/bi/wad/chart/mapping", "", "<cm:mapping />"))
        Assert.Equal(DialogResult.OK, lRC)
        Assert.Equal("<cm:mapping><cm:series /></cm:mapping>", lXML)
    End Sub

    <Fact>
    Public Sub J16_ItemPropertyEditsTheEscapedItemAndEscapesItAgain()
        MainForm.LoadSample()
        ' The old value is the item's markup HTML-encoded, which is the form this column's value
        ' help receives and returns.
        Dim lOld As String = EscapingServices.HTMLEncode("<bi:item name=""CHART_ITEM_1"" type=""CHART_ITEM""><bi:param name=""DATA_PROVIDER_REF"" value=""DP_1"" /></bi:item>")
        ' The WIDTH row is picked by its trimmed first column and set to 640 before OK.
        Dim lResult = New DialogScript().On(Of WADdlgMaintainMItem)(Sub(f) SetParameterAndOK(f, Function(r) r.Text.Trim() = "WIDTH", "640")).Run(Function() Invoke(MainForm.F4Column("F4:BITM:PROP:VALUE"), lOld))
        ' A result with no raw "<" shows the edited item was encoded again before it was returned.
        Assert.DoesNotContain("<", lResult)
        Dim lItem As New XmlDocument
        ' The decoded fragment uses the bi prefix without declaring it. A namespace declaration is
        ' therefore spliced in, because LoadXml would reject an undeclared prefix.
        lItem.LoadXml(EscapingServices.HTMLDecode(lResult).Replace("<bi:item", "<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"""))
        Assert.Equal("CHART_ITEM_1", lItem.DocumentElement.GetAttribute("name"))
        ' The parameter that was not edited must keep its old value next to the new WIDTH.
        Assert.Equal("DP_1", lItem.SelectSingleNode("//*[@name='DATA_PROVIDER_REF']/@value").Value)
        Assert.Equal("640", lItem.SelectSingleNode("//*[@name='WIDTH']/@value").Value)
        ' Cancel gives the old value back
        Assert.Equal(lOld, New DialogScript().On(Of WADdlgMaintainMItem)(Sub(f) DialogScript.Click(f, "btnCancel")).Run(Function() Invoke(MainForm.F4Column("F4:BITM:PROP:VALUE"), lOld)))
    End Sub

    <Fact>
    Public Sub J20_RichTextRequestOpensThePickerAndAnswersIdAndName()
        MainForm.LoadSample()
        ' With Nothing as the type, the dialog's own preselection is kept. The answer is text made
        ' of lines such as "Result:" and "ResultValues:", which the next asserts search.
        Dim lResult = New DialogScript().OnTitle("Open", Sub(f) Pick(f, Nothing, "0CO_V001")).Run(Function() MainForm.RaiseRichTextRequest("biwad://OD:QV"))
        Assert.Contains("Result: OK", lResult)
        Assert.Contains("ResultValues: 0CO_V001 | Costs by division", lResult)
    End Sub

    ' --- rules ---

    <Fact>
    Public Sub FactoryMapsKeysAndElementsToTheirFunctions()
        MainForm.LoadSample()
        ' Each key is paired with the rendering its service must have. An unknown text key must
        ' give "Nothing".
        Dim lExpected As New Dictionary(Of String, String) From {
            {"F4:OD:QU", "F4DialogReturnValuesService(F4ServiceQueryAndCube)"}, {"F4:OD:QV", "F4DialogReturnValueService(F4ServiceQueryView)"},
            {"F4:COMMAND", "F4DialogReturnValuesService(F4ServiceCommand)"}, {"F4:PARAM", "F4DialogReturnValuesService(F4ServiceParam)"},
            {"F4COMMANDATTRIBUTE", "F4DialogReturnValueService(F4ServiceCommandAttribute)"}, {"F4XMLEDITATTRIBUTE", "F4DialogReturnValueService(F4ServiceXMLAttribute)"},
            {"F4TEXTATTRIBUTE", "F4DialogReturnValueService(F4ServiceTextAttribute)"}, {"F4:UNKNOWN", "Nothing"}}
        For Each lKey In lExpected
            ' The key is prefixed on both sides, so a failed assert names the key that mapped
            ' wrongly.
            Assert.Equal(lKey.Key & " " & lKey.Value, lKey.Key & " " & MainForm.F4ServiceName(Service(lKey.Key)))
        Next
        ' These codes go in through a column element built by MainForm.F4Column rather than as
        ' plain strings, and all of them are expected to come back wrapped in the single-value
        ' dialog service.
        Dim lCodes As New Dictionary(Of String, String) From {
            {"F4:DP", "F4ServiceDataProvider"}, {"F4:BTMP", "F4ServiceWebTemplate"}, {"F4:BITM", "F4ServiceReusableWebItem"},
            {"F4:PLSE", "F4ServicePlanningFunction"}, {"F4:PLSQ", "F4ServicePlanningSequence"}, {"F4:DESC", "F4ServiceDescription"},
            {"F4:DP:CHAR", "F4ServiceCharacteristic"}, {"F4:BITM:PROP:VALUE", "F4DialogReturnItemProperty"}, {"F4:BITM:PROP:CHILD", "F4DialogReturnItemPropertyChild"}}
        For Each lCode In lCodes
            Assert.Equal(lCode.Key & " F4DialogReturnValueService(" & lCode.Value & ")", lCode.Key & " " & MainForm.F4ServiceName(Service(MainForm.F4Column(lCode.Key))))
        Next
        ' the text keys again as codes, in a textf4 element too; codes compare with exact case
        Assert.Equal(lExpected("F4:OD:QU"), MainForm.F4ServiceName(Service(MainForm.F4Column("F4:OD:QU"))))
        ' A TextF4 element carrying the code in its F4SERVICE attribute must map the same way as
        ' the plain text key.
        Dim lTextF4 As XmlElement = New XmlDocument().CreateElement("TextF4")
        lTextF4.SetAttribute("F4SERVICE", "F4:PARAM")
        Assert.Equal(lExpected("F4:PARAM"), MainForm.F4ServiceName(Service(lTextF4)))
        ' The lower-case form of a valid code gives no service, because codes compare with exact
        ' case.
        Assert.Equal("Nothing", MainForm.F4ServiceName(Service(MainForm.F4Column("f4:dp"))))
        Assert.Equal("Nothing", MainForm.F4ServiceName(Service(MainForm.F4Column("F4:UNKNOWN"))))
        ' A column element with no code gives no service.
        Assert.Equal("Nothing", MainForm.F4ServiceName(Service(New XmlDocument().CreateElement("column"))))
        ' a parameter element, alone or first of an array; other elements give nothing
        Dim lParam As XmlElement = MainForm.Find("//bi:param[@name='CAPTION']")
        ' The parameter element maps to the parameter service both on its own and as the first
        ' entry of an object array. An item element gives no service either way.
        Assert.Equal(lExpected("F4:PARAM"), MainForm.F4ServiceName(Service(lParam)))
        Assert.Equal(lExpected("F4:PARAM"), MainForm.F4ServiceName(Service(New Object() {lParam})))
        Assert.Equal("Nothing", MainForm.F4ServiceName(Service(MainForm.Find("//bi:item"))))
        Assert.Equal("Nothing", MainForm.F4ServiceName(Service(New Object() {MainForm.Find("//bi:item")})))
    End Sub

    <Fact>
    Public Sub TypeNameValuesPreselectTheTypeAndNotConnectedIsAnswered()
        MainForm.LoadSample()
        ' Each pair is an old value and the type the dialog must preselect for it. A value with no
        ' prefix, such as "0SALES_Q001", preselects QueryView.
        For Each lTry In {New Object() {"INFOPROVIDER:0SD_C03", BExObjectType.InfoProvider}, New Object() {"QUERY:0SALES_Q001", BExObjectType.Query},
                           New Object() {"QUERYVIEW:0CO_V001", BExObjectType.QueryView}, New Object() {"0SALES_Q001", BExObjectType.QueryView}}
            Dim lShown As Object = Nothing
            Dim lResult = New DialogScript().OnTitle("Open", Sub(f)
                                                                 ' The preselected type is read before Cancel closes
                                                                 ' the dialog.
                                                                 lShown = MainForm.Descendants(f).OfType(Of ComboBox)().First().SelectedItem
                                                                 DialogScript.Click(f, "Cancel")
                                                             End Sub).Run(Function() Invoke(MainForm.F4Column("F4:DP"), CStr(lTry(0))))
            Assert.Equal(lTry(1), lShown)
            ' Cancel gives the old value back unchanged.
            Assert.Equal(lTry(0), lResult)
        Next
        ' a reusable item comes back with its type, loaded from the backend
        Assert.Equal("CHART_ITEM:0RWI_SALES_CHART", New DialogScript().OnTitle("Open", Sub(f) Pick(f, Nothing, "0RWI_SALES_CHART")).Run(Function() Invoke(MainForm.F4Column("F4:BITM"), "")))
        ' without the backend's catalog
        Dim lCatalog As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(BExObjectType).Assembly.Location), "data", "backend", "catalog.xml")
        ' The backend catalog is moved aside to make the service behave as if it were not
        ' connected. Finally moves it back so later tests, which run one at a time because of the
        ' assembly attribute, find it again.
        IO.File.Move(lCatalog, lCatalog & ".off")
        Try
            ' No dialog opens in this state, so Invoke is called without a DialogScript. Both
            ' columns answer NOT:CONNECTED whatever the old value was.
            Assert.Equal("NOT:CONNECTED", Invoke(MainForm.F4Column("F4:DP"), "QUERY:0SALES_Q001"))
            Assert.Equal("NOT:CONNECTED", Invoke(MainForm.F4Column("F4:BITM"), "CHART_ITEM:0RWI_SALES_CHART"))
            ' The rich-text request is answered with "Result: None" instead of opening the picker.
            Assert.Contains("Result: None", MainForm.RaiseRichTextRequest("biwad://OD:QU"))
        Finally
            IO.File.Move(lCatalog & ".off", lCatalog)
        End Try
    End Sub

    <Fact>
    Public Sub PatternParameterComesBackFromTheItemWithCommandsRemoved()
        MainForm.LoadSample()
        ' The old value is a nested pattern-parameter tree whose Back button carries a command
        ' inside its INSTRUCTION choice.
        Dim lOld As String = "<bi:patternparam name=""BUTTONS"" type=""BUTTON_GROUP_ITEM""><bi:patternparam name=""BUTTON_LIST"" type=""UNORDEREDLIST""><bi:patternparam name=""BUTTON"" type=""COMPOSITE"" index=""1"">" &
            "<bi:patternparam name=""CAPTION"" value=""Back"" /><bi:patternparam name=""ACTION"" type=""CHOICE"" value=""INSTRUCTION""><bi:patternparam name=""INSTRUCTION""><bi:command type=""BACK_TO_START"" /></bi:patternparam></bi:patternparam>" &
            "</bi:patternparam></bi:patternparam></bi:patternparam>"
        Dim lWarned As Boolean
        ' The row is picked by its second column, "Back", and set to "Home". The next step closes
        ' the message box whose title contains "Pattern Wizard", which the item dialog raises
        ' after OK.
        Dim lResult = New DialogScript().On(Of WADdlgMaintainMItem)(Sub(f) SetParameterAndOK(f, Function(r) r.SubItems(1).Text = "Back", "Home")).OnTitle("Pattern Wizard", Sub(f)
                                                                                                                                    lWarned = True
                                                                                                                                    f.Close()
                                                                                                                                End Sub).Run(Function() Invoke(MainForm.F4Column("F4:BITM:PROP:CHILD"), lOld))
        Assert.True(lWarned)
        ' The result must be the outer pattern parameter alone. The command, the item and its
        ' bi:param elements are dropped, while the edited caption is kept.
        Assert.StartsWith("<bi:patternparam name=""BUTTONS""", lResult)
        Assert.DoesNotContain("command", lResult)
        Assert.DoesNotContain("bi:param", lResult)
        Assert.DoesNotContain("bi:item", lResult)
        Assert.Contains("<bi:patternparam name=""CAPTION"" value=""Home""", lResult)
    End Sub

    <Fact>
    Public Sub UnknownRichTextRequestsAreCancelled()
        MainForm.LoadSample()
        ' Each of these requests is answered with "Result: Cancel": the unknown kind, the empty
        ' kind, another scheme and an unknown name.
        For Each lURN In {"biwad://OD:XY", "biwad://OD:", "http://other", "biwad://OpenDialogDPUnknown"}
            Assert.Contains("Result: Cancel", MainForm.RaiseRichTextRequest(lURN))
        Next
    End Sub
End Class
