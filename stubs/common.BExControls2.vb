' Stand-in for the designer's combo items (com.sap.bi.et.common.BExControls2).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExControls2
    ''' <summary>An entry of a combo box: key, text (what the box shows), images and indent.</summary>
    Public Class BExComboItem
        Private mKey As String = ""
        Private mText As String = ""
        Private mImage As Global.System.Drawing.Image
        Private mSelectedImage As Global.System.Drawing.Image
        Private mIndent As Integer

        Public Sub New()
        End Sub
        Public Sub New(iKey As String, iText As String, iImage As Global.System.Drawing.Image, iSelectedImage As Global.System.Drawing.Image, iIndent As Integer)
            mKey = If(iKey, "")
            mText = If(iText, "")
            mImage = iImage
            mSelectedImage = iSelectedImage
            mIndent = iIndent
        End Sub
        Public ReadOnly Property Key As String
            Get
                Return mKey
            End Get
        End Property
        Friend ReadOnly Property Text As String
            Get
                Return mText
            End Get
        End Property
        Friend ReadOnly Property Image As Global.System.Drawing.Image
            Get
                Return mImage
            End Get
        End Property
        Friend ReadOnly Property SelectedImage As Global.System.Drawing.Image
            Get
                Return mSelectedImage
            End Get
        End Property
        Friend ReadOnly Property Indent As Integer
            Get
                Return mIndent
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return mText
        End Function
    End Class
End Namespace
