' Plain stand-in for the hosted map editor (mapcontrolhost): a small form that edits the item's map customizing.
Imports System
Imports System.Xml
Imports System.Collections

Namespace mapcontrolhost
    Public Class WADHostFactory
        Public Shared Function obtainInterface() As Global.com.sap.bi.et.wad.hosted.IWADHostedForm
            Return New Global.com.sap.bi.et.wad.hosted.WADHostedCustomizingEditor("MAP_CUSTOMIZING", "Map editor")
        End Function
    End Class
End Namespace
