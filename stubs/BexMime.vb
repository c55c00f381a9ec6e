' Stand-in for BexMime (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace BexMime
    Public Class Browser
        Inherits Global.System.Windows.Forms.Form
        Public WriteOnly Property Path As String
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public ReadOnly Property SelectedImage As BexMime.Services.BExMimeFile
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
