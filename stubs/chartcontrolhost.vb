' Stand-in for chartcontrolhost (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace chartcontrolhost
    Public Class WADChartControlHost
        Public Shared Function obtainInterface() As Global.com.sap.bi.et.wad.hosted.IWADHostedForm
            Return New Global.com.sap.bi.et.wad.hosted.WADHostedCustomizingEditor("CHART_CUSTOMIZING", "Chart editor")
        End Function
    End Class
End Namespace
