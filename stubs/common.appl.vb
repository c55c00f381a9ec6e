' Stand-in for com.sap.bi.et.common.appl (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.appl
    Public Class Handlers
        Public Shared Sub RegisterUnhandledExceptionsHandlers()
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub UnRegisterUnhandledExceptionsHandlers()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class Log
        Public Shared Sub Push(iText As String)
            Throw New NotImplementedException()
        End Sub
        Public Class Debug
            Public Shared Sub Assert(iCondition As Boolean)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Assert(iCondition As Boolean, iMessage As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Assert(iCondition As Boolean, iMessage As String, iDetail As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Fail(iMessage As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Fail(iMessage As String, iDetail As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Exception(iException As Exception)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Exception(iMessage As String, iException As Exception)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Exception(iException As Exception, iArg2 As Object)
                Throw New NotImplementedException()
            End Sub
        End Class
        Public Class Trace
            Public Shared Sub Assert(iCondition As Boolean, iMessage As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Fail(iMessage As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Fail(iMessage As String, iDetail As String)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Exception(iException As Exception)
                Throw New NotImplementedException()
            End Sub
            Public Shared Sub Exception(iException As Exception, iArg2 As Object)
                Throw New NotImplementedException()
            End Sub
        End Class
    End Class
End Namespace
