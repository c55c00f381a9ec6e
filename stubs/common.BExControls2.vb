' Stand-in for com.sap.bi.et.common.BExControls2 (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExControls2
    Public Class BExComboItem
        Public Sub New()
        End Sub
        Public Sub New(iKey As String, iText As String, iImage As Global.System.Drawing.Image, iSelectedImage As Global.System.Drawing.Image, iIndent As Integer)
        End Sub
        Public ReadOnly Property Key As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
