' Stand-in for rdcontrolhost (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace rdcontrolhost
    Public Class WADHostFactory
        Public Shared Function obtainInterface() As Global.com.sap.bi.et.wad.hosted.IWADHostedForm
            Return New Global.com.sap.bi.et.wad.hosted.WADHostedCustomizingEditor("REPORT_CUSTOMIZING", "Report editor")
        End Function
    End Class
End Namespace
