' Stand-in for BexMime.Services (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace BexMime.Services
    Public Class BExMimeFile
        Public Sub DumpImageToFile(iDirectory As String)
            Throw New NotImplementedException()
        End Sub
        Public ReadOnly Property FullMimePath As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
