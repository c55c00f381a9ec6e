' Stand-in for com.sap.bi.et.common.BExOpenSaveServices (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExOpenSaveServices
    Public Class Inferred_OSObjectInfo
        Public ReadOnly Property ObjType As Global.com.sap.bi.et.common.BExObjects.BExObjectType
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property ObjTechName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class OSOpenResult
        Public ReadOnly Property SelectedObjectInfo As Global.com.sap.bi.et.common.BExOpenSaveServices.Inferred_OSObjectInfo
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
