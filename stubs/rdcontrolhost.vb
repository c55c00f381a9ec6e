' Plain stand-in for the hosted report editor (rdcontrolhost): a small form that edits the item's report customizing.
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
