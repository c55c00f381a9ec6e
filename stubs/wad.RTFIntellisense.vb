' Stand-in for com.sap.bi.et.wad.RTFIntellisense (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.RTFIntellisense
    Public Class WADISDropDown
        Public Class ProvideExtendedValueHelpEventArgs
            Inherits EventArgs
            Public ReadOnly Property URN As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public WriteOnly Property Result As Global.System.Windows.Forms.DialogResult
                Set(value As Global.System.Windows.Forms.DialogResult)
                    Throw New NotImplementedException()
                End Set
            End Property
            Public WriteOnly Property ResultValues As String()
                Set(value As String())
                    Throw New NotImplementedException()
                End Set
            End Property
        End Class
    End Class
    Public Class WADRTFISEditor
        Public Shared Event ProvideExtendedValueHelp(iSender As Object, aArgs As Global.com.sap.bi.et.wad.RTFIntellisense.WADISDropDown.ProvideExtendedValueHelpEventArgs)
    End Class
End Namespace
