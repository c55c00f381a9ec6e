' Stand-in for the designer's undo snapshots (com.sap.bi.et.wad.WADSnapShots).
' Undo steps: a snapshot keeps the template's document text, its kind and description.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADSnapShots
    Public Class UDSnapshot
        Friend Kind As String
        Friend Description As String
        Friend DocumentText As String
    End Class
    Public Class UDConst
        Public Shared ReadOnly Property cInputAllocation As String
            Get
                Return "INPUT_ALLOCATION"
            End Get
        End Property
    End Class
    Public Class UDController
        ''' <summary>The steps stored through the templates of the factory that uses this controller.</summary>
        Friend ReadOnly Steps As New Generic.List(Of UDSnapshot)
        Public Sub New()
        End Sub
        Public Shared Function MakeNewSnapshot(iTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate, iKind As String, iDescription As String) As Global.com.sap.bi.et.wad.WADSnapShots.UDSnapshot
            Dim lSnap As New UDSnapshot
            lSnap.Kind = iKind
            lSnap.Description = iDescription
            lSnap.DocumentText = iTemplate.XML.OuterXml
            Return lSnap
        End Function
    End Class
End Namespace
