' Stand-in for the designer's message boxes and help (com.sap.bi.et.wad).
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Windows.Forms

Namespace com.sap.bi.et.wad
    ''' <summary>The designer's message boxes.</summary>
    Public Class Message
        Private Const cCaption As String = "Designer"

        Public Shared Function MsgBox(iText As String, iStyle As MsgBoxStyle, iArg3 As Object) As MsgBoxResult
            Dim lButtons As MessageBoxButtons = CType(iStyle And 7, MessageBoxButtons)
            Dim lIcon As MessageBoxIcon = CType(iStyle And 112, MessageBoxIcon)
            Dim lDefault As MessageBoxDefaultButton = CType(iStyle And 768, MessageBoxDefaultButton)
            ' both enums number OK, Cancel, Abort, Retry, Ignore, Yes, No alike
            Return CType(CInt(MessageBox.Show(Owner(), iText, cCaption, lButtons, lIcon, lDefault)), MsgBoxResult)
        End Function
        Public Shared Function QuestionYesNo(iText As String, iTitle As String) As MsgBoxResult
            Dim lResult As DialogResult = MessageBox.Show(Owner(), iText, iTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Return If(lResult = DialogResult.Yes, MsgBoxResult.Yes, MsgBoxResult.No)
        End Function
        ''' <summary>A warning (title, text); a text key in the title slot (e.g. "A40") gives the standard title.</summary>
        Public Shared Sub Warning(iTitle As String, iText As String)
            Dim lTitle As String = iTitle
            If IsTextKey(iTitle) Then lTitle = wadconst.WADR3Text.WADText(iTitle, "Warning")
            MessageBox.Show(Owner(), iText, lTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub
        Private Shared Function IsTextKey(iText As String) As Boolean
            If String.IsNullOrEmpty(iText) OrElse iText.Length > 3 Then Return False
            For Each c As Char In iText
                If Not Char.IsLetterOrDigit(c) Then Return False
            Next
            Return True
        End Function
        Private Shared Function Owner() As IWin32Window
            Return Form.ActiveForm
        End Function
    End Class
    Public Class WADBackendServices
        ''' <summary>Help for the key: there is no help portal offline, so it says so (and traces the key).</summary>
        Public Shared Sub LaunchDisplayHelp(iHelpKey As String)
            Diagnostics.Trace.WriteLine("help requested: " & iHelpKey, "Help")
            MessageBox.Show(Form.ActiveForm, "No online help is available here (help document " & iHelpKey & ").", wadconst.WADR3Text.cHELP, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub
    End Class
End Namespace
