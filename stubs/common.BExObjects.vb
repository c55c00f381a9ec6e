' Stand-in for com.sap.bi.et.common.BExObjects (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExObjects
    Public Class BExObjectConversions
        Public Shared Function ObjTypeString2ObjectType(iTypeString As String) As Global.com.sap.bi.et.common.BExObjects.BExObjectType
            Throw New NotImplementedException()
        End Function
        Public Shared Function ObjType2ObjTypeString(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType) As String
            Throw New NotImplementedException()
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
