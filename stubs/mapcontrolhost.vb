' Stand-in for mapcontrolhost (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace mapcontrolhost
    Public Class WADHostFactory
        Public Shared Function obtainInterface() As Global.com.sap.bi.et.wad.hosted.IWADHostedForm
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
