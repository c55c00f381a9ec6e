' Stand-in for the backend object types and their codes (com.sap.bi.et.common.BExObjects).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExObjects
    ''' <summary>Object type ↔ its type code (QU query, QV query view, IP infoprovider, FI filter, PCQV, WT web template, IL reusable item, PF planning function, PS planning sequence).</summary>
    Public Class BExObjectConversions
        ' code written for each type first, then the other codes read as the same type
        Private Shared ReadOnly smCodes As Object(,) = {
            {"QU", BExObjectType.Query}, {"QV", BExObjectType.QueryView}, {"IP", BExObjectType.InfoProvider},
            {"FI", BExObjectType.Filter}, {"PCQV", BExObjectType.PCQV}, {"WT", BExObjectType.WebTemplate},
            {"IL", BExObjectType.WebLibItem}, {"PF", BExObjectType.PlanningFunction}, {"PS", BExObjectType.PlanningSequence},
            {"QUERY", BExObjectType.Query}, {"ELEM", BExObjectType.Query}, {"VIEW", BExObjectType.QueryView}, {"QUERYVIEW", BExObjectType.QueryView},
            {"CUBE", BExObjectType.InfoProvider}, {"INFOPROVIDER", BExObjectType.InfoProvider}, {"FILTER", BExObjectType.Filter},
            {"TPL", BExObjectType.WebTemplate}, {"TEMPLATE", BExObjectType.WebTemplate},
            {"ITEM", BExObjectType.WebLibItem}, {"BITM", BExObjectType.WebLibItem},
            {"PLSE", BExObjectType.PlanningFunction}, {"PLSQ", BExObjectType.PlanningSequence}}

        ''' <summary>The type of a code; an unknown code throws an ArgumentException.</summary>
        Public Shared Function ObjTypeString2ObjectType(iTypeString As String) As Global.com.sap.bi.et.common.BExObjects.BExObjectType
            Dim lCode As String = If(iTypeString, "").Trim().ToUpperInvariant()
            For i As Integer = 0 To smCodes.GetLength(0) - 1
                If CStr(smCodes(i, 0)) = lCode Then Return CType(smCodes(i, 1), BExObjectType)
            Next
            Throw New ArgumentException("Unknown object type code: " & iTypeString, "iTypeString")
        End Function
        Public Shared Function ObjType2ObjTypeString(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType) As String
            For i As Integer = 0 To smCodes.GetLength(0) - 1
                If CType(smCodes(i, 1), BExObjectType) = iType Then Return CStr(smCodes(i, 0))
            Next
            Throw New ArgumentException("Unknown object type: " & iType.ToString(), "iType")
        End Function
    End Class
    Public Enum BExObjectType
        Query
        QueryView
        InfoProvider
        Filter
        PCQV
        WebTemplate
        WebLibItem
        PlanningFunction
        PlanningSequence
    End Enum
End Namespace
