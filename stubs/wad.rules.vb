' Stand-in for com.sap.bi.et.wad.rules (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.rules
    Public Class Command2Javascript
        Public Shared ReadOnly Property Rule As Global.com.sap.bi.et.common.BExXMLServices.Inferred_XsltRule
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class Generic2Compact
        Public Shared ReadOnly Property Rule As Global.com.sap.bi.et.common.BExXMLServices.Inferred_XsltRule
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
