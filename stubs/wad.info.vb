' Stand-in for com.sap.bi.et.wad.info (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.info
    Public Class Backend
        Public Shared ReadOnly Property isMinimumSP10 As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property isMinimumSP12 As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property isMinimumSP13 As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
