' The example's buttons for J6 and J7.
Imports com.sap.bi.et.wad.wiz

Partial Public Class MainForm
    ' The string forms edit the string their last run returned.
    Private mTextString As String = "<bi:text xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" localkey=""TXT_TITLE"" />"
    Private mURIString As String = "http://www.example.com/"

    Private Sub AddTextJobs()
        AddJob("J6 Text of ANALYSIS_ITEM_1 caption", Function() EditParam(Function(p) WADdlgBIText.Run(p.OwnerDocument, Nothing, p, Me), "//bi:item[@name='ANALYSIS_ITEM_1']/bi:param[@name='CAPTION']"))
        AddJob("J6 Text of a string", Function()
                                          Dim lBefore = com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage
                                          Dim lOK As Boolean = WADdlgBIText.Run(Nothing, mTextString, Me)
                                          Return lOK & vbCrLf & mTextString & StatusLine(lBefore)
                                      End Function)
        AddJob("J7 URI of LINK_ITEM_1 URL", Function() EditParam(Function(p) WADdlgBIURN.Run(p.OwnerDocument, Nothing, p, Me), "//bi:item[@name='LINK_ITEM_1']/bi:param[@name='URL']"))
        AddJob("J7 URI of a string", Function()
                                         Dim lOK As Boolean = WADdlgBIURN.Run(Nothing, mURIString, Me)
                                         Return lOK & vbCrLf & mURIString
                                     End Function)
    End Sub

    ''' <summary>Runs the dialog on the parameter (the parameter is the parent of the text); shows the parameter and the page's texts.</summary>
    Private Function EditParam(ByVal iDialog As Func(Of XmlElement, Boolean), ByVal iXPath As String) As String
        Dim lParam As XmlElement = Find(iXPath)
        Dim lBefore = com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage
        Dim lOK As Boolean = iDialog(lParam)
        Dim lTexts As XmlNode = Find("/bi:bisp/bi:localtexts")
        Return lOK & vbCrLf & IndentString(lParam.ParentNode) & vbCrLf & IndentString(lTexts) & StatusLine(lBefore)
    End Function


    ''' <summary>The status bar's message when the job set one.</summary>
    Private Shared Function StatusLine(ByVal iBefore As Object) As String
        Dim lMsg = com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage
        Return If(lMsg Is Nothing OrElse lMsg Is iBefore, "", vbCrLf & "Status bar: " & lMsg.MsgDisplayText)
    End Function
End Class
