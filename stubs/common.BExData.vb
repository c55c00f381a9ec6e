' Stand-in for com.sap.bi.et.common.BExData (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExData
    Public Class BExCommonData
        Public Shared Function SelectSingleRow(iTable As Global.System.Data.DataTable, iFilter As String) As Global.System.Data.DataRow
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
