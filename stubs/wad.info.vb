' Stand-in for the backend's release information (com.sap.bi.et.wad.info), read from the backend replacement's catalog.
' The backend's release level comes from the backend replacement's catalog (stubs/data/backend).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.info
    Public Class Backend
        Public Shared ReadOnly Property isMinimumSP10 As Boolean
            Get
                Return BackendData.ReleaseLevel() >= 10
            End Get
        End Property
        Public Shared ReadOnly Property isMinimumSP12 As Boolean
            Get
                Return BackendData.ReleaseLevel() >= 12
            End Get
        End Property
        Public Shared ReadOnly Property isMinimumSP13 As Boolean
            Get
                Return BackendData.ReleaseLevel() >= 13
            End Get
        End Property
    End Class
End Namespace
