' Stand-in for com.sap.bi.et.wad.WADComponentModel (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADComponentModel
    Public Class TagListFile
        Public Shared ReadOnly Property TagListFileLocation As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
