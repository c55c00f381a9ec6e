' Stand-in for com.sap.bi.et.wad.WADStyleSheetServices (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADStyleSheetServices
    Public Class WADImgSelectBox
        Inherits Global.System.Windows.Forms.Control
    End Class
End Namespace
