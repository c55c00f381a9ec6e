' Stand-in for the results of the designer's open dialog (com.sap.bi.et.common.BExOpenSaveServices).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExOpenSaveServices
    ''' <summary>The object chosen in an open dialog: its type and technical name.</summary>
    Public Class OSObjectInfo
        Private ReadOnly mType As Global.com.sap.bi.et.common.BExObjects.BExObjectType
        Private ReadOnly mTechName As String

        Public Sub New(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType, iTechName As String)
            mType = iType
            mTechName = iTechName
        End Sub
        Public ReadOnly Property ObjType As Global.com.sap.bi.et.common.BExObjects.BExObjectType
            Get
                Return mType
            End Get
        End Property
        Public ReadOnly Property ObjTechName As String
            Get
                Return mTechName
            End Get
        End Property
    End Class
    ''' <summary>What an open dialog returns.</summary>
    Public Class OSOpenResult
        Private ReadOnly mInfo As OSObjectInfo

        Public Sub New(iInfo As OSObjectInfo)
            mInfo = iInfo
        End Sub
        Public ReadOnly Property SelectedObjectInfo As Global.com.sap.bi.et.common.BExOpenSaveServices.OSObjectInfo
            Get
                Return mInfo
            End Get
        End Property
    End Class
End Namespace
