' Plain stand-in for the designer's image select box (com.sap.bi.et.wad.WADStyleSheetServices).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADStyleSheetServices
    Public Class WADImgSelectBox
        Inherits Global.System.Windows.Forms.Control
    End Class
End Namespace
