' Stand-in for com.sap.bi.et.common.BExTypeConversions (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExTypeConversions
    Public Class ColorConversion
        Public Shared Function ParseColor(iColor As String) As Global.System.Drawing.Color
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
