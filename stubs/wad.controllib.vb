' Working replacement for the designer's large-value handling (com.sap.bi.et.wad.controllib).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.controllib
    ''' <summary>
    ''' Large parameter values (more than cLargeSize characters, e.g. long scripts or chart
    ''' customizing) are kept apart from the editable parameters: extracted, the value of a
    ''' bi:param sits in its "largedata" attribute instead of "value"; injected, it is back in
    ''' "value". Both act on the node (a document: all of it) and everything below it, and
    ''' extract followed by inject gives the original back.
    ''' </summary>
    Public Class WADsLargeData
        Private Const cLargeSize As Integer = 4096
        Private Const cApart As String = "largedata"

        Private Shared Function Params(iNode As XmlNode) As ArrayList
            Dim lList As New ArrayList
            If TypeOf iNode Is XmlDocument Then iNode = CType(iNode, XmlDocument).DocumentElement
            Dim lEl As XmlElement = TryCast(iNode, XmlElement)
            If lEl Is Nothing Then Return lList
            If lEl.LocalName = "param" AndAlso lEl.NamespaceURI = Global.com.sap.bi.et.wad.WADServices.BIXml.NS Then lList.Add(lEl)
            For Each lP As XmlElement In lEl.GetElementsByTagName("param", Global.com.sap.bi.et.wad.WADServices.BIXml.NS)
                lList.Add(lP)
            Next
            Return lList
        End Function

        ''' <summary>Renames an attribute in place (its position among the attributes stays).</summary>
        Private Shared Sub MoveAttribute(iEl As XmlElement, iFrom As String, iTo As String)
            Dim lOld As XmlAttribute = iEl.GetAttributeNode(iFrom)
            Dim lNew As XmlAttribute = iEl.OwnerDocument.CreateAttribute(iTo)
            lNew.Value = lOld.Value
            iEl.Attributes.InsertBefore(lNew, lOld)
            iEl.Attributes.Remove(lOld)
        End Sub

        Public Shared Sub extractLargeData(iNode As XmlNode)
            For Each lP As XmlElement In Params(iNode)
                If lP.HasAttribute("value") AndAlso lP.GetAttribute("value").Length > cLargeSize Then MoveAttribute(lP, "value", cApart)
            Next
        End Sub
        ''' <summary>Puts the values kept apart back; a value set meanwhile wins over the kept one.</summary>
        Public Shared Sub injectLargeData(iNode As XmlNode)
            For Each lP As XmlElement In Params(iNode)
                If Not lP.HasAttribute(cApart) Then Continue For
                If lP.HasAttribute("value") Then lP.RemoveAttribute(cApart) Else MoveAttribute(lP, cApart, "value")
            Next
        End Sub
    End Class
End Namespace
