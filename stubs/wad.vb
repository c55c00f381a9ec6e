' Stand-in for com.sap.bi.et.wad (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad
    Public Class Message
        Public Shared Function MsgBox(iText As String, iStyle As MsgBoxStyle, iArg3 As Object) As MsgBoxResult
            Throw New NotImplementedException()
        End Function
        Public Shared Function QuestionYesNo(iText As String, iTitle As String) As MsgBoxResult
            Throw New NotImplementedException()
        End Function
        Public Shared Sub Warning(iArg1 As String, iArg2 As String)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class WADBackendServices
        Public Shared Sub LaunchDisplayHelp(iHelpKey As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
