' Plain stand-in for the hosted chart editor (chartcontrolhost): a small form that edits the item's chart customizing.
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
