' The example's buttons for J10, J11, J21 and J23.
Imports System.IO
Imports System.Reflection
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz

Partial Public Class MainForm
    ''' <summary>The nodes J21 offers, by caption (XPath on the current template).</summary>
    Private Shared ReadOnly sPreviousNodeChoices As String(,) = {
        {"item CHART_ITEM_1", "//bi:item[@name='CHART_ITEM_1']"},
        {"param CHARACTERISTIC of DROPDOWN_ITEM_1", "//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='CHARACTERISTIC']"},
        {"data_provider DP_1", "//bi:data_provider[@name='DP_1']"},
        {"command SET_ITEM_PARAMETERS", "//bi:command[@type='SET_ITEM_PARAMETERS']"},
        {"cmd_item_parameters", "//bi:cmd_item_parameters"},
        {"cmd_data_provider_parameters", "//bi:cmd_data_provider_parameters"},
        {"page body (no context)", "//h:body"}}

    ''' <summary>
    ''' The J21 combo box and the message display are created here and captured by their jobs'
    ''' lambdas, so each run reads the selection and the rows at that moment.
    ''' </summary>
    Private Sub AddItemJobs()
        AddJob("J10 Maintain CHART_ITEM_1", Function()
                                                Dim lItem As XmlElement = Find("//bi:item[@name='CHART_ITEM_1']")
                                                ' Each J10 job returns the dialog's answer followed
                                                ' by the item's XML after the call.
                                                Return WADdlgMaintainMItem.MaintainItem(lItem, Me) & vbCrLf & IndentString(lItem)
                                            End Function)
        AddJob("J10 Maintain LINK_ITEM_1 (with parent)", Function()
                                                             Dim lItem As XmlElement = Find("//bi:item[@name='LINK_ITEM_1']")
                                                             ' This overload also gets the item's parent element
                                                             ' as its first argument.
                                                             Return WADdlgMaintainMItem.MaintainItem(CType(lItem.ParentNode, XmlElement), lItem, Me) & vbCrLf & IndentString(lItem)
                                                         End Function)
        AddJob("J10 Reusable item 0RWI_SALES_CHART", Function()
                                                             ' The item comes from a file, not from the template,
                                                             ' so MaintainLibItem works on an element outside the
                                                             ' page.
                                                             Dim lItem As XmlElement = ReusableItem("0RWI_SALES_CHART")
                                                             Return WADdlgMaintainMItem.MaintainLibItem(lItem, Me) & vbCrLf & IndentString(lItem)
                                                         End Function)
        AddJob("J10 Run: new TEXT_ITEM into body", Function()
                                                       Dim lBody As XmlElement = Find("//h:body")
                                                       Dim lItem As XmlElement = NewItem("TEXT_ITEM")
                                                       Dim lOK As Boolean = WADdlgMaintainMItem.Run(lBody.OwnerDocument, lItem, lBody, Me)
                                                       ' NewItem leaves the element detached, so "in the
                                                       ' page" is True only if Run put it directly under
                                                       ' the body element.
                                                       Return lOK & vbCrLf & "in the page: " & (lItem.ParentNode Is lBody) & vbCrLf & IndentString(lItem)
                                                   End Function)
        AddJob("J11 Value help: CHARACTERISTIC", Function() PickAndShow(Find("//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='CHARACTERISTIC']")))
        ' The two-argument ParamInstance finds TARGET among the item's parameter instances, so
        ' this works even when the page has no TARGET element; in that case PickAndShow prints (no
        ' element).
        AddJob("J11 Value help: LINK_ITEM_1 TARGET", Function() PickAndShow(ParamInstance(Find("//bi:item[@name='LINK_ITEM_1']"), "TARGET")))
        AddJob("J11 INITIAL_VALUE (none listed)", Function() PickAndShow(Find("//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='INITIAL_VALUE']")))
        AddJob("J11 Predefined set (characteristics)", Function()
                                                           Dim lPI As WADcParameterInstance = ParamInstance(Find("//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='CHARACTERISTIC']"))
                                                           Using lDialog As New WADdlgValueHelpSelect
                                                               ' The dialog is given a result set built by
                                                               ' ConstructF4SetServerNew from the instance, its
                                                               ' metadata parameter and a key-value set created
                                                               ' with the parameter's name, and is told to use that
                                                               ' set.
                                                               lDialog.PredefinedResultSet = WADF4HelpProvider.ConstructF4SetServerNew(lPI, lPI.MDParam, New WADKeyValueSet(lPI.ParamName))
                                                               lDialog.UsePredefinedResultSet = True
                                                               ' The return expression, OutputValue included, is
                                                               ' evaluated before the Using block disposes the
                                                               ' dialog.
                                                               Return lDialog.ShowDialog(Me).ToString() & vbCrLf & "OutputValue: " & lDialog.OutputValue
                                                           End Using
                                                       End Function)

        ' DropDownList allows only the listed captions. The selected index is the row of
        ' sPreviousNodeChoices, whose column 0 holds the caption and column 1 the XPath, so the
        ' two columns must stay aligned.
        Dim lChoice As New ComboBox With {.Width = 230, .DropDownStyle = ComboBoxStyle.DropDownList, .Name = "cboPreviousNode"}
        For i As Integer = 0 To sPreviousNodeChoices.GetLength(0) - 1
            lChoice.Items.Add(sPreviousNodeChoices(i, 0))
        Next
        lChoice.SelectedIndex = 0
        ' The combo box is added to the panel before the J21 job it belongs to.
        pnlJobs.Controls.Add(lChoice)
        AddJob("J21 Previous node of the chosen node", Function()
                                                           Dim lNode As XmlElement = Find(sPreviousNodeChoices(lChoice.SelectedIndex, 1))
                                                           Dim lPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lNode)
                                                           ' GetAttribute returns an empty string for a missing
                                                           ' attribute, so nodes without a name or type show
                                                           ' blanks. A Nothing previous element is printed as
                                                           ' (Nothing).
                                                           Return "node: " & lNode.Name & " " & lNode.GetAttribute("name") & " (" & lNode.GetAttribute("type") & ")" & vbCrLf & "previous:" & vbCrLf & If(lPrevious Is Nothing, "(Nothing)", IndentString(lPrevious))
                                                       End Function)

        Dim lDisplay As New WADctlMessageDisplay With {.Dock = DockStyle.Bottom, .Height = 96, .Name = "ctlMessageDisplay"}
        Controls.Add(lDisplay)
        ' The display becomes the shared current display, and the J23 lambdas read their rows from
        ' this same instance.
        WADctlMessageDisplay.CurrentMessageDisplay = lDisplay
        AddJob("J23 Set two messages", Function()
                                           Dim lDoc As New BExXMLDoc
                                           ' A fresh BExXMLDoc receives one warning and one error
                                           ' and then becomes the current message set; MessageRows
                                           ' then lists what the display holds.
                                           WADsMessages.AddMessages(lDoc, "<messages><message type=""W"" class=""WAD"" number=""101"">Data provider DP_2 is not used by any web item.</message>" &
                                                                    "<message type=""E"" class=""WAD"" number=""102"">Web item LINK_ITEM_1 has no target.</message></messages>", Nothing)
                                           WADsMessages.SetCurrentMessages(lDoc)
                                           Return MessageRows(lDisplay)
                                       End Function)
        AddJob("J23 Clear messages", Function()
                                         ' Setting an empty BExXMLDoc as the current set is how
                                         ' the messages are cleared.
                                         WADsMessages.SetCurrentMessages(New BExXMLDoc)
                                         Return MessageRows(lDisplay)
                                     End Function)
    End Sub

    ''' <summary>The value help on a parameter; True on OK, and the parameter's XML afterwards.</summary>
    Private Function PickAndShow(ByVal iParam As Object) As String
        ' XmlElements are turned into instances through ParamInstance. Anything else must already
        ' be a WADcParameterInstance, or CType throws.
        Dim lPI As WADcParameterInstance = If(TypeOf iParam Is XmlElement, ParamInstance(CType(iParam, XmlElement)), CType(iParam, WADcParameterInstance))
        Dim lOK As Boolean = PickValueHelp(lPI)
        ' A parameter that has no element in the page yields (no element) instead of XML.
        Return lOK & vbCrLf & If(lPI.Node Is Nothing, "(no element)", IndentString(lPI.Node))
    End Function

    ''' <summary>WADdlgValueHelpSelect.PickValueHelp (Friend: the designer reaches it through its F4 services).</summary>
    Public Shared Function PickValueHelp(ByVal iInstance As WADcParameterInstance) As Boolean
        ' The method is looked up by name among non-public static members and invoked with the
        ' instance. It returns a boxed Boolean that CBool unwraps. If the name is not found,
        ' GetMethod returns Nothing and the Invoke call fails.
        Dim lMethod As MethodInfo = GetType(WADdlgValueHelpSelect).GetMethod("PickValueHelp", BindingFlags.NonPublic Or BindingFlags.Static)
        Return CBool(lMethod.Invoke(Nothing, New Object() {iInstance}))
    End Function

    ''' <summary>The parameter instance of a bi:param element of the page (as the parameter table builds it).</summary>
    Public Shared Function ParamInstance(ByVal iParam As XmlElement) As WADcParameterInstance
        Dim lContext As XmlElement = WADsBIXDoc.GetBIContextElement(iParam)
        ' The set is built from the context element, its BI previous element and the current
        ' template; the instance for iParam is then looked up in that set.
        Dim lSet As WADcParameterSet = WADcParameterSet.getParameterSet(lContext, WADPreviousNodeServices.getBIPreviousElement(lContext), WebTemplateFactory.CurTemplate)
        Return lSet.getParameterInstanceOfChildNode(iParam)
    End Function

    ''' <summary>The instance of a top-level parameter of the item, also when the page does not hold it yet.</summary>
    Public Shared Function ParamInstance(ByVal iItem As XmlElement, ByVal iName As String) As WADcParameterInstance
        ' This goes through the item's child instances by ParamName; First throws
        ' InvalidOperationException when none has the given name.
        Return ParamInstance(iItem).Children.Cast(Of WADcParameterInstance)().First(Function(p) p.ParamName = iName)
    End Function

    ''' <summary>A reusable item as the backend keeps it (its bi:item element).</summary>
    Public Shared Function ReusableItem(ByVal iName As String) As XmlElement
        Dim lDoc As New XmlDocument
        ' The path is data\backend\items\<name>.xml under the application's base directory, for
        ' example data\backend\items\0RWI_SALES_CHART.xml. A missing file makes Load throw.
        lDoc.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "backend", "items", iName & ".xml"))
        ' Using the BI namespace manager, this returns the first bi:item of the file, or Nothing
        ' when there is none.
        Return CType(lDoc.SelectSingleNode("//bi:item", com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr), XmlElement)
    End Function

    ''' <summary>A new item element of the current template (not yet in the page).</summary>
    Public Shared Function NewItem(ByVal iType As String) As XmlElement
        Dim lDoc As XmlDocument = WebTemplateFactory.CurTemplate.XML
        ' The element is created by the template's own document so it can be inserted there, but
        ' it is not appended anywhere.
        Dim lItem As XmlElement = lDoc.CreateElement("bi", "item", "http://xml.sap.com/2005/01/bi/wad/bisp")
        ' The name is the type, an underscore and the count of bi:item elements already in the
        ' document plus one. With four items, TEXT_ITEM gives TEXT_ITEM_5. The new element is not
        ' counted because it is not yet in the document.
        lItem.SetAttribute("name", iType & "_" & (lDoc.GetElementsByTagName("item", "http://xml.sap.com/2005/01/bi/wad/bisp").Count + 1))
        lItem.SetAttribute("type", iType)
        Return lItem
    End Function

    ''' <summary>The rows the message display shows (number (class), text, icon) and whether it is visible.</summary>
    Public Shared Function MessageRows(ByVal iDisplay As Control) As String
        Dim lText As String = "display visible: " & iDisplay.Visible
        ' This reads the first ListView among the display's descendants, and First throws if there
        ' is none. Each row needs at least two subitems for SubItems(1).
        For Each lRow As ListViewItem In Descendants(iDisplay).OfType(Of ListView)().First().Items
            lText &= vbCrLf & lRow.Text & " | " & lRow.SubItems(1).Text & " | icon " & lRow.ImageIndex
        Next
        Return lText
    End Function

End Class
