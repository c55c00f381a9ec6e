' Plain stand-in for the rich-text editor's extended value-help event (com.sap.bi.et.wad.RTFIntellisense).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.RTFIntellisense
    Public Class WADISDropDown
        ''' <summary>
        ''' A request of the rich-text editor for extended value help: the handler reads the
        ''' biwad:// URN and answers Result (OK with ResultValues {id, name}, or Cancel).
        ''' </summary>
        Public Class ProvideExtendedValueHelpEventArgs
            Inherits EventArgs
            Private ReadOnly mURN As String
            Private mResult As Global.System.Windows.Forms.DialogResult = Global.System.Windows.Forms.DialogResult.None
            Private mResultValues As String()
            Public Sub New(iURN As String)
                mURN = iURN
            End Sub
            Public ReadOnly Property URN As String
                Get
                    Return mURN
                End Get
            End Property
            Public Property Result As Global.System.Windows.Forms.DialogResult
                Get
                    Return mResult
                End Get
                Set(value As Global.System.Windows.Forms.DialogResult)
                    mResult = value
                End Set
            End Property
            Public Property ResultValues As String()
                Get
                    Return mResultValues
                End Get
                Set(value As String())
                    mResultValues = value
                End Set
            End Property
        End Class
    End Class
    Public Class WADRTFISEditor
        Public Shared Event ProvideExtendedValueHelp(iSender As Object, aArgs As Global.com.sap.bi.et.wad.RTFIntellisense.WADISDropDown.ProvideExtendedValueHelpEventArgs)
        ' What the editor does when its user asks for extended value help.
        Public Shared Sub RaiseExtendedValueHelp(iSender As Object, aArgs As Global.com.sap.bi.et.wad.RTFIntellisense.WADISDropDown.ProvideExtendedValueHelpEventArgs)
            RaiseEvent ProvideExtendedValueHelp(iSender, aArgs)
        End Sub
    End Class
End Namespace
