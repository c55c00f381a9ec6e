' Working replacement for the designer's XML helpers (com.sap.bi.et.common.BExXMLServices): documents, transforms, alignment.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Collections

Namespace com.sap.bi.et.common.BExXMLServices
    ''' <summary>The text a non-XML transform gave.</summary>
    Public Class BExTextDoc
        Private ReadOnly mText As String
        Friend Sub New(iText As String)
            mText = iText
        End Sub
        Public Function ToHTMLString() As String
            Return mText
        End Function
    End Class
    Public Class BExXMLDoc
        Inherits XmlDocument
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>A document whose root is a deep copy of the element.</summary>
        Public Sub New(iRoot As XmlElement)
            MyBase.New()
            AppendChild(ImportNode(iRoot, True))
        End Sub

        ''' <summary>Runs the stylesheet on the document and writes its result into a string.</summary>
        Private Function RunTransform(iXslt As XslCompiledTransform, iArgs As XsltArgumentList) As String
            Dim lSettings As XmlWriterSettings = iXslt.OutputSettings.Clone()
            lSettings.ConformanceLevel = ConformanceLevel.Auto
            Dim lSW As New StringWriter()
            Using lW As XmlWriter = XmlWriter.Create(lSW, lSettings)
                iXslt.Transform(Me, iArgs, lW)
            End Using
            Return lSW.ToString()
        End Function
        Private Sub ReplaceByResult(iResult As String)
            Dim lTmp As New XmlDocument
            lTmp.LoadXml(iResult)
            RemoveAll()
            For Each lNode As XmlNode In lTmp.ChildNodes
                If lNode.NodeType <> XmlNodeType.XmlDeclaration Then AppendChild(ImportNode(lNode, True))
            Next
        End Sub

        ''' <summary>Transforms the document with the stylesheet and takes the result as its new content.</summary>
        Public Function TransformInplace(iXsl As XmlDocument, iArgs As Global.System.Xml.Xsl.XsltArgumentList) As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Dim lXslt As New XslCompiledTransform()
            lXslt.Load(iXsl, New XsltSettings(True, False), New XmlUrlResolver())
            ReplaceByResult(RunTransform(lXslt, iArgs))
            Return Me
        End Function
        Public Sub TransformInplaceByRule(iRule As Global.com.sap.bi.et.common.BExXMLServices.XsltRule, iArgs As Global.com.sap.bi.et.common.BExXMLServices.BExXSLTArgumentList)
            ReplaceByResult(RunTransform(iRule.Transform, iArgs))
        End Sub
        ''' <summary>Transforms the document with a rule whose output is text, not XML.</summary>
        Public Function TransformByRuleNONXML(iRule As Global.com.sap.bi.et.common.BExXMLServices.XsltRule, iArgs As Global.com.sap.bi.et.common.BExXMLServices.BExXSLTArgumentList) As Global.com.sap.bi.et.common.BExXMLServices.BExTextDoc
            Return New BExTextDoc(RunTransform(iRule.Transform, iArgs))
        End Function
        Public Sub LoadFileFN(iFileName As String)
            Load(iFileName)
        End Sub
        Public Sub ToFileFN(iFileName As String, iOverwrite As Boolean)
            If Not iOverwrite AndAlso File.Exists(iFileName) Then Throw New IOException("File exists: " & iFileName)
            Save(iFileName)
        End Sub
        ''' <summary>
        ''' Tells the designer's views that the document changed. No view of the designer listens
        ''' here, so there is nothing to notify.
        ''' </summary>
        Public Sub RaiseAfterChange()
        End Sub
    End Class
    Public Module BExXMLShared
        ''' <summary>The attribute's value when the node is an element carrying it, else iDefault.</summary>
        Public Function ParseAttrStringVal(iNode As XmlNode, iAttrName As String, iDefault As String) As String
            Dim lEl As XmlElement = TryCast(iNode, XmlElement)
            If lEl Is Nothing OrElse Not lEl.HasAttribute(iAttrName) Then Return iDefault
            Return lEl.GetAttribute(iAttrName)
        End Function
        ''' <summary>The attribute read as a truth value (true/false, X/blank, 1/0, yes/no); iDefault when missing or unreadable.</summary>
        Public Function ParseAttrBoolVal(iNode As XmlNode, iAttrName As String, iDefault As Boolean) As Boolean
            Select Case ParseAttrStringVal(iNode, iAttrName, "?").Trim().ToLowerInvariant()
                Case "true", "x", "1", "yes" : Return True
                Case "false", "", "0", "no" : Return False
                Case Else : Return iDefault
            End Select
        End Function
        ''' <summary>The value (attribute) or text of the first node the XPath selects; iDefault when none.</summary>
        Public Function ParseStringVal(iNode As XmlNode, iXPath As String, iNsMgr As XmlNamespaceManager, iDefault As String) As String
            If iNode Is Nothing Then Return iDefault
            Dim lNode As XmlNode = iNode.SelectSingleNode(iXPath, iNsMgr)
            If lNode Is Nothing Then Return iDefault
            If TypeOf lNode Is XmlAttribute Then Return lNode.Value
            Return lNode.InnerText
        End Function
        ''' <summary>Removes the node from its parent.</summary>
        Public Sub StripNode(iNode As XmlNode)
            If iNode IsNot Nothing AndAlso iNode.ParentNode IsNot Nothing Then iNode.ParentNode.RemoveChild(iNode)
        End Sub
        ''' <summary>The node as indented XML text (without XML declaration).</summary>
        Public Function IndentString(iNode As XmlNode) As String
            If iNode Is Nothing Then Return String.Empty
            Dim lXML As String = iNode.OuterXml
            If TypeOf iNode Is XmlDocument Then
                If CType(iNode, XmlDocument).DocumentElement Is Nothing Then Return String.Empty
                lXML = CType(iNode, XmlDocument).DocumentElement.OuterXml
            End If
            Dim lDoc As New XmlDocument
            lDoc.PreserveWhitespace = False
            lDoc.LoadXml(lXML)
            Dim lSettings As New XmlWriterSettings()
            lSettings.Indent = True
            lSettings.IndentChars = "  "
            lSettings.OmitXmlDeclaration = True
            Dim lSW As New StringWriter()
            Using lW As XmlWriter = XmlWriter.Create(lSW, lSettings)
                lDoc.DocumentElement.WriteTo(lW)
            End Using
            Return lSW.ToString()
        End Function
        ''' <summary>Gives the target exactly the attributes of the source.</summary>
        Public Sub AlignElementAttributes(iTarget As XmlElement, iSource As XmlElement)
            iTarget.Attributes.RemoveAll()
            For Each lAttr As XmlAttribute In iSource.Attributes
                iTarget.Attributes.Append(CType(iTarget.OwnerDocument.ImportNode(lAttr, True), XmlAttribute))
            Next
        End Sub
        ''' <summary>Replaces the target's children by copies of the source's children.</summary>
        Public Sub AlignChildren(iTarget As XmlElement, iSource As XmlElement)
            removeAllChildren(iTarget)
            For Each lChild As XmlNode In iSource.ChildNodes
                iTarget.AppendChild(iTarget.OwnerDocument.ImportNode(lChild, True))
            Next
        End Sub
        ''' <summary>True when neither node lies inside (or is) the other.</summary>
        Public Function isDistinctSubtreeNodes(iNode1 As XmlNode, iNode2 As XmlNode) As Boolean
            Return Not IsAncestorOrSelf(iNode1, iNode2) AndAlso Not IsAncestorOrSelf(iNode2, iNode1)
        End Function
        Private Function IsAncestorOrSelf(iAncestor As XmlNode, iNode As XmlNode) As Boolean
            Dim lNode As XmlNode = iNode
            While lNode IsNot Nothing
                If lNode Is iAncestor Then Return True
                If TypeOf lNode Is XmlAttribute Then lNode = CType(lNode, XmlAttribute).OwnerElement Else lNode = lNode.ParentNode
            End While
            Return False
        End Function
        Public Function getFirstElementChildNode(iNode As XmlNode) As XmlElement
            If iNode Is Nothing Then Return Nothing
            For Each lChild As XmlNode In iNode.ChildNodes
                If lChild.NodeType = XmlNodeType.Element Then Return CType(lChild, XmlElement)
            Next
            Return Nothing
        End Function
        ''' <summary>Removes all child nodes (attributes stay).</summary>
        Public Sub removeAllChildren(iNode As XmlNode)
            If iNode Is Nothing Then Exit Sub
            While iNode.FirstChild IsNot Nothing
                iNode.RemoveChild(iNode.FirstChild)
            End While
        End Sub
        Public Function isOnlyDigits(iText As String) As Boolean
            If String.IsNullOrEmpty(iText) Then Return False
            For Each lC As Char In iText
                If lC < "0"c OrElse lC > "9"c Then Return False
            Next
            Return True
        End Function
    End Module
    ''' <summary>Stylesheet arguments.</summary>
    Public Class BExXSLTArgumentList
        Inherits XsltArgumentList
        ''' <summary>
        ''' Adds the file as parameter iName: its XML document (a node-set in the stylesheet) when
        ''' the file exists and is XML, else its path as a string.
        ''' </summary>
        Public Sub AddFileParam(iName As String, iFileName As String)
            Dim lValue As Object = iFileName
            Try
                If File.Exists(iFileName) Then
                    Dim lDoc As New XmlDocument
                    lDoc.Load(iFileName)
                    lValue = lDoc.CreateNavigator()
                End If
            Catch ex As XmlException
            End Try
            AddParam(iName, "", lValue)
        End Sub
    End Class
    ''' <summary>A transformation rule: a compiled stylesheet.</summary>
    Public Class XsltRule
        Friend ReadOnly Transform As XslCompiledTransform
        ''' <summary>Compiles the stylesheet file.</summary>
        Friend Sub New(iFileName As String)
            Transform = New XslCompiledTransform()
            Transform.Load(iFileName)
        End Sub
    End Class
End Namespace
