' Stand-in for com.sap.bi.et.wad.prop3 (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.prop3
    Public Class WADctlPropertiesTable
        Inherits Global.System.Windows.Forms.UserControl
        Public Sub SetGroupFilter(iInclude As String(), iExclude As String())
            Throw New NotImplementedException()
        End Sub
        Public Sub SetRefresh(iOn As Boolean)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetRootParameter(iRoot As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance, iArg2 As Integer, iArg3 As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub ClearScreen()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class WADctlTSDDComboBox
        Inherits Global.System.Windows.Forms.ComboBox
        Public Sub CommitValue()
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
