' Stand-in for com.sap.bi.et.wad.WADSnapShots (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADSnapShots
    Public Class Inferred_UDSnapshot
    End Class
    Public Class UDConst
        Public Shared ReadOnly Property cInputAllocation As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class UDController
        Public Sub New()
        End Sub
        Public Shared Function MakeNewSnapshot(iTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate, iKind As String, iDescription As String) As Global.com.sap.bi.et.wad.WADSnapShots.Inferred_UDSnapshot
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
