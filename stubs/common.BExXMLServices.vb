' Stand-in for com.sap.bi.et.common.BExXMLServices (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExXMLServices
    Public Class BExTextDoc
        Public Function ToHTMLString() As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class BExXMLDoc
        Inherits XmlDocument
        Public Sub New()
        End Sub
        Public Sub New(iRoot As XmlElement)
        End Sub
        Public Function TransformInplace(iXsl As XmlDocument, iArgs As Global.System.Xml.Xsl.XsltArgumentList) As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Throw New NotImplementedException()
        End Function
        Public Sub TransformInplaceByRule(iRule As Global.com.sap.bi.et.common.BExXMLServices.Inferred_XsltRule, iArgs As Global.com.sap.bi.et.common.BExXMLServices.BExXSLTArgumentList)
            Throw New NotImplementedException()
        End Sub
        Public Function TransformByRuleNONXML(iRule As Global.com.sap.bi.et.common.BExXMLServices.Inferred_XsltRule, iArgs As Global.com.sap.bi.et.common.BExXMLServices.BExXSLTArgumentList) As Global.com.sap.bi.et.common.BExXMLServices.BExTextDoc
            Throw New NotImplementedException()
        End Function
        Public Sub LoadFileFN(iFileName As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub ToFileFN(iFileName As String, iOverwrite As Boolean)
            Throw New NotImplementedException()
        End Sub
        Public Sub RaiseAfterChange()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Module BExXMLShared
        Public Function ParseAttrStringVal(iNode As XmlNode, iAttrName As String, iDefault As String) As String
            Throw New NotImplementedException()
        End Function
        Public Function ParseAttrBoolVal(iNode As XmlNode, iAttrName As String, iDefault As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ParseStringVal(iNode As XmlNode, iXPath As String, iNsMgr As XmlNamespaceManager, iDefault As String) As String
            Throw New NotImplementedException()
        End Function
        Public Sub StripNode(iNode As XmlNode)
            Throw New NotImplementedException()
        End Sub
        Public Function IndentString(iNode As XmlNode) As String
            Throw New NotImplementedException()
        End Function
        Public Sub AlignElementAttributes(iTarget As XmlElement, iSource As XmlElement)
            Throw New NotImplementedException()
        End Sub
        Public Sub AlignChildren(iTarget As XmlElement, iSource As XmlElement)
            Throw New NotImplementedException()
        End Sub
        Public Function isDistinctSubtreeNodes(iNode1 As XmlNode, iNode2 As XmlNode) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function getFirstElementChildNode(iNode As XmlNode) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Sub removeAllChildren(iNode As XmlNode)
            Throw New NotImplementedException()
        End Sub
        Public Function isOnlyDigits(iText As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Module
    Public Class BExXSLTArgumentList
        Public Sub AddFileParam(iName As String, iFileName As String)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class Inferred_XsltRule
    End Class
End Namespace
