' Stand-in for com.sap.bi.et.wad.controllib (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.controllib
    Public Class WADsLargeData
        Public Shared Sub extractLargeData(iNode As XmlNode)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub injectLargeData(iNode As XmlNode)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
