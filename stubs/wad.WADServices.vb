' Working replacement for the designer's parameter model (com.sap.bi.et.wad.WADServices): parameter sets and instances, value helps, selector triggers, on stubs/data/metadata.xml and valuehelp.xml.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Collections.Generic
Imports com.sap.bi.et.wad.wadconst

Namespace com.sap.bi.et.wad.WADServices
    ''' <summary>The parameter types of the metadata (metadata.xml, attribute type of a param).</summary>
    Public Enum ParameterType
        TEXT
        URN
        URL
        COMMAND
        [STRING]
        [BOOLEAN]
        [INTEGER]
        XML
        ITEM_REF
        DATA_PROVIDER_REF
        CHOICE
        COMPOSITE
        ORDEREDLIST
        UNORDEREDLIST
    End Enum

    ''' <summary>Small helpers of the parameter model on the page's bi:param elements.</summary>
    Friend NotInheritable Class ParamXml
        Friend Const BINS As String = "http://xml.sap.com/2005/01/bi/wad/bisp"
        Friend Shared ReadOnly ContextNames As String() = {"item", "command", "data_provider", "cmd_item_parameters", "cmd_data_provider_parameters"}

        Friend Shared Function IsBIElement(iNode As XmlNode, iLocalName As String) As Boolean
            Return iNode IsNot Nothing AndAlso iNode.NodeType = XmlNodeType.Element AndAlso iNode.NamespaceURI = BINS AndAlso iNode.LocalName = iLocalName
        End Function

        Friend Shared Function IsContextElement(iNode As XmlNode) As Boolean
            Return iNode IsNot Nothing AndAlso iNode.NodeType = XmlNodeType.Element AndAlso iNode.NamespaceURI = BINS AndAlso Array.IndexOf(ContextNames, iNode.LocalName) >= 0
        End Function

        Friend Shared Function ParamNsMgr(iDoc As XmlDocument) As XmlNamespaceManager
            Dim lMgr As New XmlNamespaceManager(iDoc.NameTable)
            lMgr.AddNamespace("bi", BINS)
            Return lMgr
        End Function

        ''' <summary>A copy of the child nodes, to change them while walking through.</summary>
        Friend Shared Function ChildList(iNode As XmlNode) As List(Of XmlNode)
            Dim lList As New List(Of XmlNode)
            For Each lChild As XmlNode In iNode.ChildNodes
                lList.Add(lChild)
            Next
            Return lList
        End Function

        ''' <summary>The bi:param children of iNode named iName.</summary>
        Friend Shared Function ParamChildren(iNode As XmlElement, iName As String) As List(Of XmlElement)
            Dim lList As New List(Of XmlElement)
            If iNode Is Nothing Then Return lList
            For Each lChild As XmlNode In iNode.ChildNodes
                If IsBIElement(lChild, "param") AndAlso CType(lChild, XmlElement).GetAttribute("name") = iName Then lList.Add(CType(lChild, XmlElement))
            Next
            Return lList
        End Function

        ''' <summary>The first (iPos 0) or the iPos-th (1-based) bi:param child named iName.</summary>
        Friend Shared Function FindParam(iNode As XmlElement, iName As String, iPos As Integer) As XmlElement
            Dim lList As List(Of XmlElement) = ParamChildren(iNode, iName)
            Dim lIndex As Integer = Math.Max(iPos, 1) - 1
            If lIndex < lList.Count Then Return lList(lIndex)
            Return Nothing
        End Function

        ''' <summary>The nested param definition named iName, or Nothing.</summary>
        Friend Shared Function DefChild(iDef As XmlElement, iName As String) As XmlElement
            If iDef Is Nothing Then Return Nothing
            For Each lChild As XmlNode In iDef.ChildNodes
                If lChild.NodeType = XmlNodeType.Element AndAlso lChild.LocalName = "param" AndAlso CType(lChild, XmlElement).GetAttribute("name") = iName Then Return CType(lChild, XmlElement)
            Next
            Return Nothing
        End Function

        Friend Shared Function DefChildren(iDef As XmlElement) As List(Of XmlElement)
            Dim lList As New List(Of XmlElement)
            If iDef Is Nothing Then Return lList
            For Each lChild As XmlNode In iDef.ChildNodes
                If lChild.NodeType = XmlNodeType.Element AndAlso lChild.LocalName = "param" Then lList.Add(CType(lChild, XmlElement))
            Next
            Return lList
        End Function

        Friend Shared Function IsStructured(iType As String) As Boolean
            Return iType = "CHOICE" OrElse iType = "COMPOSITE" OrElse IsList(iType)
        End Function

        Friend Shared Function IsList(iType As String) As Boolean
            Return iType = "ORDEREDLIST" OrElse iType = "UNORDEREDLIST"
        End Function

        ''' <summary>A new bi:param element for the parameter definition (name, and type for structured ones).</summary>
        Friend Shared Function NewParam(iDoc As XmlDocument, iPrefix As String, iName As String, iType As String) As XmlElement
            Dim lEl As XmlElement = iDoc.CreateElement(iPrefix, "param", BINS)
            lEl.SetAttribute("name", iName)
            If IsStructured(iType) Then lEl.SetAttribute("type", iType)
            Return lEl
        End Function

        ''' <summary>The prefix bi:param children of iParent take.</summary>
        Friend Shared Function BIPrefix(iParent As XmlElement) As String
            If iParent.NamespaceURI = BINS AndAlso iParent.Prefix <> "" Then Return iParent.Prefix
            Dim lPrefix As String = iParent.GetPrefixOfNamespace(BINS)
            If lPrefix = "" Then Return "bi"
            Return lPrefix
        End Function
    End Class

    ''' <summary>The metadata definition of one parameter (a param element of metadata.xml).</summary>
    Public Class WADcMDParam
        Private mDef As XmlElement
        Private mOwnerType As String
        Private mPath As String

        Friend Sub New(iDef As XmlElement, iOwnerType As String, iPath As String)
            mDef = iDef
            mOwnerType = iOwnerType
            mPath = iPath
        End Sub

        ''' <summary>The definition of a bi:param element of a page, found through its context
        ''' element's type and the names of the params on the way; Nothing when unknown.</summary>
        Public Shared Function getMDParam(iNode As XmlElement) As Global.com.sap.bi.et.wad.WADServices.WADcMDParam
            Dim lNames As New List(Of String)
            Dim lNode As XmlNode = iNode
            While lNode IsNot Nothing AndAlso Not ParamXml.IsContextElement(lNode)
                If ParamXml.IsBIElement(lNode, "param") Then lNames.Insert(0, CType(lNode, XmlElement).GetAttribute("name"))
                lNode = lNode.ParentNode
            End While
            If lNode Is Nothing Then Return Nothing
            Dim lType As String = CType(lNode, XmlElement).GetAttribute("type")
            Dim lMD As WADcMDParam = ForType(lType)
            If lMD Is Nothing Then Return Nothing
            For Each lName As String In lNames
                lMD = lMD.ChildParam(lName)
                If lMD Is Nothing Then Return Nothing
            Next
            Return lMD
        End Function

        ''' <summary>The definition of the whole item, command or data provider type.</summary>
        Friend Shared Function ForType(iType As String) As WADcMDParam
            Dim lDef As XmlElement = WADcMetadata.Definition(iType)
            If lDef Is Nothing Then Return Nothing
            Return New WADcMDParam(lDef, iType, "")
        End Function

        Friend Function ChildParam(iName As String) As WADcMDParam
            Dim lDef As XmlElement = ParamXml.DefChild(mDef, iName)
            If lDef Is Nothing Then Return Nothing
            Return New WADcMDParam(lDef, mOwnerType, If(mPath = "", iName, mPath & "/" & iName))
        End Function

        Friend ReadOnly Property Definition As XmlElement
            Get
                Return mDef
            End Get
        End Property

        ''' <summary>The type name of metadata.xml; COMPOSITE for a whole item, command or data provider.</summary>
        Friend ReadOnly Property TypeName As String
            Get
                If mDef Is Nothing OrElse mDef.LocalName <> "param" Then Return "COMPOSITE"
                Return mDef.GetAttribute("type").ToUpperInvariant()
            End Get
        End Property

        Friend ReadOnly Property DefaultValue As String
            Get
                If mDef Is Nothing Then Return ""
                Return mDef.GetAttribute("default")
            End Get
        End Property

        Friend ReadOnly Property OwnerType As String
            Get
                Return mOwnerType
            End Get
        End Property

        Public ReadOnly Property F4TYPE As String
            Get
                If mDef Is Nothing Then Return ""
                Return mDef.GetAttribute("f4")
            End Get
        End Property
        Public ReadOnly Property ParamType As Global.com.sap.bi.et.wad.WADServices.ParameterType
            Get
                Dim lType As Object = Nothing
                Try
                    lType = [Enum].Parse(GetType(ParameterType), TypeName, True)
                Catch ex As ArgumentException
                    lType = ParameterType.STRING
                End Try
                Return CType(lType, ParameterType)
            End Get
        End Property
        Public ReadOnly Property MANDATORY As Boolean
            Get
                Return mDef IsNot Nothing AndAlso mDef.GetAttribute("mandatory") = "true"
            End Get
        End Property
        ''' <summary>The parameter group (group of the definition or of the nearest enclosing one).</summary>
        Public ReadOnly Property GROUP As String
            Get
                Dim lDef As XmlNode = mDef
                While lDef IsNot Nothing AndAlso lDef.NodeType = XmlNodeType.Element AndAlso lDef.LocalName = "param"
                    If CType(lDef, XmlElement).HasAttribute("group") Then Return CType(lDef, XmlElement).GetAttribute("group")
                    lDef = lDef.ParentNode
                End While
                Return ""
            End Get
        End Property
        Public ReadOnly Property DEBUGSTRING As String
            Get
                Return mOwnerType & "/" & mPath & " (type " & TypeName & ", F4 " & F4TYPE & ", open dialog " & OD_Type() & ")"
            End Get
        End Property
        Public Function IsOpenDialog() As Boolean
            Return OD_Type() <> ""
        End Function
        Public Function OD_Type() As String
            If mDef Is Nothing Then Return ""
            Return mDef.GetAttribute("od")
        End Function
        Public Function XSDSource() As String
            Return ChildText("xsd")
        End Function
        Public Function SampleXML() As String
            Return ChildText("sample")
        End Function
        Private Function ChildText(iName As String) As String
            If mDef Is Nothing Then Return Nothing
            For Each lChild As XmlNode In mDef.ChildNodes
                If lChild.NodeType = XmlNodeType.Element AndAlso lChild.LocalName = iName Then Return lChild.InnerText
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' One parameter of a parameter set: its metadata and its bi:param element in the page (Node,
    ''' looked up anew from the parent each time, Nothing while the page has none). The root instance
    ''' stands for the context element itself (item, command, data provider or command parameters).
    ''' </summary>
    Public Class WADcParameterInstance
        Private mSet As WADcParameterSet
        Private mParent As WADcParameterInstance
        Private mMD As WADcMDParam
        Private mName As String
        Private mPos As Integer
        Private mChildren As New Hashtable

        Friend Sub New(iSet As WADcParameterSet, iParent As WADcParameterInstance, iMD As WADcMDParam, iName As String, iPos As Integer)
            mSet = iSet
            mParent = iParent
            mMD = iMD
            mName = iName
            mPos = iPos
        End Sub

        Friend ReadOnly Property Parent As WADcParameterInstance
            Get
                Return mParent
            End Get
        End Property

        Public ReadOnly Property ParamName As String
            Get
                Return mName
            End Get
        End Property
        Public ReadOnly Property PARAMTYPE As Global.com.sap.bi.et.wad.WADServices.ParameterType
            Get
                Return mMD.ParamType
            End Get
        End Property
        ''' <summary>The parameter's own value; when the page has none, the inherited one (previous
        ''' tree), else the metadata default.</summary>
        Public ReadOnly Property Value As String
            Get
                Dim lNode As XmlElement = Node
                If lNode IsNot Nothing AndAlso lNode.HasAttribute("value") Then Return lNode.GetAttribute("value")
                Dim lPrevious As XmlElement = PreviousNode
                If lPrevious IsNot Nothing AndAlso lPrevious.HasAttribute("value") Then Return lPrevious.GetAttribute("value")
                Return mMD.DefaultValue
            End Get
        End Property
        ''' <summary>The XML the parameter holds: its child elements, else its value attribute.</summary>
        Public ReadOnly Property ValueXML As String
            Get
                Dim lNode As XmlElement = Node
                If lNode Is Nothing Then Return ""
                Dim lXML As New Text.StringBuilder
                For Each lChild As XmlNode In lNode.ChildNodes
                    If lChild.NodeType = XmlNodeType.Element Then lXML.Append(lChild.OuterXml)
                Next
                If lXML.Length > 0 Then Return lXML.ToString()
                Return lNode.GetAttribute("value")
            End Get
        End Property
        ''' <summary>True when the page's element holds a value (not empty, not %NV%/%NM%) or child elements.</summary>
        Public ReadOnly Property hasValue As Boolean
            Get
                Dim lNode As XmlElement = Node
                If lNode Is Nothing Then Return False
                For Each lChild As XmlNode In lNode.ChildNodes
                    If lChild.NodeType = XmlNodeType.Element Then Return True
                Next
                Dim lValue As String = lNode.GetAttribute("value")
                Return lValue <> "" AndAlso lValue <> "%NV%" AndAlso lValue <> "%NM%"
            End Get
        End Property
        Public ReadOnly Property MDParam As Global.com.sap.bi.et.wad.WADServices.WADcMDParam
            Get
                Return mMD
            End Get
        End Property
        Public ReadOnly Property ContextNode As XmlElement
            Get
                Return mSet.ContextNode
            End Get
        End Property
        Public ReadOnly Property Node As XmlElement
            Get
                If mParent Is Nothing Then Return mSet.ContextNode
                Return ParamXml.FindParam(mParent.Node, mName, mPos)
            End Get
        End Property
        ''' <summary>The corresponding element of the previous (inherited) tree, or Nothing.</summary>
        Friend ReadOnly Property PreviousNode As XmlElement
            Get
                If mParent Is Nothing Then Return mSet.PreviousNode
                Return ParamXml.FindParam(mParent.PreviousNode, mName, mPos)
            End Get
        End Property

        ''' <summary>
        ''' The child parameters: the members of a composite (or of the whole item), the chosen
        ''' alternative of a choice, the entries of a list present in the page.
        ''' </summary>
        Public ReadOnly Property Children As IList
            Get
                Dim lList As New ArrayList
                Dim lType As String = mMD.TypeName
                If lType = "CHOICE" Then
                    Dim lChosen As String = Value
                    If ParamXml.DefChild(mMD.Definition, lChosen) IsNot Nothing Then lList.Add(Child(lChosen, 0))
                ElseIf ParamXml.IsList(lType) Then
                    Dim lDefs As List(Of XmlElement) = ParamXml.DefChildren(mMD.Definition)
                    If lDefs.Count > 0 Then
                        Dim lEntry As String = lDefs(0).GetAttribute("name")
                        For i As Integer = 1 To ParamXml.ParamChildren(Node, lEntry).Count
                            lList.Add(Child(lEntry, i))
                        Next
                    End If
                ElseIf lType = "COMPOSITE" Then
                    For Each lDef As XmlElement In ParamXml.DefChildren(mMD.Definition)
                        lList.Add(Child(lDef.GetAttribute("name"), 0))
                    Next
                End If
                Return lList
            End Get
        End Property

        Private Function Child(iName As String, iPos As Integer) As WADcParameterInstance
            Dim lKey As String = iName & "#" & iPos.ToString()
            If Not mChildren.ContainsKey(lKey) Then
                mChildren(lKey) = New WADcParameterInstance(mSet, Me, mMD.ChildParam(iName), iName, iPos)
            End If
            Return CType(mChildren(lKey), WADcParameterInstance)
        End Function

        ''' <summary>Writes the value (and its text, when it differs) into the page, creating the
        ''' element when needed. A choice keeps only the chosen alternative's element.</summary>
        Public Sub setValue(iValue As String, iText As String)
            AssureNodeCreated()
            Dim lNode As XmlElement = Node
            If iValue Is Nothing Then iValue = ""
            lNode.SetAttribute("value", iValue)
            If String.IsNullOrEmpty(iText) OrElse iText = iValue OrElse iValue = "%NV%" OrElse iValue = "%NM%" Then
                lNode.RemoveAttribute("text")
            Else
                lNode.SetAttribute("text", iText)
            End If
            If mMD.TypeName = "CHOICE" Then KeepOnlyAlternative(lNode, iValue)
        End Sub

        Private Shared Sub KeepOnlyAlternative(iNode As XmlElement, iName As String)
            For Each lChild As XmlNode In ParamXml.ChildList(iNode)
                If ParamXml.IsBIElement(lChild, "param") AndAlso CType(lChild, XmlElement).GetAttribute("name") <> iName Then iNode.RemoveChild(lChild)
            Next
        End Sub

        ''' <summary>Replaces the parameter's content by the XML (its child elements); text that is
        ''' no XML is kept as the value.</summary>
        Public Sub SetValueXML(iXML As String)
            AssureNodeCreated()
            Dim lNode As XmlElement = Node
            For Each lChild As XmlNode In ParamXml.ChildList(lNode)
                If Not ParamXml.IsBIElement(lChild, "param") Then lNode.RemoveChild(lChild)
            Next
            If String.IsNullOrEmpty(iXML) Then
                lNode.SetAttribute("value", "%NV%")
                Exit Sub
            End If
            Dim lWrap As New XmlDocument
            Try
                lWrap.LoadXml("<wrap xmlns:bi=""" & ParamXml.BINS & """>" & iXML & "</wrap>")
            Catch ex As XmlException
                lNode.SetAttribute("value", iXML)
                Exit Sub
            End Try
            lNode.RemoveAttribute("value")
            For Each lChild As XmlNode In lWrap.DocumentElement.ChildNodes
                If lChild.NodeType = XmlNodeType.Element Then lNode.AppendChild(lNode.OwnerDocument.ImportNode(lChild, True))
            Next
        End Sub

        ''' <summary>bi:param[@name="A"]/bi:param[@name="B"][2]… from the context element to this parameter.</summary>
        Public Function getParamXPathBelowContext() As String
            If mParent Is Nothing Then Return ""
            Dim lOwn As String = "bi:param[@name=""" & mName & """]"
            If mPos > 0 Then lOwn &= "[" & mPos.ToString() & "]"
            Dim lUp As String = mParent.getParamXPathBelowContext()
            If lUp = "" Then Return lOwn
            Return lUp & "/" & lOwn
        End Function
        ''' <summary>A/B[2]/C: the parameter names from the context element to this parameter.</summary>
        Public Function getCompactParamXPathBelowContext() As String
            If mParent Is Nothing Then Return ""
            Dim lOwn As String = mName
            If mPos > 0 Then lOwn &= "[" & mPos.ToString() & "]"
            Dim lUp As String = mParent.getCompactParamXPathBelowContext()
            If lUp = "" Then Return lOwn
            Return lUp & "/" & lOwn
        End Function

        ''' <summary>Forgets the child instances, so they are built anew from the (changed) page.</summary>
        Public Sub ReAttachNode()
            mChildren.Clear()
        End Sub
        Public Sub AssureNodeCreated()
            createNode()
        End Sub
        ''' <summary>Creates the parameter's bi:param element (and those of its parents) when the page has none.</summary>
        Public Sub createNode()
            If Node IsNot Nothing OrElse mParent Is Nothing Then Exit Sub
            mParent.createNode()
            Dim lParent As XmlElement = mParent.Node
            If mParent.MDParam.TypeName = "CHOICE" Then
                lParent.SetAttribute("value", mName)
                KeepOnlyAlternative(lParent, mName)
            End If
            Dim lEl As XmlElement = ParamXml.NewParam(lParent.OwnerDocument, ParamXml.BIPrefix(lParent), mName, mMD.TypeName)
            If mPos > 0 Then lEl.SetAttribute("index", mPos.ToString())
            lParent.AppendChild(lEl)
        End Sub
    End Class

    ''' <summary>The parameters of one context element (item, command, data provider, command
    ''' parameters) as described by the metadata of its type.</summary>
    Public Class WADcParameterSet
        Private mContext As XmlElement
        Private mPrevious As XmlElement
        Private mTemplate As Global.com.sap.bi.et.wad.wadconst.IWebTemplate
        Private mRoot As WADcParameterInstance

        Friend ReadOnly Property ContextNode As XmlElement
            Get
                Return mContext
            End Get
        End Property
        Friend ReadOnly Property PreviousNode As XmlElement
            Get
                Return mPrevious
            End Get
        End Property

        Public Shared Function getParameterSet(iNode As XmlElement, iPreviousNode As XmlElement, iTemplate As Global.com.sap.bi.et.wad.wadconst.IWebTemplate) As Global.com.sap.bi.et.wad.WADServices.WADcParameterSet
            Dim lSet As New WADcParameterSet
            lSet.mContext = iNode
            lSet.mPrevious = iPreviousNode
            lSet.mTemplate = iTemplate
            Dim lMD As WADcMDParam = WADcMDParam.ForType(iNode.GetAttribute("type"))
            If lMD Is Nothing Then lMD = New WADcMDParam(Nothing, iNode.GetAttribute("type"), "")
            lSet.mRoot = New WADcParameterInstance(lSet, Nothing, lMD, "", 0)
            Return lSet
        End Function

        ''' <summary>The instance of the context element (the root) or of one of its bi:param elements; Nothing if none.</summary>
        Public Function getParameterInstanceOfChildNode(iNode As XmlElement) As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance
            Dim lPath As New List(Of XmlElement)
            Dim lNode As XmlNode = iNode
            While lNode IsNot Nothing AndAlso lNode IsNot mContext
                If ParamXml.IsBIElement(lNode, "param") Then lPath.Insert(0, CType(lNode, XmlElement))
                lNode = lNode.ParentNode
            End While
            If lNode Is Nothing Then Return Nothing
            Dim lInst As WADcParameterInstance = mRoot
            For Each lStep As XmlElement In lPath
                Dim lFound As WADcParameterInstance = Nothing
                For Each lChild As WADcParameterInstance In lInst.Children
                    If lChild.Node Is lStep Then lFound = lChild : Exit For
                Next
                If lFound Is Nothing Then Return Nothing
                lInst = lFound
            Next
            Return lInst
        End Function
    End Class

    ''' <summary>The value helps of parameters: listed values (data/valuehelp.xml), values from the
    ''' page and the metadata, and the characteristics of a data provider's query, view or provider.</summary>
    Public Class WADF4HelpProvider
        Private Shared sEnforceStructureCall As Boolean
        Private Shared sValueHelps As XmlDocument

        ''' <summary>Set by the selector call when the infoobject is a structure: the classic value help is to be used.</summary>
        Public Shared Property EnforceStructureCall As Boolean
            Get
                Return sEnforceStructureCall
            End Get
            Set(value As Boolean)
                sEnforceStructureCall = value
            End Set
        End Property
        ''' <summary>An F4 type the page's element names for itself (attribute f4type), else Nothing.</summary>
        Public Shared Function GetF4TypeOverwriteIfProvided(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As String
            If iParam Is Nothing OrElse iParam.Node Is Nothing Then Return Nothing
            Dim lType As String = iParam.Node.GetAttribute("f4type")
            If lType = "" Then Return Nothing
            Return lType
        End Function
        ''' <summary>The characteristics of the data provider iThisXML holds, for the parameter at
        ''' iParameterPath (names below the item of iOtherXML) whose data provider reference names it.</summary>
        Public Shared Function GetValueHelps(iParam As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_T_PARAMETER, iMDParam As Global.com.sap.bi.et.Communication.RRXWS.RSZWMD_X_ITEMPARAM, iThisXML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc, iOtherXML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc, iParameterPath As String, iQueryContext As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4, iKnownValues As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet) As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet
            Dim lSet As WADKeyValueSet = iKnownValues
            If lSet Is Nothing Then lSet = New WADKeyValueSet(iParameterPath)
            ' the nearest DATA_PROVIDER_REF on the way down to the parameter
            Dim lDPName As String = ""
            Dim lEl As XmlElement = Nothing
            If iOtherXML IsNot Nothing Then lEl = iOtherXML.DocumentElement
            Dim lNames As String() = iParameterPath.Split("/"c)
            For i As Integer = 0 To lNames.Length - 1
                If lEl Is Nothing Then Exit For
                Dim lRef As XmlElement = ParamXml.FindParam(lEl, "DATA_PROVIDER_REF", 0)
                If lRef IsNot Nothing AndAlso lRef.GetAttribute("value") <> "" Then lDPName = lRef.GetAttribute("value")
                lEl = ParamXml.FindParam(lEl, lNames(i), 0)
            Next
            Dim lDP As XmlElement = Nothing
            If lDPName <> "" AndAlso iThisXML IsNot Nothing AndAlso iThisXML.DocumentElement IsNot Nothing Then lDP = FindDataProvider(iThisXML, lDPName)
            If lDP Is Nothing Then
                lSet.AddMessage("W", "No data provider is known for " & iParameterPath & ".")
            Else
                AddCharacteristics(lSet, lDP)
            End If
            Return lSet
        End Function
        ''' <summary>The parameter's listed values, led by the marker of its default (%NM% when it is
        ''' mandatory, %NV% otherwise); a message when no values are listed.</summary>
        Public Shared Function ConstructF4SetServerNew(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance, iMDParam As Global.com.sap.bi.et.wad.WADServices.WADcMDParam, iSet As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet) As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet
            Dim lSet As WADKeyValueSet = iSet
            If lSet Is Nothing Then lSet = New WADKeyValueSet(iParam.ParamName)
            If iMDParam Is Nothing Then iMDParam = iParam.MDParam
            If iMDParam.MANDATORY Then
                lSet.AddEntry("%NM%", Global.com.sap.bi.et.wad.wadconst.GlobalConst.cMANDATORYFixText)
            Else
                lSet.AddEntry("%NV%", Global.com.sap.bi.et.wad.wadconst.GlobalConst.cNOVALUEFixText)
            End If
            Dim lStart As Integer = lSet.Count
            Dim lContext As XmlElement = iParam.ContextNode
            Dim lOwnerType As String = lContext.GetAttribute("type")
            AddListedValues(lSet, lOwnerType, iParam.ParamName)
            If lSet.Count = lStart Then
                Dim lDoc As XmlDocument = lContext.OwnerDocument
                Select Case iMDParam.TypeName
                    Case "ITEM_REF"
                        For Each lItem As XmlElement In lDoc.SelectNodes("//bi:item", ParamXml.ParamNsMgr(lDoc))
                            lSet.AddEntry(lItem.GetAttribute("name"), lItem.GetAttribute("type"))
                        Next
                    Case "DATA_PROVIDER_REF"
                        For Each lDP As XmlElement In lDoc.SelectNodes("//bi:data_provider", ParamXml.ParamNsMgr(lDoc))
                            lSet.AddEntry(lDP.GetAttribute("name"), lDP.GetAttribute("type"))
                        Next
                    Case "BOOLEAN"
                        lSet.AddEntry("true", "Yes")
                        lSet.AddEntry("false", "No")
                    Case "CHOICE"
                        For Each lDef As XmlElement In ParamXml.DefChildren(iMDParam.Definition)
                            lSet.AddEntry(lDef.GetAttribute("name"), If(lDef.HasAttribute("caption"), lDef.GetAttribute("caption"), lDef.GetAttribute("name")))
                        Next
                    Case Else
                        If iParam.ParamName = "CHARACTERISTIC" Then
                            Dim lDP As XmlElement = DataProviderOf(iParam)
                            If lDP IsNot Nothing Then AddCharacteristics(lSet, lDP)
                        End If
                End Select
            End If
            If lSet.Count = lStart AndAlso lSet.ResultMessages = "" Then
                lSet.AddMessage("I", "No values are listed for parameter " & iParam.ParamName & " of " & lOwnerType & ".")
            End If
            Return lSet
        End Function

        Private Shared Sub AddListedValues(iSet As WADKeyValueSet, iOwnerType As String, iParamName As String)
            If sValueHelps Is Nothing Then
                Dim lDoc As New XmlDocument
                lDoc.Load(StubData.DataPath("valuehelp.xml"))
                sValueHelps = lDoc
            End If
            Dim lList As XmlElement = CType(sValueHelps.SelectSingleNode("/valuehelps/valuehelp[@type='" & iOwnerType & "' and @param='" & iParamName & "']"), XmlElement)
            If lList Is Nothing Then lList = CType(sValueHelps.SelectSingleNode("/valuehelps/valuehelp[@type='*' and @param='" & iParamName & "']"), XmlElement)
            If lList Is Nothing Then Exit Sub
            For Each lValue As XmlElement In lList.SelectNodes("value")
                iSet.AddEntry(lValue.GetAttribute("key"), lValue.GetAttribute("text"))
            Next
        End Sub

        Private Shared Function FindDataProvider(iDoc As XmlDocument, iName As String) As XmlElement
            For Each lDP As XmlElement In iDoc.SelectNodes("//bi:data_provider", ParamXml.ParamNsMgr(iDoc))
                If lDP.GetAttribute("name") = iName Then Return lDP
            Next
            Return Nothing
        End Function

        ''' <summary>The page's data provider named by the nearest (TARGET_)DATA_PROVIDER_REF around the parameter.</summary>
        Private Shared Function DataProviderOf(iParam As WADcParameterInstance) As XmlElement
            Dim lInst As WADcParameterInstance = iParam.Parent
            While lInst IsNot Nothing
                For Each lName As String In New String() {"DATA_PROVIDER_REF", "TARGET_DATA_PROVIDER_REF"}
                    Dim lRef As XmlElement = ParamXml.FindParam(lInst.Node, lName, 0)
                    If lRef Is Nothing Then lRef = ParamXml.FindParam(lInst.PreviousNode, lName, 0)
                    If lRef IsNot Nothing AndAlso lRef.GetAttribute("value") <> "" Then
                        Return FindDataProvider(iParam.ContextNode.OwnerDocument, lRef.GetAttribute("value"))
                    End If
                Next
                lInst = lInst.Parent
            End While
            Return Nothing
        End Function

        ''' <summary>Adds the characteristics of the query, view or infoprovider of the data provider's initial state.</summary>
        Private Shared Sub AddCharacteristics(iSet As WADKeyValueSet, iDP As XmlElement)
            Dim lState As XmlElement = ParamXml.FindParam(iDP, "INITIAL_STATE", 0)
            Dim lKind As String = ""
            Dim lName As String = ""
            If lState IsNot Nothing Then
                lKind = lState.GetAttribute("value")
                Dim lObject As XmlElement = ParamXml.FindParam(lState, lKind, 0)
                If lObject IsNot Nothing Then lName = lObject.GetAttribute("value")
            End If
            If lName = "" Then
                iSet.AddMessage("W", "Data provider " & iDP.GetAttribute("name") & " names no query, view or infoprovider.")
                Exit Sub
            End If
            Dim lCode As String
            Select Case lKind.ToUpperInvariant()
                Case "QUERY" : lCode = "QU"
                Case "QUERY_VIEW", "VIEW" : lCode = "QV"
                Case "INFOPROVIDER" : lCode = "IP"
                Case Else : lCode = lKind
            End Select
            Dim lChars As List(Of String()) = Nothing
            Try
                lChars = BackendData.Characteristics(lCode, lName)
            Catch ex As Exception
                iSet.AddMessage("E", "The characteristics of " & lName & " could not be read: " & ex.Message)
                Exit Sub
            End Try
            If lChars Is Nothing OrElse lChars.Count = 0 Then
                iSet.AddMessage("W", "The backend lists no characteristics for " & lName & ".")
                Exit Sub
            End If
            For Each lChar As String() In lChars
                iSet.AddEntry(lChar(0), If(lChar.Length > 1, lChar(1), lChar(0)))
            Next
        End Sub
    End Class

    ''' <summary>A value-help result: entries with key and text (as IList), and messages
    ''' (ResultMessages, &lt;messages&gt;&lt;message type= class= number=&gt;text&lt;/message&gt;&lt;/messages&gt;).</summary>
    Public Class WADKeyValueSet
        Implements IList

        Private mParamName As String
        Private mEntries As New ArrayList
        Private mMessages As New List(Of String)

        Private Class Entry
            Implements Global.com.sap.bi.et.common.BExControls.BExBCTwoColumnDD.IBExCBItemKeyText
            Private mKey As String
            Private mText As String
            Friend Sub New(iKey As String, iText As String)
                mKey = iKey
                mText = iText
            End Sub
            Public Function getKey() As String Implements Global.com.sap.bi.et.common.BExControls.BExBCTwoColumnDD.IBExCBItemKeyText.getKey
                Return mKey
            End Function
            Public Function getText() As String Implements Global.com.sap.bi.et.common.BExControls.BExBCTwoColumnDD.IBExCBItemKeyText.getText
                Return mText
            End Function
            Public Overrides Function ToString() As String
                Return mKey & " " & mText
            End Function
        End Class

        Public Sub New(iParamName As String)
            mParamName = iParamName
        End Sub

        Friend Sub AddEntry(iKey As String, iText As String)
            mEntries.Add(New Entry(iKey, iText))
        End Sub
        Friend Sub AddMessage(iType As String, iText As String)
            mMessages.Add("<message type=""" & iType & """ class=""WAD"" number=""" & (mMessages.Count + 1).ToString("000") & """>" & Security.SecurityElement.Escape(iText) & "</message>")
        End Sub

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return mEntries.Count
            End Get
        End Property
        ''' <summary>The messages of the value help as message XML; empty when there are none.</summary>
        Public ReadOnly Property ResultMessages As String
            Get
                If mMessages.Count = 0 Then Return ""
                Return "<messages>" & String.Join("", mMessages.ToArray()) & "</messages>"
            End Get
        End Property
        Public Function GetFirstEntry() As Global.com.sap.bi.et.common.BExControls.BExBCTwoColumnDD.IBExCBItemKeyText
            If mEntries.Count = 0 Then Return Nothing
            Return CType(mEntries(0), Global.com.sap.bi.et.common.BExControls.BExBCTwoColumnDD.IBExCBItemKeyText)
        End Function
        Public Sub RemoveAt(iIndex As Integer) Implements IList.RemoveAt
            mEntries.RemoveAt(iIndex)
        End Sub
        ''' <summary>The index of the entry with that key, -1 if none.</summary>
        Public Function getValueKeyIndex(iKey As String) As Integer
            For i As Integer = 0 To mEntries.Count - 1
                If CType(mEntries(i), Entry).getKey() = iKey Then Return i
            Next
            Return -1
        End Function

        Private Property Item(index As Integer) As Object Implements IList.Item
            Get
                Return mEntries(index)
            End Get
            Set(value As Object)
                mEntries(index) = value
            End Set
        End Property
        Private ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return mEntries.SyncRoot
            End Get
        End Property
        Private ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property
        Private Function Add(value As Object) As Integer Implements IList.Add
            Return mEntries.Add(value)
        End Function
        Private Function Contains(value As Object) As Boolean Implements IList.Contains
            Return mEntries.Contains(value)
        End Function
        Private Sub Clear() Implements IList.Clear
            mEntries.Clear()
        End Sub
        Private Function IndexOf(value As Object) As Integer Implements IList.IndexOf
            Return mEntries.IndexOf(value)
        End Function
        Private Sub Insert(index As Integer, value As Object) Implements IList.Insert
            mEntries.Insert(index, value)
        End Sub
        Private Sub Remove(value As Object) Implements IList.Remove
            mEntries.Remove(value)
        End Sub
        Private Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            mEntries.CopyTo(array, index)
        End Sub
        Private Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mEntries.GetEnumerator()
        End Function
    End Class

    ''' <summary>Reports the outcome of a backend call (trace only).</summary>
    Public Class WADRFCMessageDisplay
        Public Shared Sub processRFCResult(iMsgTab As Global.com.sap.bi.et.Communication.RSWAD.BICS_PROV_T_MESSAGE, iReturnCode As Integer, iData As String, iFunctionName As String)
            If iReturnCode <> 0 Then Diagnostics.Trace.WriteLine(iFunctionName & " returned code " & iReturnCode.ToString())
        End Sub
        ''' <summary>Traces the exception; the return code, made non-zero.</summary>
        Public Shared Function ProcessRFCException(iException As Exception, iReturnCode As Integer, iFunctionName As String) As Integer
            Diagnostics.Trace.WriteLine(iFunctionName & " failed: " & iException.Message)
            If iReturnCode = 0 Then Return 1
            Return iReturnCode
        End Function
    End Class

    ''' <summary>
    ''' The selector metadata of the item types (metadata.xml, selector): bi:trigger elements naming
    ''' the parameter whose value the selector picks (parameter), the parameter naming the data
    ''' provider (bi:infoprovider source) and the one naming the characteristic (bi:infoobject
    ''' parametervalue). Paths are parameter names below the item; "NAME[*]" stands for any entry.
    ''' </summary>
    Public Class WADSelectorIntegration
        Private Shared sSnippets As New Hashtable

        Public Shared Function IsSelectorTriggerParameter(iContextType As String, iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As Boolean
            Return FindTrigger(iContextType, iParam) IsNot Nothing
        End Function
        ''' <summary>True when the data provider and characteristic parameters of the trigger have values.</summary>
        Public Shared Function IsSelectorContextProvided(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As Boolean
            Dim lTrigger As XmlElement = GetTriggerXmlElementForParam(iParam)
            If lTrigger Is Nothing Then Return False
            Dim lMgr As XmlNamespaceManager = ParamXml.ParamNsMgr(lTrigger.OwnerDocument)
            Dim lProvider As XmlElement = CType(lTrigger.SelectSingleNode("bi:infoprovider", lMgr), XmlElement)
            Dim lObject As XmlElement = CType(lTrigger.SelectSingleNode("bi:infoobject", lMgr), XmlElement)
            If lProvider IsNot Nothing AndAlso ValueAt(iParam, lProvider.GetAttribute("source")) = "" Then Return False
            If lObject IsNot Nothing AndAlso ValueAt(iParam, lObject.GetAttribute("parametervalue")) = "" Then Return False
            Return True
        End Function
        ''' <summary>The selector metadata of the type (one document a type, kept), or Nothing.</summary>
        Public Shared Function GetSELSnippetAsXmlDocument(iType As String) As XmlDocument
            If iType Is Nothing Then Return Nothing
            If sSnippets.ContainsKey(iType) Then Return CType(sSnippets(iType), XmlDocument)
            Dim lDoc As XmlDocument = Nothing
            Dim lDef As XmlElement = WADcMetadata.Definition(iType)
            If lDef IsNot Nothing Then
                For Each lChild As XmlNode In lDef.ChildNodes
                    If lChild.NodeType = XmlNodeType.Element AndAlso lChild.LocalName = "selector" Then
                        lDoc = New XmlDocument
                        lDoc.AppendChild(lDoc.ImportNode(lChild, True))
                    End If
                Next
            End If
            sSnippets(iType) = lDoc
            Return lDoc
        End Function
        ''' <summary>The trigger of the parameter's context type naming this parameter, or Nothing.</summary>
        Public Shared Function GetTriggerXmlElementForParam(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As XmlElement
            If iParam Is Nothing Then Return Nothing
            Return FindTrigger(iParam.ContextNode.GetAttribute("type"), iParam)
        End Function
        ''' <summary>
        ''' A/B/C to bi:param[@name="A"]/bi:param[@name="B"]/bi:param[@name="C"] (steps already in
        ''' XPath form stay); "B[*]" takes the entry the parameter instance lies in.
        ''' </summary>
        Public Shared Function ConvertPathToXPathAddingBiParamIfNecessary(iPath As String, iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As String
            If String.IsNullOrEmpty(iPath) Then Return iPath
            Dim lOwn As String() = New String() {}
            If iParam IsNot Nothing Then lOwn = iParam.getCompactParamXPathBelowContext().Split("/"c)
            Dim lSteps As String() = iPath.Split("/"c)
            For i As Integer = 0 To lSteps.Length - 1
                Dim lStep As String = lSteps(i)
                If lStep.Contains(":") OrElse lStep.Contains("@") OrElse lStep = "." OrElse lStep = ".." Then Continue For
                Dim lName As String = lStep
                Dim lPredicate As String = ""
                Dim lBracket As Integer = lStep.IndexOf("["c)
                If lBracket >= 0 Then
                    lName = lStep.Substring(0, lBracket)
                    lPredicate = lStep.Substring(lBracket)
                    If lPredicate = "[*]" Then
                        lPredicate = ""
                        If i < lOwn.Length AndAlso lOwn(i).StartsWith(lName & "[") Then lPredicate = lOwn(i).Substring(lName.Length)
                    End If
                End If
                lSteps(i) = "bi:param[@name=""" & lName & """]" & lPredicate
            Next
            Return String.Join("/", lSteps)
        End Function

        Private Shared Function FindTrigger(iType As String, iParam As WADcParameterInstance) As XmlElement
            If iParam Is Nothing Then Return Nothing
            Dim lDoc As XmlDocument = GetSELSnippetAsXmlDocument(iType)
            If lDoc Is Nothing Then Return Nothing
            Dim lOwn As String = StripPositions(iParam.getCompactParamXPathBelowContext())
            For Each lTrigger As XmlElement In lDoc.SelectNodes("//bi:trigger", ParamXml.ParamNsMgr(lDoc))
                If StripPositions(lTrigger.GetAttribute("parameter")) = lOwn Then Return lTrigger
            Next
            Return Nothing
        End Function

        Private Shared Function StripPositions(iPath As String) As String
            Return Text.RegularExpressions.Regex.Replace(iPath, "\[[^\]]*\]", "")
        End Function

        Private Shared Function ValueAt(iParam As WADcParameterInstance, iPath As String) As String
            If String.IsNullOrEmpty(iPath) Then Return ""
            Dim lContext As XmlElement = iParam.ContextNode
            Dim lNode As XmlElement = CType(lContext.SelectSingleNode(ConvertPathToXPathAddingBiParamIfNecessary(iPath, iParam), ParamXml.ParamNsMgr(lContext.OwnerDocument)), XmlElement)
            If lNode Is Nothing Then Return ""
            Return lNode.GetAttribute("value")
        End Function
    End Class

    ''' <summary>Per-type metadata services: default trees, icons, targeted commands.</summary>
    Public Class WADsMDItemMetaDataParameter
        ''' <summary>
        ''' A bi:item, bi:command or bi:data_provider element of the type (own document) holding each
        ''' parameter with its default value: choices with their default alternative, composites with
        ''' their members, lists empty. Nothing for unknown types.
        ''' </summary>
        Public Shared Function GetMDItemDefaultTree(iTypeName As String) As XmlElement
            Dim lDef As XmlElement = WADcMetadata.Definition(iTypeName)
            If lDef Is Nothing OrElse lDef.LocalName = "template" Then Return Nothing
            Dim lDoc As New XmlDocument
            Dim lRoot As XmlElement = lDoc.CreateElement("bi", lDef.LocalName, ParamXml.BINS)
            lRoot.SetAttribute("type", iTypeName)
            lDoc.AppendChild(lRoot)
            For Each lParam As XmlElement In ParamXml.DefChildren(lDef)
                lRoot.AppendChild(DefaultParam(lDoc, lParam))
            Next
            Return lRoot
        End Function

        Private Shared Function DefaultParam(iDoc As XmlDocument, iDef As XmlElement) As XmlElement
            Dim lType As String = iDef.GetAttribute("type").ToUpperInvariant()
            Dim lEl As XmlElement = ParamXml.NewParam(iDoc, "bi", iDef.GetAttribute("name"), lType)
            If iDef.HasAttribute("default") Then lEl.SetAttribute("value", iDef.GetAttribute("default"))
            If lType = "COMPOSITE" Then
                For Each lChild As XmlElement In ParamXml.DefChildren(iDef)
                    lEl.AppendChild(DefaultParam(iDoc, lChild))
                Next
            ElseIf lType = "CHOICE" Then
                Dim lAlternative As XmlElement = ParamXml.DefChild(iDef, iDef.GetAttribute("default"))
                If lAlternative IsNot Nothing Then lEl.AppendChild(DefaultParam(iDoc, lAlternative))
            End If
            Return lEl
        End Function

        Public Shared Function GetMDItem(iTypeName As String) As Global.com.sap.bi.et.wad.WADServices.WADsMDItemMetaDataParameter.MDItem
            Dim lEntry As WADcMetadata.MItemEntry = WADcMetadata.getMItem(iTypeName)
            If lEntry Is Nothing Then Return Nothing
            Return New MDItem(lEntry)
        End Function
        ''' <summary>The type's icon in the shared small image list (see Resources.WADImages).</summary>
        Public Shared Function MDITEMIconIndex(iTypeName As String) As Integer
            Dim lDef As XmlElement = WADcMetadata.Definition(iTypeName)
            Dim lIndex As Integer
            If lDef IsNot Nothing AndAlso Integer.TryParse(lDef.GetAttribute("icon"), lIndex) Then Return lIndex
            If lDef IsNot Nothing AndAlso lDef.LocalName = "command" Then Return Global.com.sap.bi.et.wad.wadconst.Resources.WADImages.IconIndex_bicommand
            If lDef IsNot Nothing AndAlso lDef.LocalName = "data_provider" Then Return 12
            Return 20
        End Function
        Public Shared Function MDITEMIcon(iTypeName As String) As Global.System.Drawing.Image
            Return Global.com.sap.bi.et.common.BExSharedImageList.Image(MDITEMIconIndex(iTypeName))
        End Function
        ''' <summary>True for commands with a target page (metadata targeted="true").</summary>
        Public Shared Function isTargetedCommand(iTypeName As String) As Boolean
            Dim lDef As XmlElement = WADcMetadata.Definition(iTypeName)
            Return lDef IsNot Nothing AndAlso lDef.GetAttribute("targeted") = "true"
        End Function
        Public Class MDItem
            Private mEntry As WADcMetadata.MItemEntry
            Friend Sub New(iEntry As WADcMetadata.MItemEntry)
                mEntry = iEntry
            End Sub
        End Class
    End Class

    Public Class WADsParameterOverride
        ''' <summary>
        ''' Fills iTarget's gaps from iOverlay: iTarget's own parameters, attributes (value, text…),
        ''' content and a CHOICE's chosen branch stay; parameters and attributes iTarget lacks are
        ''' copied in, recursively by name (and position among equally named entries).
        ''' </summary>
        Public Shared Sub OverlayParameterSet(iTarget As XmlElement, iOverlay As XmlElement)
            If iTarget Is Nothing OrElse iOverlay Is Nothing Then Exit Sub
            Dim lSeen As New Dictionary(Of String, Integer)
            For Each lNode As XmlNode In iOverlay.ChildNodes
                If Not ParamXml.IsBIElement(lNode, "param") Then Continue For
                Dim lOver As XmlElement = CType(lNode, XmlElement)
                Dim lName As String = lOver.GetAttribute("name")
                ' a CHOICE holds its chosen branch only
                If iTarget.GetAttribute("type") = "CHOICE" AndAlso iTarget.HasAttribute("value") AndAlso lName <> iTarget.GetAttribute("value") Then Continue For
                Dim lPos As Integer = 1
                If lSeen.ContainsKey(lName) Then lPos = lSeen(lName) + 1
                lSeen(lName) = lPos
                Dim lTarget As XmlElement = ParamXml.FindParam(iTarget, lName, lPos)
                If lTarget Is Nothing Then
                    iTarget.AppendChild(iTarget.OwnerDocument.ImportNode(lOver, True))
                    Continue For
                End If
                For Each lAttr As XmlAttribute In lOver.Attributes
                    If lAttr.NamespaceURI = "" AndAlso Not lTarget.HasAttribute(lAttr.LocalName) Then lTarget.SetAttribute(lAttr.LocalName, lAttr.Value)
                Next
                ' content other than parameters (bi:text, commands, XML) comes from the overlay when the target has none
                Dim lHasContent As Boolean = False
                For Each lChild As XmlNode In lTarget.ChildNodes
                    If lChild.NodeType = XmlNodeType.Element AndAlso Not ParamXml.IsBIElement(lChild, "param") Then lHasContent = True
                Next
                If Not lHasContent Then
                    For Each lChild As XmlNode In lOver.ChildNodes
                        If lChild.NodeType = XmlNodeType.Element AndAlso Not ParamXml.IsBIElement(lChild, "param") Then lTarget.AppendChild(iTarget.OwnerDocument.ImportNode(lChild, True))
                    Next
                End If
                OverlayParameterSet(lTarget, lOver)
            Next
        End Sub
    End Class

    Public Class WADsPrepareParameterSet
        ''' <summary>Removes the bi:param elements below iNode that hold nothing: no value and no
        ''' content (after their own empty parameters are removed).</summary>
        Public Shared Sub CleanseParameterSet(iNode As XmlElement)
            If iNode Is Nothing Then Exit Sub
            For Each lChild As XmlNode In ParamXml.ChildList(iNode)
                If lChild.NodeType <> XmlNodeType.Element Then Continue For
                CleanseParameterSet(CType(lChild, XmlElement))
                If ParamXml.IsBIElement(lChild, "param") AndAlso Not CType(lChild, XmlElement).HasAttribute("value") AndAlso Not lChild.HasChildNodes Then
                    iNode.RemoveChild(lChild)
                End If
            Next
        End Sub
    End Class
End Namespace
