' Stand-in for the designer's tag list file (com.sap.bi.et.wad.WADComponentModel).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADComponentModel
    Public Class TagListFile
        ''' <summary>
        ''' The tag list: the page's BI tags with the label the compact command form gives them
        ''' (data/rules/TagList.xml).
        ''' </summary>
        Public Shared ReadOnly Property TagListFileLocation As String
            Get
                Return StubData.DataPath("rules", "TagList.xml")
            End Get
        End Property
    End Class
End Namespace
