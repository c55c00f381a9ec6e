' Stand-in for com.sap.bi.et.wad.WADServices (outside code that is not part of this project): XML services of the page.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADServices
    Public Class WADcBIxDocMetadataAwareServices
        Public Shared Sub StandardAlignments(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class WADcCommand
        Public Shared Function IsSetMItemParameterCommand(iNode As XmlElement) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function IsSetMItemOnlyParameterCommand(iNode As XmlElement) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function IsSetItemParameterCommand(iNode As XmlElement) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function IsSetDPParameterCommand(iNode As XmlElement) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function getMItemParameterNode(iNode As XmlElement) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetSetMItemType(iNode As XmlElement) As Global.com.sap.bi.et.wad.WADServices.WADcCommand.EnumSetMItemCommandType
            Throw New NotImplementedException()
        End Function
        Public Shared Sub AlignMItemParameterNodeCreating(iCommandNode As XmlElement, iType As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub AlignMItemParameterNodeCreating(iCommandNode As XmlElement, iAttribute As String, iValue As String)
            Throw New NotImplementedException()
        End Sub
        Public Enum EnumSetMItemCommandType
            None
            FilterElement
            ItemElement
        End Enum
    End Class
    Public Class WADsBIXDoc
        Public Shared Function GetBIContextElement(iNode As XmlNode, Optional iFlag As Boolean = False) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function dereferenceItemRefToItemNode(iRefNode As XmlElement) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function dereferenceDPRefToDPNode(iRefNode As XmlElement) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function LoadXMLForcingNamespaces(iXML As String, iArg2 As Object) As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Throw New NotImplementedException()
        End Function
        Public Shared Sub RemoveBIParamChildNodes(iNode As XmlNode)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub RemoveSpuriosBIParamChildNodes(iNode As XmlElement)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub CopyChildren(iTarget As XmlElement, iSource As XmlElement)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function isCommandNode(iNode As XmlNode) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function countCommandChildren(iNode As XmlElement) As Integer
            Throw New NotImplementedException()
        End Function
        Public Shared Function getNthCommandChild(iNode As XmlElement, iIndex As Integer) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function getFirstCommandChild(iNode As XmlElement) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function getCorrespondingNode(iTargetRoot As XmlElement, iSourceRoot As XmlElement, iSourceNode As XmlElement) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function isBIXMLSubTree(iXML As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function MakeBIXMLFragmentRootXMLDocument(iXML As String) As XmlDocument
            Throw New NotImplementedException()
        End Function
        Public Shared Function Canonize(iDoc As XmlDocument) As XmlDocument
            Throw New NotImplementedException()
        End Function
        Public Shared Function StripBINSPDeclaration(iXML As String) As String
            Throw New NotImplementedException()
        End Function
        Public Class Simple
            Public Shared Function getParameterNode(iNode As XmlElement, iName As String) As XmlElement
                Throw New NotImplementedException()
            End Function
            Public Shared Function getParameterValueOrDefault(iNode As XmlElement, iName As String, iDefault As String) As String
                Throw New NotImplementedException()
            End Function
        End Class
    End Class
    Public Class WADsMessages
        Public Shared Event CurrentMessagesChanged()
        Public Shared Sub AddMessages(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc, iMessagesXML As String, iArg3 As Object)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub SetCurrentMessages(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function AsIList(iDoc As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc) As IList
            Throw New NotImplementedException()
        End Function
        Public Shared ReadOnly Property CurrentMessagesAsIList As IList
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
