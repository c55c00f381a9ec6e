' The example's buttons for J17, J18 and J19.
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz
Imports com.sap.bi.et.selector.api

Partial Public Class MainForm
    ''' <summary>The parameters of the current template that have an F4 type, an open dialog or an
    ''' editor of their parameter type (display text, XPath); filled anew when it drops down.</summary>
    Private ReadOnly cmbParam As New ComboBox With {.Width = 230, .DropDownStyle = ComboBoxStyle.DropDownList, .Name = "cmbParam", .DropDownWidth = 480, .MaxDropDownItems = 30, .DisplayMember = "Key", .ValueMember = "Value"}

    ''' <summary>J17, J18, J19.</summary>
    Private Sub AddParameterJobs()
        ' The combo is refilled every time it drops down, so it lists the template's parameters as
        ' they are then. The first fill here gives the J18 jobs a selection before the combo is
        ' ever opened.
        pnlJobs.Controls.Add(cmbParam)
        AddHandler cmbParam.DropDown, Sub() FillParamPaths()
        FillParamPaths()
        AddJob("J18 F4ServiceParam (instance)", Function()
                                                    ' SelectedValue is the XPath that PathOf built for
                                                    ' the chosen entry, and it is looked up again at run
                                                    ' time.
                                                    Dim lPI As WADcParameterInstance = InstanceOf(Find(CStr(cmbParam.SelectedValue)))
                                                    ' The service gets a three-entry array: the key
                                                    ' F4:PARAMINSTANCE, the current value and the
                                                    ' instance. Describe sums up what comes back.
                                                    Dim lResult As Object() = WADsF4GUIServices.F4ServiceParam(New Object() {"F4:PARAMINSTANCE", lPI.Value, lPI}, Me)
                                                    ' If(lPI.Node, lPI.ContextNode) shows the context
                                                    ' element when the parameter has no element of its
                                                    ' own.
                                                    Return Describe(lResult) & vbCrLf & IndentString(If(lPI.Node, lPI.ContextNode))
                                                End Function)
        AddJob("J18 F4ServiceParam (F4:PARAM form)", Function()
                                                         Dim lParam As XmlElement = Find(CStr(cmbParam.SelectedValue))
                                                         ' The F4:PARAM form passes the element's value
                                                         ' attribute and the element itself instead of an
                                                         ' instance.
                                                         Dim lResult As Object() = WADsF4GUIServices.F4ServiceParam(New Object() {"F4:PARAM", lParam.GetAttribute("value"), lParam}, Me)
                                                         Return Describe(lResult) & vbCrLf & IndentString(lParam)
                                                     End Function)
        AddJob("J17 Characteristic of DP_1's query", Function()
                                                         Dim lState As XmlElement = Find("//bi:data_provider[@name='DP_1']/bi:param[@name='INITIAL_STATE']")
                                                         ' This picks the child param whose name equals
                                                         ' INITIAL_STATE's own value: a value QUERY selects
                                                         ' bi:param[@name='QUERY'].
                                                         Dim lObject As XmlElement = CType(lState.SelectSingleNode("bi:param[@name='" & lState.GetAttribute("value") & "']", com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr), XmlElement)
                                                         ' The old value joins the state type, the object
                                                         ' name and the dropdown's characteristic with
                                                         ' colons, for example QUERY:Q1:C1.
                                                         Dim lOld As String = lState.GetAttribute("value") & ":" & lObject.GetAttribute("value") & ":" & Find("//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='CHARACTERISTIC']").GetAttribute("value")
                                                         Return lOld & " -> " & WADsF4GUIServices.F4ServiceCharacteristic(lOld, Me)
                                                     End Function)
        AddJob("J18 Chart item dialog", Function()
                                                            Dim lItem As XmlElement = Find("//bi:item[@name='CHART_ITEM_1']")
                                                            Dim lCustom As Boolean = WADsF4GUIServices.isCustomDialogItem(lItem)
                                                            ' The dialog is called whether or not
                                                            ' isCustomDialogItem reported a custom dialog.
                                                            Dim lModified As Boolean = WADsF4GUIServices.CallCustomItemDialog(lItem, Me)
                                                            Return "custom dialog item: " & lCustom & ", modified: " & lModified & vbCrLf & IndentString(lItem)
                                                        End Function)
        AddJob("J19 Selector on dropdown value", Function()
                                                           Dim lPI As WADcParameterInstance = InstanceOf(Find("//bi:item[@name='DROPDOWN_ITEM_1']//bi:param[@name='INITIAL_VALUE']"))
                                                           Dim lQuery As String = Nothing
                                                           ' lQuery starts as Nothing and is printed after the
                                                           ' call, so it shows only what the call hands back
                                                           ' through it.
                                                           Dim lContext As SelContext = WADSelectorHost.MapParameterTreeToSelectorContext(lPI, lQuery)
                                                           If lContext Is Nothing Then Return "No selector context."
                                                           ' The first selection's low value is shown, or -
                                                           ' when there is no selection.
                                                           Dim lText As String = "query: " & lQuery & ", characteristic: " & lContext.SelectionObject.TechName & ", preselected: " & If(lContext.Selections.Count > 0, lContext.Selections(0).ValueLowInt, "-")
                                                           Dim lDynamic As Boolean = False
                                                           Dim lResult As ISelFullSelectedValues = WADSelectorHost.CallSelectorForContext(lContext, lDynamic, lQuery)
                                                           ' lDynamic is checked before the result, so a
                                                           ' structure ends the job even if a result came back.
                                                           If lDynamic Then Return lText & vbCrLf & "A structure: the dynamic call is required."
                                                           If lResult Is Nothing Then Return lText & vbCrLf & "Cancelled."
                                                           Dim lValue As String = WADSelectorHost.MapSelectorResultToParameterValue(lResult, lPI)
                                                           ' The mapped value is passed as both arguments of
                                                           ' setValue, and the element is printed afterwards.
                                                           lPI.setValue(lValue, lValue)
                                                           Return lText & vbCrLf & "value: " & lValue & vbCrLf & IndentString(lPI.Node)
                                                       End Function)
    End Sub

    Private Sub FillParamPaths()
        ' The selection is remembered because assigning DataSource below replaces the list and its
        ' selection.
        Dim lSelected As Object = cmbParam.SelectedValue
        Dim lPaths As New List(Of KeyValuePair(Of String, String))
        For Each lParam As XmlElement In WebTemplateFactory.CurTemplate.XML.SelectNodes("//bi:param", com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr)
            Dim lMD As WADcMDParam = WADcMDParam.getMDParam(lParam)
            ' Params without metadata are skipped.
            If lMD Is Nothing Then Continue For
            Dim lKind As String = lMD.ParamType.ToString()
            ' The branches are checked in order, so a parameter with an open dialog is listed as
            ' such even if it also has an F4 type. F4 parameters become "selector" when the
            ' selector integration names them a trigger for their context element's type. Of the
            ' rest, only the parameter types TEXT, URL, URN and COMMAND are listed.
            If lMD.IsOpenDialog() Then
                lKind = "open dialog " & lMD.OD_Type()
            ElseIf lMD.F4TYPE <> "" Then
                lKind = "F4 " & lMD.F4TYPE
                Dim lPI As WADcParameterInstance = InstanceOf(lParam)
                If WADSelectorIntegration.IsSelectorTriggerParameter(lPI.ContextNode.GetAttribute("type"), lPI) Then lKind = "selector"
            ElseIf Array.IndexOf({"TEXT", "URL", "URN", "COMMAND"}, lKind) < 0 Then
                Continue For
            End If
            ' Each entry shows "[kind] label", for example [F4 X] DROPDOWN_ITEM_1/CHARACTERISTIC,
            ' and carries PathOf's XPath as its value.
            lPaths.Add(New KeyValuePair(Of String, String)("[" & lKind & "] " & ParamLabel(lParam), PathOf(lParam)))
        Next
        cmbParam.DataSource = lPaths
        ' The old selection is restored only if its path is still in the list; otherwise the new
        ' binding's own selection stays.
        If lSelected IsNot Nothing AndAlso lPaths.Exists(Function(p) p.Value = CStr(lSelected)) Then cmbParam.SelectedValue = lSelected
    End Sub

    ''' <summary>The parameter instance of a bi:param of the current template.</summary>
    Public Shared Function InstanceOf(ByVal iParam As XmlElement) As WADcParameterInstance
        Dim lContext As XmlElement = WADsBIXDoc.GetBIContextElement(iParam)
        ' This takes the same steps as ParamInstance(XmlElement): the context element, its BI
        ' previous element and the current template give the set in which iParam's instance is
        ' looked up.
        Return WADcParameterSet.getParameterSet(lContext, WADPreviousNodeServices.getBIPreviousElement(lContext), WebTemplateFactory.CurTemplate).getParameterInstanceOfChildNode(iParam)
    End Function

    ''' <summary>XPath of an element below its item or data provider (positions among equal siblings).</summary>
    Private Shared Function PathOf(ByVal iNode As XmlElement) As String
        ' The recursion stops at an item or data provider, which is anchored by name anywhere in
        ' the document. Each lower step is bi:<local name>, with a name predicate for params.
        If iNode.LocalName = "item" OrElse iNode.LocalName = "data_provider" Then Return "//bi:" & iNode.LocalName & "[@name='" & iNode.GetAttribute("name") & "']"
        Dim lStep As String = "bi:" & iNode.LocalName & If(iNode.LocalName = "param", "[@name='" & iNode.GetAttribute("name") & "']", "")
        ' The position counts the earlier element siblings with the same local name and name
        ' attribute, plus one. A param X whose parent already has one param X before it gets
        ' bi:param[@name='X'][2], giving for example
        ' //bi:item[@name='LINK_ITEM_1']/bi:param[@name='TARGET'][1]/bi:param[@name='X'][2].
        Dim lPos As Integer = iNode.ParentNode.ChildNodes.OfType(Of XmlElement)().TakeWhile(Function(e) e IsNot iNode).Count(Function(e) e.LocalName = iNode.LocalName AndAlso e.GetAttribute("name") = iNode.GetAttribute("name")) + 1
        Return PathOf(CType(iNode.ParentNode, XmlElement)) & "/" & lStep & "[" & lPos & "]"
    End Function

    ''' <summary>Item, command type and parameter names from the item down to the parameter.</summary>
    Private Shared Function ParamLabel(ByVal iNode As XmlElement) As String
        If iNode.LocalName = "item" OrElse iNode.LocalName = "data_provider" Then Return iNode.GetAttribute("name")
        ' Commands are labelled by their type and other elements by their name, with an index
        ' attribute appended in brackets, for example
        ' BUTTON_GROUP_ITEM_1/ACTION/INSTRUCTION/SET_ITEM_PARAMETERS.
        Return ParamLabel(CType(iNode.ParentNode, XmlElement)) & "/" & If(iNode.LocalName = "command", iNode.GetAttribute("type"), iNode.GetAttribute("name")) & If(iNode.HasAttribute("index"), "[" & iNode.GetAttribute("index") & "]", "")
    End Function


    ''' <summary>The answer of an F4 service: Nothing (cancelled or no handler) or its entries.</summary>
    Public Shared Function Describe(ByVal iResult As Object()) As String
        If iResult Is Nothing Then Return "Nothing (cancelled or no handler)"
        ' Booleans show their value, other entries their type name, and Nothing entries appear as
        ' Nothing, for example {True, Nothing, WADcParameterInstance}.
        Return "{" & String.Join(", ", iResult.Select(Function(o) If(o Is Nothing, "Nothing", If(TypeOf o Is Boolean, o.ToString(), o.GetType().Name)))) & "}"
    End Function
End Class
