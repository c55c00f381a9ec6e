' Working replacement for the designer's web templates and reusable items (com.sap.bi.et.wad.pageobjects).
' Web templates (pages) and reusable web items held in memory; reusable items come from the backend replacement.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Collections.Generic
Imports com.sap.bi.et.wad.wadconst

Namespace com.sap.bi.et.wad.pageobjects
    Public Interface IWADctlView
        Sub Init(iTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate)
        Sub Init()
        Property MyTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
        Sub RefreshView()
        Function ActivateBlockingView() As Integer
        Function DeActivateBlockingView() As Integer
        Sub Close()
    End Interface

    ''' <summary>Keeps a texts table (KEY, LANG one-letter, _TEXT, KEY_N_TEXT) and the
    ''' bi:localtexts of a document in step.</summary>
    Friend Class LocalTextsLink
        Private ReadOnly mDoc As XmlDocument
        Friend ReadOnly Table As WADTmplLocalTexts.LOCALTEXTDataTable

        Friend Sub New(ByVal iDoc As XmlDocument)
            mDoc = iDoc
            Table = WADStatics.New_TMPLTEXTTABLE()
            If iDoc.DocumentElement IsNot Nothing Then
                For Each lE As XmlElement In iDoc.DocumentElement.SelectNodes("bi:localtexts/bi:localtext", BINamespaceManager.xmlnsmgr)
                    Dim lText As String = lE.InnerText
                    Table.AddLOCALTEXTRow(lE.GetAttribute("key"), Global.com.sap.bi.et.common.LangConversion.Convert2to1(lE.GetAttribute("lang")), lText, KeyNText(lE.GetAttribute("key"), lText))
                Next
            End If
            Table.AcceptChanges()
            AddHandler Table.RowChanged, AddressOf TableChanged
            AddHandler Table.RowDeleted, AddressOf TableChanged
        End Sub

        Friend Shared Function KeyNText(ByVal iKey As String, ByVal iText As String) As String
            Return iKey & ": " & iText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        Private Sub TableChanged(ByVal sender As Object, ByVal e As Data.DataRowChangeEventArgs)
            WriteBack()
        End Sub

        ''' <summary>Rewrites the document's bi:localtexts from the table.</summary>
        Friend Sub WriteBack()
            Dim lRoot As XmlElement = mDoc.DocumentElement
            If lRoot Is Nothing Then Return
            Dim lTexts As XmlElement = CType(lRoot.SelectSingleNode("bi:localtexts", BINamespaceManager.xmlnsmgr), XmlElement)
            If lTexts Is Nothing Then
                lTexts = mDoc.CreateElement("bi", "localtexts", WebTemplate.cBINS)
                lRoot.AppendChild(lTexts)
            End If
            lTexts.RemoveAll()
            For Each lRow As Data.DataRow In Table.Rows
                If lRow.RowState = Data.DataRowState.Deleted OrElse lRow.RowState = Data.DataRowState.Detached Then Continue For
                Dim lE As XmlElement = mDoc.CreateElement("bi", "localtext", WebTemplate.cBINS)
                lE.SetAttribute("key", CStr(lRow("KEY")))
                lE.SetAttribute("lang", Global.com.sap.bi.et.common.LangConversion.Convert1to2(CStr(lRow("LANG"))).ToUpperInvariant())
                lE.InnerText = If(IsDBNull(lRow("_TEXT")), "", CStr(lRow("_TEXT")))
                lTexts.AppendChild(lE)
            Next
        End Sub
    End Class

    ''' <summary>A data provider of a page, read from its INITIAL_STATE parameter.</summary>
    Friend Class WebDataProvider
        Implements Global.com.sap.bi.et.wad.wadconst.IWebDataProvider
        Private ReadOnly mTechName As String
        Private ReadOnly mType As IWebDataProvider.EnumDataDPInitialStateType

        Friend Sub New(ByVal iDP As XmlElement)
            Dim lState As XmlElement = CType(iDP.SelectSingleNode("bi:param[@name='INITIAL_STATE']", BINamespaceManager.xmlnsmgr), XmlElement)
            mType = CType(-1, IWebDataProvider.EnumDataDPInitialStateType)
            mTechName = ""
            If lState Is Nothing Then Return
            Dim lChoice As String = lState.GetAttribute("value")
            Dim lNamed As XmlElement = Nothing
            For Each lChild As XmlElement In lState.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr)
                If lChild.GetAttribute("name") = lChoice Then lNamed = lChild : Exit For
            Next
            If lNamed IsNot Nothing Then mTechName = lNamed.GetAttribute("value")
            Dim lNorm As String = lChoice.Replace("_", "").ToUpperInvariant()
            If lNorm = "VIEW" OrElse lNorm = "QUERYVIEW" Then lNorm = "VIEWORSTATIC"
            For Each lValue As IWebDataProvider.EnumDataDPInitialStateType In [Enum].GetValues(GetType(IWebDataProvider.EnumDataDPInitialStateType))
                If lValue.ToString().Replace("_", "").ToUpperInvariant() = lNorm Then mType = lValue
            Next
        End Sub

        Public ReadOnly Property TechnicalName As String Implements IWebDataProvider.TechnicalName
            Get
                Return mTechName
            End Get
        End Property
        Public ReadOnly Property InitialStateType As IWebDataProvider.EnumDataDPInitialStateType Implements IWebDataProvider.InitialStateType
            Get
                Return mType
            End Get
        End Property
    End Class

    Public Class WebLibItem
        Private ReadOnly mTechName As String
        Private ReadOnly mDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
        Private mTexts As LocalTextsLink

        ''' <summary>iDoc: bi:bisp root holding the bi:item (islibitem) and its bi:localtexts.</summary>
        Friend Sub New(ByVal iTechName As String, ByVal iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc)
            mTechName = iTechName
            mDoc = iDoc
        End Sub
        Friend ReadOnly Property TechName As String
            Get
                Return mTechName
            End Get
        End Property
        ''' <summary>The reusable item's bi:item element.</summary>
        Friend ReadOnly Property ItemElement As XmlElement
            Get
                If mDoc.DocumentElement Is Nothing Then Return Nothing
                If mDoc.DocumentElement.LocalName = "item" Then Return mDoc.DocumentElement
                Return CType(mDoc.DocumentElement.SelectSingleNode("bi:item", BINamespaceManager.xmlnsmgr), XmlElement)
            End Get
        End Property
        Public ReadOnly Property ItemTexts As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTDataTable
            Get
                If mTexts Is Nothing Then mTexts = New LocalTextsLink(mDoc)
                Return mTexts.Table
            End Get
        End Property
        Public ReadOnly Property Type As String
            Get
                If ItemElement Is Nothing Then Return ""
                Return ItemElement.GetAttribute("type")
            End Get
        End Property
    End Class

    Public Class WebLibItemFactory
        Private Shared sItems As New Dictionary(Of String, WebLibItem)(StringComparer.OrdinalIgnoreCase)

        Public Shared Event EventItemTagUpdated(iItemTag As XmlElement)

        Friend Shared Sub Register(ByVal iItem As WebLibItem)
            sItems(iItem.TechName) = iItem
        End Sub

        Public Shared Sub RaiseEventItemTagUpdated(iItemNode As XmlElement)
            RaiseEvent EventItemTagUpdated(iItemNode)
        End Sub

        ''' <summary>Name of the reusable item an item is based on (attribute libitem, "NAME" or
        ''' "TYPE:NAME"), empty when none.</summary>
        Friend Shared Function ReferencedLibItemName(ByVal iNode As XmlElement) As String
            If iNode Is Nothing OrElse iNode.HasAttribute("islibitem") Then Return ""
            Dim lRef As String = iNode.GetAttribute("libitem")
            Return lRef.Substring(lRef.LastIndexOf(":"c) + 1)
        End Function

        ''' <summary>The parameter tree an item or data provider inherits: the defaults of its type,
        ''' overlaid by its reusable item where it is based on one.</summary>
        Public Shared Function getMergedPreviousNode(iNode As XmlElement) As XmlElement
            Dim lDoc As New Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Dim lDefaults As XmlElement = Global.com.sap.bi.et.wad.WADServices.WADsMDItemMetaDataParameter.GetMDItemDefaultTree(iNode.GetAttribute("type"))
            Dim lLibName As String = ReferencedLibItemName(iNode)
            If lLibName <> "" Then
                Dim lLib As WebLibItem = GetReusableWebItem(lLibName)
                If lLib IsNot Nothing AndAlso lLib.ItemElement IsNot Nothing Then
                    ' the reusable item's own values stay, the defaults fill its gaps
                    lDoc.AppendChild(lDoc.ImportNode(lLib.ItemElement, True))
                    Global.com.sap.bi.et.wad.WADServices.WADsParameterOverride.OverlayParameterSet(lDoc.DocumentElement, lDefaults)
                    Return lDoc.DocumentElement
                End If
            End If
            If lDefaults IsNot Nothing Then lDoc.AppendChild(lDoc.ImportNode(lDefaults, True))
            Return lDoc.DocumentElement
        End Function

        Public Shared Function FindWebLibItemByTechName(iTechName As String) As Global.com.sap.bi.et.wad.pageobjects.WebLibItem
            Dim lItem As WebLibItem = Nothing
            If iTechName IsNot Nothing Then sItems.TryGetValue(iTechName, lItem)
            Return lItem
        End Function

        ''' <summary>The reusable item of that name; loaded from the backend when not yet in the factory.</summary>
        Public Shared Function GetReusableWebItem(iName As String) As Global.com.sap.bi.et.wad.pageobjects.WebLibItem
            If FindWebLibItemByTechName(iName) Is Nothing AndAlso iName IsNot Nothing Then
                Global.com.sap.bi.et.wad.WADBackend.WADBackendTemplateServices.LoadWebLibItem(iName, "S", True)
            End If
            Return FindWebLibItemByTechName(iName)
        End Function
    End Class

    Public Class WebTemplate
        Implements Global.com.sap.bi.et.wad.wadconst.IWebTemplate
        Friend Const cBINS As String = "http://xml.sap.com/2005/01/bi/wad/bisp"

        Private ReadOnly mXML As New Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
        Private ReadOnly mController As Global.com.sap.bi.et.wad.WADSnapShots.UDController
        Private mTypeName As String = ""
        Private mIsNew As Boolean
        Private mTechName As String = ""
        Private mText As String = ""
        Private mTemplateType As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType
        Private mORCB As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback
        Private mTexts As LocalTextsLink

        Public Event TemplateChanged(iWebTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate, iArgs As Global.com.sap.bi.et.wad.pageobjects.WebTemplate.TemplateChangedEventArgs)

        Friend Sub New(ByVal iController As Global.com.sap.bi.et.wad.WADSnapShots.UDController, ByVal iXML As String, ByVal iIsNew As Boolean, ByVal iTypeName As String, ByVal iTechName As String, ByVal iText As String)
            mController = iController
            mXML.LoadXml(iXML)
            ' The designer's page document starts with its root element (callers read XML.FirstChild as the root).
            If TypeOf mXML.FirstChild Is XmlDeclaration Then mXML.RemoveChild(mXML.FirstChild)
            mIsNew = iIsNew
            mTypeName = If(iTypeName, "")
            mTechName = If(iTechName, "")
            mText = If(iText, "")
        End Sub

        Public ReadOnly Property XML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Get
                Return mXML
            End Get
        End Property
        ''' <summary>The document holding the page's BI XML (the page document itself).</summary>
        Public ReadOnly Property CurrentBIXML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Get
                Return mXML
            End Get
        End Property
        ''' <summary>The pattern or template type the page was created from; for a loaded page the
        ''' type (or name) attribute of its bi:initialpattern / bi:pattern.</summary>
        Public ReadOnly Property CWTypeName As String
            Get
                If mTypeName <> "" Then Return mTypeName
                Dim lP As XmlElement = CType(mXML.SelectSingleNode("//bi:initialpattern|//bi:pattern", BINamespaceManager.xmlnsmgr), XmlElement)
                If lP Is Nothing Then Return ""
                If lP.GetAttribute("type") <> "" Then Return lP.GetAttribute("type")
                Return lP.GetAttribute("name")
            End Get
        End Property
        Public ReadOnly Property IsNew As Boolean
            Get
                Return mIsNew
            End Get
        End Property
        Public Property TechName As String
            Get
                Return mTechName
            End Get
            Set(value As String)
                mTechName = If(value, "")
            End Set
        End Property
        ''' <summary>The page's description: its own text, else the page title, else the technical name.</summary>
        Public ReadOnly Property TxtLG As String
            Get
                If mText <> "" Then Return mText
                Dim lTitle As XmlNode = mXML.SelectSingleNode("//h:title", BINamespaceManager.xmlnsmgr)
                If lTitle IsNot Nothing AndAlso lTitle.InnerText.Trim() <> "" Then Return lTitle.InnerText.Trim()
                Return mTechName
            End Get
        End Property
        Friend ReadOnly Property OwnText As String
            Get
                Return mText
            End Get
        End Property
        Friend Sub SetText(ByVal iText As String)
            mText = If(iText, "")
        End Sub
        ''' <summary>The page's document text, with its texts table written into bi:localtexts.</summary>
        Public ReadOnly Property ValidDocumentText As String
            Get
                If mTexts IsNot Nothing Then mTexts.WriteBack()
                Return mXML.OuterXml
            End Get
        End Property
        Public WriteOnly Property TemplateType As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType
            Set(value As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType)
                mTemplateType = value
            End Set
        End Property
        ''' <summary>The blocking view's callback that hands its current representation to the page.</summary>
        Public Property ObtainRepresentationCallBackAT As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback
            Get
                Return mORCB
            End Get
            Set(value As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback)
                mORCB = value
            End Set
        End Property
        ''' <summary>The page's bi:localtexts as a table; edits to the table are written back into the page.</summary>
        Public ReadOnly Property TemplateTexts As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTDataTable
            Get
                If mTexts Is Nothing Then mTexts = New LocalTextsLink(mXML)
                Return mTexts.Table
            End Get
        End Property
        ''' <summary>True while the page still holds the pattern's initial state (bi:initialpattern).</summary>
        Public Function isInitialPattern() As Boolean
            Return mXML.SelectSingleNode("//bi:initialpattern", BINamespaceManager.xmlnsmgr) IsNot Nothing
        End Function
        ''' <summary>This stand-in resolves no included templates, so there is no include cache to
        ''' reset; the texts table is re-read from the page on next use.</summary>
        Public Sub ResetIncludeTemplateSourcesChache()
            If mTexts IsNot Nothing Then mTexts.WriteBack()
            mTexts = Nothing
        End Sub
        Public Sub StoreStep(iSnapshot As Global.com.sap.bi.et.wad.WADSnapShots.UDSnapshot)
            If mController IsNot Nothing AndAlso iSnapshot IsNot Nothing Then mController.Steps.Add(iSnapshot)
        End Sub
        Public Sub RaiseEventTemplateChanged()
            RaiseEvent TemplateChanged(Me, New TemplateChangedEventArgs)
        End Sub
        ''' <summary>An item tag of the page was updated: the page has changed.</summary>
        Public Sub RaiseEventItemTagUpdated(iItemNode As XmlElement)
            RaiseEvent TemplateChanged(Me, New TemplateChangedEventArgs)
        End Sub
        ''' <summary>Replaces the page's document by the given text (the same document object).</summary>
        Public Sub SetXMLFromStringDirect(iXML As String)
            mXML.LoadXml(iXML)
            If TypeOf mXML.FirstChild Is XmlDeclaration Then mXML.RemoveChild(mXML.FirstChild)
            mTexts = Nothing
        End Sub
        ''' <summary>The page's data provider of that name, Nothing when there is none.</summary>
        Public Function FindDataProvByName(iName As String) As Global.com.sap.bi.et.wad.wadconst.IWebDataProvider
            For Each lDP As XmlElement In mXML.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
                If lDP.GetAttribute("name") = iName Then Return New WebDataProvider(lDP)
            Next
            Return Nothing
        End Function
        Public Class TemplateChangedEventArgs
        End Class
    End Class

    Public Class WebTemplateFactory
        Private Shared sDefInstance As WebTemplateFactory
        Private Shared sCurrent As WebTemplate
        Private Shared ReadOnly sTemplates As New List(Of WebTemplate)
        Private ReadOnly mController As Global.com.sap.bi.et.wad.WADSnapShots.UDController

        Private Const cBlankPage As String =
            "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf &
            "<bi:bisp xmlns=""http://www.w3.org/TR/REC-html40"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"">" & vbCrLf &
            "  <html>" & vbCrLf &
            "    <head>" & vbCrLf &
            "      <meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />" & vbCrLf &
            "      <title></title>" & vbCrLf &
            "    </head>" & vbCrLf &
            "    <body>" & vbCrLf &
            "    </body>" & vbCrLf &
            "  </html>" & vbCrLf &
            "</bi:bisp>"

        Public Sub New(iController As Global.com.sap.bi.et.wad.WADSnapShots.UDController)
            mController = iController
        End Sub
        Public Shared ReadOnly Property DefInstance As Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory
            Get
                If sDefInstance Is Nothing Then sDefInstance = New WebTemplateFactory(New Global.com.sap.bi.et.wad.WADSnapShots.UDController)
                Return sDefInstance
            End Get
        End Property
        ''' <summary>The template most recently created or loaded (to be edited) through a factory.</summary>
        Public Shared ReadOnly Property CurTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Get
                Return sCurrent
            End Get
        End Property
        Public Shared Function FindTemplateByOwnerDocument(iNode As XmlNode) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            If iNode Is Nothing Then Return Nothing
            Dim lDoc As XmlDocument = If(TypeOf iNode Is XmlDocument, CType(iNode, XmlDocument), iNode.OwnerDocument)
            For Each lT As WebTemplate In sTemplates
                If lT.XML Is lDoc Then Return lT
            Next
            Return Nothing
        End Function

        ''' <summary>Makes a template of this factory; iMakeCurrent: it becomes the current template.</summary>
        Friend Function NewTemplate(ByVal iXML As String, ByVal iIsNew As Boolean, ByVal iTypeName As String, ByVal iTechName As String, ByVal iText As String, ByVal iMakeCurrent As Boolean) As WebTemplate
            Dim lT As New WebTemplate(mController, iXML, iIsNew, iTypeName, iTechName, iText)
            sTemplates.Add(lT)
            If iMakeCurrent Then sCurrent = lT
            Return lT
        End Function

        ''' <summary>A blank page (iTechName, iText: technical name and description, may be empty).</summary>
        Public Function CreateNewTemplate(iFlag As Boolean, iTechName As String, iText As String) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Return NewTemplate(cBlankPage, True, "", iTechName, iText, True)
        End Function

        ''' <summary>A page holding the pattern's bi:initialpattern (from WADMDLANGMDITEM\NAME\NAME.xml),
        ''' stamped with the pattern version.</summary>
        Public Function CreateNewPatternTMPLTemplate(iTypeName As String, iVersion As String, iTechName As String, iText As String) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Dim lT As WebTemplate = NewTemplate(cBlankPage, True, iTypeName, iTechName, iText, True)
            Dim lFile As String = (Global.com.sap.bi.et.wad.wadconst.WADDirectories.WADMDLANGMDITEM & iTypeName & "\" & iTypeName & ".xml").Replace("\"c, IO.Path.DirectorySeparatorChar)
            If IO.File.Exists(lFile) Then
                Dim lPattern As New XmlDocument
                lPattern.Load(lFile)
                Dim lInitial As XmlElement = CType(lPattern.SelectSingleNode("//bi:initialpattern", BINamespaceManager.xmlnsmgr), XmlElement)
                Dim lNew As XmlElement
                If lInitial IsNot Nothing Then
                    lNew = CType(lT.XML.ImportNode(lInitial, True), XmlElement)
                Else
                    lNew = lT.XML.CreateElement("bi", "initialpattern", WebTemplate.cBINS)
                    lNew.SetAttribute("type", iTypeName)
                    lNew.AppendChild(lT.XML.ImportNode(lPattern.DocumentElement, True))
                End If
                If iVersion <> "" Then lNew.SetAttribute("version", iVersion)
                lT.XML.SelectSingleNode("//h:body", BINamespaceManager.xmlnsmgr).AppendChild(lNew)
            End If
            Return lT
        End Function
    End Class
End Namespace
