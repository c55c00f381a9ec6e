' Stand-in for the designer's data helpers (com.sap.bi.et.common.BExData).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExData
    Public Class BExCommonData
        ''' <summary>The first row the filter expression selects, or Nothing.</summary>
        Public Shared Function SelectSingleRow(iTable As Global.System.Data.DataTable, iFilter As String) As Global.System.Data.DataRow
            If iTable Is Nothing Then Return Nothing
            Dim lRows As Global.System.Data.DataRow() = iTable.Select(iFilter)
            If lRows.Length = 0 Then Return Nothing
            Return lRows(0)
        End Function
    End Class
End Namespace
