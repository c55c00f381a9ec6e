' Working replacement for the designer's page services (com.sap.bi.et.wad.WADServices): commands, page navigation, messages.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADServices
    ''' <summary>Namespace of the page's BI tags and a namespace manager for a document.</summary>
    Friend Module BIXml
        Friend Const NS As String = "http://xml.sap.com/2005/01/bi/wad/bisp"

        Friend Function NsMgr(iDoc As XmlDocument) As XmlNamespaceManager
            Dim lMgr As New XmlNamespaceManager(iDoc.NameTable)
            lMgr.AddNamespace("bi", NS)
            Return lMgr
        End Function

        ''' <summary>A copy of the node's child list (safe to change the children while walking it).</summary>
        Friend Function ChildList(iNode As XmlNode) As ArrayList
            Dim lList As New ArrayList
            For Each lChild As XmlNode In iNode.ChildNodes
                lList.Add(lChild)
            Next
            Return lList
        End Function

        ''' <summary>True for an element of the BI namespace with the given local name.</summary>
        Friend Function IsBI(iNode As XmlNode, iLocalName As String) As Boolean
            Return iNode IsNot Nothing AndAlso iNode.NodeType = XmlNodeType.Element _
                AndAlso iNode.NamespaceURI = NS AndAlso iNode.LocalName = iLocalName
        End Function
    End Module

    Public Class WADcBIxDocMetadataAwareServices
        ''' <summary>
        ''' Aligns the parameter set of the document: the entries of every list (params carrying
        ''' an index) are numbered 1, 2, 3… again in document order, so entries added or removed
        ''' while editing leave no gaps or doubles.
        ''' </summary>
        Public Shared Sub StandardAlignments(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc)
            If iDoc Is Nothing OrElse iDoc.DocumentElement Is Nothing Then Exit Sub
            Dim lParents As New ArrayList
            For Each lParam As XmlElement In iDoc.SelectNodes("//bi:param[@index]", NsMgr(iDoc))
                If Not lParents.Contains(lParam.ParentNode) Then lParents.Add(lParam.ParentNode)
            Next
            For Each lParent As XmlNode In lParents
                Dim lNr As Integer = 0
                For Each lChild As XmlNode In lParent.ChildNodes
                    If IsBI(lChild, "param") AndAlso CType(lChild, XmlElement).HasAttribute("index") Then
                        lNr += 1
                        CType(lChild, XmlElement).SetAttribute("index", lNr.ToString())
                    End If
                Next
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Commands that set the parameters of a web item (SET_ITEM_PARAMETERS, child
    ''' bi:cmd_item_parameters) or of a data provider (SET_DATA_PROVIDER_PARAMETERS, child
    ''' bi:cmd_data_provider_parameters). The child carries the target's type in "type" and, for
    ''' items, "changetype"; its bi:param children are the parameters to set.
    ''' </summary>
    Public Class WADcCommand
        Private Const cItemCommand As String = "SET_ITEM_PARAMETERS"
        Private Const cDPCommand As String = "SET_DATA_PROVIDER_PARAMETERS"
        Private Const cItemChild As String = "cmd_item_parameters"
        Private Const cDPChild As String = "cmd_data_provider_parameters"

        Private Shared Function HasBIChild(iNode As XmlElement, iLocalName As String) As Boolean
            For Each lChild As XmlNode In iNode.ChildNodes
                If IsBI(lChild, iLocalName) Then Return True
            Next
            Return False
        End Function

        Public Shared Function IsSetMItemParameterCommand(iNode As XmlElement) As Boolean
            Return IsSetItemParameterCommand(iNode) OrElse IsSetDPParameterCommand(iNode)
        End Function
        ''' <summary>Set-parameter commands on web items only (not on data providers).</summary>
        Public Shared Function IsSetMItemOnlyParameterCommand(iNode As XmlElement) As Boolean
            Return IsSetItemParameterCommand(iNode)
        End Function
        Public Shared Function IsSetItemParameterCommand(iNode As XmlElement) As Boolean
            If Not IsBI(iNode, "command") Then Return False
            Return iNode.GetAttribute("type") = cItemCommand OrElse HasBIChild(iNode, cItemChild)
        End Function
        Public Shared Function IsSetDPParameterCommand(iNode As XmlElement) As Boolean
            If Not IsBI(iNode, "command") Then Return False
            Return iNode.GetAttribute("type") = cDPCommand OrElse HasBIChild(iNode, cDPChild)
        End Function
        ''' <summary>The command's bi:cmd_item_parameters or bi:cmd_data_provider_parameters child.</summary>
        Public Shared Function getMItemParameterNode(iNode As XmlElement) As XmlElement
            If iNode Is Nothing Then Return Nothing
            For Each lChild As XmlNode In iNode.ChildNodes
                If IsBI(lChild, cItemChild) OrElse IsBI(lChild, cDPChild) Then Return CType(lChild, XmlElement)
            Next
            Return Nothing
        End Function
        Public Shared Function GetSetMItemType(iNode As XmlElement) As Global.com.sap.bi.et.wad.WADServices.WADcCommand.EnumSetMItemCommandType
            If IsSetItemParameterCommand(iNode) Then Return EnumSetMItemCommandType.ItemElement
            If IsSetDPParameterCommand(iNode) Then Return EnumSetMItemCommandType.FilterElement
            Return EnumSetMItemCommandType.None
        End Function

        ''' <summary>The parameter child, created (as last child) when missing; Nothing for other commands.</summary>
        Private Shared Function AssureParameterNode(iCommandNode As XmlElement) As XmlElement
            Dim lNode As XmlElement = getMItemParameterNode(iCommandNode)
            If lNode IsNot Nothing Then Return lNode
            Dim lName As String
            Select Case GetSetMItemType(iCommandNode)
                Case EnumSetMItemCommandType.ItemElement : lName = cItemChild
                Case EnumSetMItemCommandType.FilterElement : lName = cDPChild
                Case Else : Return Nothing
            End Select
            lNode = iCommandNode.OwnerDocument.CreateElement("bi", lName, NS)
            iCommandNode.AppendChild(lNode)
            Return lNode
        End Function

        ''' <summary>
        ''' Creates or updates the parameter child with the target type. A change to another type
        ''' drops the parameters set for the former type.
        ''' </summary>
        Public Shared Sub AlignMItemParameterNodeCreating(iCommandNode As XmlElement, iType As String)
            If iCommandNode Is Nothing Then Exit Sub
            Dim lNode As XmlElement = AssureParameterNode(iCommandNode)
            If lNode Is Nothing Then Exit Sub
            Dim lOld As String = lNode.GetAttribute("type")
            If lOld = iType Then Exit Sub
            If lOld <> String.Empty Then
                For Each lChild As XmlNode In ChildList(lNode)
                    If IsBI(lChild, "param") Then lNode.RemoveChild(lChild)
                Next
            End If
            lNode.SetAttribute("type", iType)
        End Sub
        ''' <summary>Creates the parameter child when missing and sets one of its attributes (e.g. changetype).</summary>
        Public Shared Sub AlignMItemParameterNodeCreating(iCommandNode As XmlElement, iAttribute As String, iValue As String)
            If iCommandNode Is Nothing Then Exit Sub
            Dim lNode As XmlElement = AssureParameterNode(iCommandNode)
            If lNode Is Nothing Then Exit Sub
            If lNode.GetAttribute(iAttribute) <> iValue OrElse Not lNode.HasAttribute(iAttribute) Then lNode.SetAttribute(iAttribute, iValue)
        End Sub
        Public Enum EnumSetMItemCommandType
            None
            FilterElement
            ItemElement
        End Enum
    End Class

    Public Class WADsBIXDoc
        Private Shared ReadOnly sContextNames As String() = {"item", "command", "data_provider", "cmd_item_parameters", "cmd_data_provider_parameters"}

        ''' <summary>
        ''' The nearest BI context element around the node: the node itself or its nearest
        ''' ancestor that is a bi:item, bi:command, bi:data_provider, bi:cmd_item_parameters or
        ''' bi:cmd_data_provider_parameters. With iSkipSelf True the node itself is skipped (the
        ''' context enclosing it). Nothing when there is none.
        ''' </summary>
        Public Shared Function GetBIContextElement(iNode As XmlNode, Optional iSkipSelf As Boolean = False) As XmlElement
            Dim lNode As XmlNode = iNode
            If TypeOf lNode Is XmlDocument Then lNode = CType(lNode, XmlDocument).DocumentElement
            If TypeOf lNode Is XmlAttribute Then lNode = CType(lNode, XmlAttribute).OwnerElement
            If iSkipSelf AndAlso lNode IsNot Nothing Then lNode = lNode.ParentNode
            While lNode IsNot Nothing
                If lNode.NodeType = XmlNodeType.Element AndAlso lNode.NamespaceURI = NS _
                   AndAlso Array.IndexOf(sContextNames, lNode.LocalName) >= 0 Then
                    Return CType(lNode, XmlElement)
                End If
                lNode = lNode.ParentNode
            End While
            Return Nothing
        End Function

        ''' <summary>The page's element of the given kind named by the reference parameter's value.</summary>
        Private Shared Function Dereference(iRefNode As XmlElement, iLocalName As String) As XmlElement
            If iRefNode Is Nothing Then Return Nothing
            Dim lName As String = iRefNode.GetAttribute("value")
            If lName = String.Empty OrElse lName = "%NV%" Then Return Nothing
            Dim lDocs As New ArrayList
            lDocs.Add(iRefNode.OwnerDocument)
            ' A node edited in a copy outside the page is looked up in the current page too.
            Try
                Dim lCur As Global.com.sap.bi.et.wad.pageobjects.WebTemplate = Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory.CurTemplate
                If lCur IsNot Nothing AndAlso lCur.XML IsNot Nothing Then lDocs.Add(lCur.XML)
            Catch ex As Exception
            End Try
            For Each lDoc As XmlDocument In lDocs
                If lDoc Is Nothing Then Continue For
                For Each lEl As XmlElement In lDoc.GetElementsByTagName(iLocalName, NS)
                    If lEl.GetAttribute("name") = lName Then Return lEl
                Next
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' The item a reference parameter (e.g. TARGET_ITEM_REF) names; a reference to a data
        ''' provider (parameter name holding DATA_PROVIDER) gives the data provider.
        ''' </summary>
        Public Shared Function dereferenceItemRefToItemNode(iRefNode As XmlElement) As XmlElement
            If iRefNode IsNot Nothing AndAlso iRefNode.GetAttribute("name").Contains("DATA_PROVIDER") Then Return Dereference(iRefNode, "data_provider")
            Return Dereference(iRefNode, "item")
        End Function
        Public Shared Function dereferenceDPRefToDPNode(iRefNode As XmlElement) As XmlElement
            Return Dereference(iRefNode, "data_provider")
        End Function

        ''' <summary>Loads the XML, declaring the bi namespace on the root when the text does not.</summary>
        Public Shared Function LoadXMLForcingNamespaces(iXML As String, iArg2 As Object) As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Dim lXML As String = iXML
            If lXML.IndexOf("xmlns:bi=") < 0 Then
                Dim lPos As Integer = 0
                Do
                    lPos = lXML.IndexOf("<", lPos)
                    If lPos < 0 OrElse (lXML(lPos + 1) <> "?"c AndAlso lXML(lPos + 1) <> "!"c) Then Exit Do
                    lPos += 1
                Loop
                If lPos >= 0 Then
                    Dim lEnd As Integer = lXML.IndexOfAny(New Char() {" "c, ">"c, "/"c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, lPos + 1)
                    If lEnd > 0 Then lXML = lXML.Insert(lEnd, " xmlns:bi=""" & NS & """")
                End If
            End If
            Dim lDoc As New Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            lDoc.LoadXml(lXML)
            Return lDoc
        End Function
        ''' <summary>Removes the bi:param children of the node (of the root element for a document).</summary>
        Public Shared Sub RemoveBIParamChildNodes(iNode As XmlNode)
            Dim lNode As XmlNode = iNode
            If TypeOf lNode Is XmlDocument Then lNode = CType(lNode, XmlDocument).DocumentElement
            If lNode Is Nothing Then Exit Sub
            For Each lChild As XmlNode In ChildList(lNode)
                If IsBI(lChild, "param") Then lNode.RemoveChild(lChild)
            Next
        End Sub
        ''' <summary>
        ''' Removes the spurious bi:param descendants of the node: parameters that carry neither
        ''' a value nor any element children (placeholders left empty), innermost first, so a
        ''' parameter emptied that way goes too.
        ''' </summary>
        Public Shared Sub RemoveSpuriosBIParamChildNodes(iNode As XmlElement)
            If iNode Is Nothing Then Exit Sub
            For Each lChild As XmlNode In ChildList(iNode)
                If IsBI(lChild, "param") Then
                    Dim lParam As XmlElement = CType(lChild, XmlElement)
                    RemoveSpuriosBIParamChildNodes(lParam)
                    Dim lHasElement As Boolean = False
                    For Each lSub As XmlNode In lParam.ChildNodes
                        If lSub.NodeType = XmlNodeType.Element Then lHasElement = True : Exit For
                    Next
                    If Not lParam.HasAttribute("value") AndAlso Not lHasElement Then iNode.RemoveChild(lParam)
                End If
            Next
        End Sub
        ''' <summary>Appends copies of the source's children to the target.</summary>
        Public Shared Sub CopyChildren(iTarget As XmlElement, iSource As XmlElement)
            For Each lChild As XmlNode In iSource.ChildNodes
                iTarget.AppendChild(iTarget.OwnerDocument.ImportNode(lChild, True))
            Next
        End Sub
        Public Shared Function isCommandNode(iNode As XmlNode) As Boolean
            Return IsBI(iNode, "command")
        End Function
        ''' <summary>Number of bi:command children of the node.</summary>
        Public Shared Function countCommandChildren(iNode As XmlElement) As Integer
            Dim lCount As Integer = 0
            If iNode Is Nothing Then Return 0
            For Each lChild As XmlNode In iNode.ChildNodes
                If isCommandNode(lChild) Then lCount += 1
            Next
            Return lCount
        End Function
        ''' <summary>The bi:command child at 0-based position iIndex; Nothing when out of range.</summary>
        Public Shared Function getNthCommandChild(iNode As XmlElement, iIndex As Integer) As XmlElement
            If iNode Is Nothing OrElse iIndex < 0 Then Return Nothing
            Dim lNr As Integer = 0
            For Each lChild As XmlNode In iNode.ChildNodes
                If isCommandNode(lChild) Then
                    If lNr = iIndex Then Return CType(lChild, XmlElement)
                    lNr += 1
                End If
            Next
            Return Nothing
        End Function
        Public Shared Function getFirstCommandChild(iNode As XmlElement) As XmlElement
            Return getNthCommandChild(iNode, 0)
        End Function
        ''' <summary>
        ''' The node under iTargetRoot at the same place (the same chain of element positions)
        ''' as iSourceNode under iSourceRoot, e.g. in a clone of the source; Nothing when iSourceNode
        ''' is Nothing, lies outside iSourceRoot or has no counterpart.
        ''' </summary>
        Public Shared Function getCorrespondingNode(iTargetRoot As XmlElement, iSourceRoot As XmlElement, iSourceNode As XmlElement) As XmlElement
            If iTargetRoot Is Nothing OrElse iSourceRoot Is Nothing OrElse iSourceNode Is Nothing Then Return Nothing
            Dim lPath As New ArrayList
            Dim lNode As XmlNode = iSourceNode
            While lNode IsNot iSourceRoot
                If lNode Is Nothing OrElse lNode.ParentNode Is Nothing Then Return Nothing
                Dim lPos As Integer = 0
                Dim lSib As XmlNode = lNode.PreviousSibling
                While lSib IsNot Nothing
                    If lSib.NodeType = XmlNodeType.Element Then lPos += 1
                    lSib = lSib.PreviousSibling
                End While
                lPath.Insert(0, lPos)
                lNode = lNode.ParentNode
            End While
            Dim lTarget As XmlNode = iTargetRoot
            For Each lPos As Integer In lPath
                Dim lNr As Integer = 0
                Dim lFound As XmlNode = Nothing
                For Each lChild As XmlNode In lTarget.ChildNodes
                    If lChild.NodeType = XmlNodeType.Element Then
                        If lNr = lPos Then lFound = lChild : Exit For
                        lNr += 1
                    End If
                Next
                If lFound Is Nothing Then Return Nothing
                lTarget = lFound
            Next
            Return CType(lTarget, XmlElement)
        End Function
        ''' <summary>True when the text is well-formed XML whose root element is a BI tag.</summary>
        Public Shared Function isBIXMLSubTree(iXML As String) As Boolean
            If String.IsNullOrEmpty(iXML) Then Return False
            Try
                Dim lDoc As New XmlDocument
                lDoc.LoadXml(iXML)
                Return lDoc.DocumentElement IsNot Nothing AndAlso lDoc.DocumentElement.NamespaceURI = NS
            Catch ex As XmlException
                Return False
            End Try
        End Function
        ''' <summary>
        ''' A document with the root element "fragment" (declaring the bi namespace) holding the
        ''' given XML; Nothing when the XML is not well-formed.
        ''' </summary>
        Public Shared Function MakeBIXMLFragmentRootXMLDocument(iXML As String) As XmlDocument
            Dim lXML As String = If(iXML, "").Trim()
            If lXML.StartsWith("<?xml") Then lXML = lXML.Substring(lXML.IndexOf("?>") + 2)
            Dim lDoc As New XmlDocument
            Try
                lDoc.LoadXml("<fragment xmlns:bi=""" & NS & """>" & lXML & "</fragment>")
            Catch ex As XmlException
                Return Nothing
            End Try
            Return lDoc
        End Function
        ''' <summary>
        ''' A canonical copy of the document: no comments, processing instructions or
        ''' whitespace-only text between elements, and the bi namespace declared once on the root.
        ''' </summary>
        Public Shared Function Canonize(iDoc As XmlDocument) As XmlDocument
            Dim lDoc As New XmlDocument
            lDoc.PreserveWhitespace = False
            lDoc.LoadXml(iDoc.OuterXml)
            Dim lDrop As New ArrayList
            For Each lNode As XmlNode In lDoc.SelectNodes("//comment() | //processing-instruction()")
                lDrop.Add(lNode)
            Next
            For Each lNode As XmlNode In lDrop
                lNode.ParentNode.RemoveChild(lNode)
            Next
            If lDoc.DocumentElement Is Nothing Then Return lDoc
            For Each lEl As XmlElement In lDoc.DocumentElement.SelectNodes(".//*")
                If lEl.GetAttribute("xmlns:bi") = NS Then lEl.RemoveAttribute("xmlns:bi")
            Next
            If lDoc.DocumentElement.GetAttribute("xmlns:bi") <> NS Then lDoc.DocumentElement.SetAttribute("xmlns:bi", NS)
            Return lDoc
        End Function
        ''' <summary>The XML text without its declarations of the bi namespace.</summary>
        Public Shared Function StripBINSPDeclaration(iXML As String) As String
            If iXML Is Nothing Then Return Nothing
            Return iXML.Replace(" xmlns:bi=""" & NS & """", "").Replace(" xmlns:bi='" & NS & "'", "")
        End Function
        Public Class Simple
            ''' <summary>The direct bi:param child with the given name.</summary>
            Public Shared Function getParameterNode(iNode As XmlElement, iName As String) As XmlElement
                If iNode Is Nothing Then Return Nothing
                For Each lChild As XmlNode In iNode.ChildNodes
                    If IsBI(lChild, "param") AndAlso CType(lChild, XmlElement).GetAttribute("name") = iName Then Return CType(lChild, XmlElement)
                Next
                Return Nothing
            End Function
            ''' <summary>The value of the direct bi:param child with that name, or iDefault when it has none.</summary>
            Public Shared Function getParameterValueOrDefault(iNode As XmlElement, iName As String, iDefault As String) As String
                Dim lParam As XmlElement = getParameterNode(iNode, iName)
                If lParam Is Nothing OrElse Not lParam.HasAttribute("value") Then Return iDefault
                Return lParam.GetAttribute("value")
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Messages of the designer's message service. Message XML (as AddMessages takes it, e.g. in
    ''' WADKeyValueSet.ResultMessages):
    ''' &lt;messages&gt;&lt;message type="E" class="WAD" number="001"&gt;text&lt;/message&gt;&lt;/messages&gt;
    ''' type: S success, I info, W warning, E error, A abort (others count as info).
    ''' </summary>
    Public Class WADsMessages
        Public Shared Event CurrentMessagesChanged()
        Private Shared sCurrent As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc

        ''' <summary>Adds the message elements of the XML to the document (root "messages" created when empty).</summary>
        Public Shared Sub AddMessages(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc, iMessagesXML As String, iArg3 As Object)
            If iDoc Is Nothing Then Exit Sub
            If iDoc.DocumentElement Is Nothing Then iDoc.AppendChild(iDoc.CreateElement("messages"))
            If String.IsNullOrEmpty(iMessagesXML) Then Exit Sub
            Dim lIn As New XmlDocument
            Try
                lIn.LoadXml(iMessagesXML)
            Catch ex As XmlException
                Global.com.sap.bi.et.common.appl.Log.Trace.Exception(ex, Nothing)
                Exit Sub
            End Try
            For Each lMsg As XmlElement In lIn.GetElementsByTagName("message")
                iDoc.DocumentElement.AppendChild(iDoc.ImportNode(lMsg, True))
            Next
        End Sub
        ''' <summary>Makes the document's messages the current ones and tells the listeners.</summary>
        Public Shared Sub SetCurrentMessages(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc)
            sCurrent = iDoc
            RaiseEvent CurrentMessagesChanged()
        End Sub
        ''' <summary>The document's messages as status-bar messages; Nothing when there are none.</summary>
        Public Shared Function AsIList(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc) As IList
            If iDoc Is Nothing OrElse iDoc.DocumentElement Is Nothing Then Return Nothing
            Dim lList As New ArrayList
            For Each lMsg As XmlElement In iDoc.GetElementsByTagName("message")
                lList.Add(New Global.com.sap.bi.et.common.BExSB.BExSBMsg(MsgState(lMsg.GetAttribute("type")), lMsg.InnerText, lMsg.GetAttribute("number"), lMsg.GetAttribute("class")))
            Next
            If lList.Count = 0 Then Return Nothing
            Return lList
        End Function
        Private Shared Function MsgState(iType As String) As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState
            Select Case iType
                Case "S" : Return Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState.BEXSBSUCCESS
                Case "W" : Return Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState.Warning
                Case "E" : Return Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState.BEXSBERROR
                Case "A" : Return Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState.BEXSBABORT
                Case Else : Return Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState.BEXSBINFO
            End Select
        End Function
        Public Shared ReadOnly Property CurrentMessagesAsIList As IList
            Get
                Return AsIList(sCurrent)
            End Get
        End Property
    End Class
End Namespace
