' Working replacement for the designer's metadata, configuration resources and folders (com.sap.bi.et.wad.wadconst), on stubs/data.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.wadconst
    Public Class Resources
        ''' <summary>The command wizard's selection page configuration, data/commanddialog.xml.</summary>
        Public Shared ReadOnly Property DialogConfigCommandXDoc As XmlDocument
            Get
                Dim lDoc As New XmlDocument
                lDoc.Load(StubData.DataPath("commanddialog.xml"))
                Return lDoc
            End Get
        End Property
        ''' <summary>The new-template dialog's configuration: the file DialogConfigNewFile.</summary>
        Public Shared ReadOnly Property DialogConfigNewXDoc As XmlDocument
            Get
                Dim lDoc As New XmlDocument
                lDoc.Load(DialogConfigNewFile)
                Return lDoc
            End Get
        End Property
        ''' <summary>NewDialogTree.xml beside the wizard library (comsapbietwadwiz), or beside these
        ''' stand-ins when that library is not loaded.</summary>
        Public Shared ReadOnly Property DialogConfigNewFile As String
            Get
                Dim lDir As String = Path.GetDirectoryName(GetType(Resources).Assembly.Location)
                For Each lAsm As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                    If lAsm.GetName().Name = "comsapbietwadwiz" Then lDir = Path.GetDirectoryName(lAsm.Location)
                Next
                Return Path.Combine(lDir, "NewDialogTree.xml")
            End Get
        End Property
        ''' <summary>
        ''' Indexes into common.BExSharedImageList.SmallImageList: 10 command, 12 data provider,
        ''' 20 web item without an icon of its own, 21-30 the web item types of metadata.xml
        ''' (attribute icon).
        ''' </summary>
        Public Class WADImages
            Public Shared ReadOnly Property IconIndex_bicommand As Integer
                Get
                    Return 10
                End Get
            End Property
        End Class
    End Class

    ''' <summary>
    ''' The designer's metadata, data/metadata.xml: web items, data providers and commands (the
    ''' "M items"), and the pattern and template types of the new-template dialog ("non-M items").
    ''' </summary>
    Public Class WADcMetadata
        Private Shared sDoc As XmlDocument
        Private Shared sMItems As Hashtable
        Private Shared sNonMItems As Hashtable

        Private Shared Sub Load()
            If sDoc IsNot Nothing Then Exit Sub
            Dim lDoc As New XmlDocument
            lDoc.Load(StubData.DataPath("metadata.xml"))
            sMItems = New Hashtable
            sNonMItems = New Hashtable
            For Each lEl As XmlNode In lDoc.DocumentElement.ChildNodes
                If lEl.NodeType <> XmlNodeType.Element Then Continue For
                Dim lEntry As New MItemEntry(CType(lEl, XmlElement))
                If lEl.LocalName = "template" Then
                    sNonMItems(lEntry.MItemName) = lEntry
                Else
                    sMItems(lEntry.MItemName) = lEntry
                End If
            Next
            sDoc = lDoc
        End Sub

        ''' <summary>The metadata element (item, data_provider, command or template) of the type, or Nothing.</summary>
        Friend Shared Function Definition(iTypeName As String) As XmlElement
            If String.IsNullOrEmpty(iTypeName) Then Return Nothing
            Load()
            Dim lEntry As MItemEntry = CType(sMItems(iTypeName), MItemEntry)
            If lEntry Is Nothing Then lEntry = CType(sNonMItems(iTypeName), MItemEntry)
            If lEntry Is Nothing Then Return Nothing
            Return lEntry.Element
        End Function

        ''' <summary>Web items, data providers and commands, by type name.</summary>
        Public Shared ReadOnly Property hshMItems As Hashtable
            Get
                Load()
                Return sMItems
            End Get
        End Property
        Public Shared Function hasAllMItem(iTypeName As String) As Boolean
            Return getAllMItem(iTypeName) IsNot Nothing
        End Function
        ''' <summary>Any entry of the metadata: M item or pattern/template type.</summary>
        Public Shared Function getAllMItem(iTypeName As String) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry
            Dim lEntry As MItemEntry = getMItem(iTypeName)
            If lEntry Is Nothing Then lEntry = getNonMItem(iTypeName)
            Return lEntry
        End Function
        Public Shared Function hasNonMItem(iTypeName As String) As Boolean
            Return getNonMItem(iTypeName) IsNot Nothing
        End Function
        Public Shared Function getNonMItem(iTypeName As String) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry
            If String.IsNullOrEmpty(iTypeName) Then Return Nothing
            Load()
            Return CType(sNonMItems(iTypeName), MItemEntry)
        End Function
        Public Shared Function getMItem(iTypeName As String) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry
            If String.IsNullOrEmpty(iTypeName) Then Return Nothing
            Load()
            Return CType(sMItems(iTypeName), MItemEntry)
        End Function
        ''' <summary>The iIndex-th (0-based; -1 the first) data blob of kind iDataType of the entry, or Nothing.</summary>
        Public Shared Function getItemData(iTypeName As String, iDataType As String, iIndex As Integer) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MITEMDataEntry
            Dim lDef As XmlElement = Definition(iTypeName)
            If lDef Is Nothing Then Return Nothing
            Dim lNr As Integer = 0
            For Each lData As XmlNode In lDef.ChildNodes
                If lData.NodeType = XmlNodeType.Element AndAlso lData.LocalName = "data" AndAlso CType(lData, XmlElement).GetAttribute("type") = iDataType Then
                    If iIndex < 0 OrElse iIndex = lNr Then Return New MITEMDataEntry(lData.InnerText)
                    lNr += 1
                End If
            Next
            Return Nothing
        End Function

        Public Class MItemEntry
            Private mEl As XmlElement
            Friend Sub New(iEl As XmlElement)
                mEl = iEl
            End Sub
            Friend ReadOnly Property Element As XmlElement
                Get
                    Return mEl
                End Get
            End Property
            ''' <summary>ITE web item, DP data provider, CMD command; PAT, TPL, IPA, NTA template types.</summary>
            Public ReadOnly Property ItemClass As String
                Get
                    Return mEl.GetAttribute("class")
                End Get
            End Property
            ''' <summary>The stored object the type stands for (NTA: the template copied); the name when none is given.</summary>
            Public ReadOnly Property ItemAlias As String
                Get
                    If mEl.HasAttribute("alias") Then Return mEl.GetAttribute("alias")
                    Return MItemName
                End Get
            End Property
            Public ReadOnly Property Caption As String
                Get
                    Return mEl.GetAttribute("caption")
                End Get
            End Property
            Public ReadOnly Property Description As String
                Get
                    Return mEl.GetAttribute("description")
                End Get
            End Property
            Public ReadOnly Property MItemName As String
                Get
                    Return mEl.GetAttribute("name")
                End Get
            End Property
            Public ReadOnly Property Groupname As String
                Get
                    Return mEl.GetAttribute("group")
                End Get
            End Property
        End Class
        Public Class MITEMDataEntry
            Private mData As String
            Friend Sub New(iData As String)
                mData = iData
            End Sub
            Public ReadOnly Property Data As String
                Get
                    Return mData
                End Get
            End Property
        End Class
    End Class

    Public Class WADDirectories
        ''' <summary>The designer's item folder (data/mditem), ending in a separator; a pattern NAME
        ''' keeps its files in NAME/ below it.</summary>
        Public Shared ReadOnly Property WADMDLANGMDITEM As String
            Get
                Return StubData.DataPath("mditem") & Path.DirectorySeparatorChar
            End Get
        End Property
        ''' <summary>The file of a MIME path of the item folder (e.g. STDIMG\folder.gif).</summary>
        Public Shared Function WADMDLANGMIMEToURN(iPath As String) As String
            Return WADMDLANGMDITEM & iPath.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
        End Function
    End Class
End Namespace
