Imports System.IO
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wiz

''' <summary>
''' The example's main window: keeps the sample web template current and offers one button a job;
''' each job shows what came back in the result box.
''' </summary>
Partial Public Class MainForm
    Inherits Form

    Private ReadOnly pnlJobs As New FlowLayoutPanel With {.Dock = DockStyle.Left, .Width = 740, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = True}
    Private ReadOnly txtResult As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .ReadOnly = True, .Name = "txtResult"}

    Public Sub New()
        Text = "Web template designer – example"
        Size = New Size(1260, 880)
        ' The text box is added before the panel on purpose. WinForms docks controls in reverse
        ' order of the Controls collection, so the panel first takes its 740-pixel strip on the
        ' left and the Fill box then takes what is left.
        Controls.Add(txtResult)
        Controls.Add(pnlJobs)
        AddHandler pnlJobs.Scroll, Sub() pnlJobs.Invalidate(True) ' Mono leaves buttons scrolled into view undrawn
        LoadSample()
        ' These calls set the order of the buttons. They also set each button's Name, btn0, btn1
        ' and so on, because AddJob names a button after the count of buttons already in the
        ' panel.
        AddBuildJobs()
        AddCommandJobs()
        AddTextJobs()
        AddItemJobs()
        AddTemplateJobs()
        AddF4Jobs()
        AddParameterJobs()
    End Sub

    ''' <summary>The sample web template, made the current template.</summary>
    Public Shared Function LoadSample() As WebTemplate
        Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")
        ' The path is built from the application's base directory, not the working directory. The
        ' constructor calls this, so a missing SampleTemplate.xml makes File.ReadAllText throw and
        ' the form is never built.
        lTemplate.SetXMLFromStringDirect(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SampleTemplate.xml")))
        Return lTemplate
    End Function

    ''' <summary>The current template's element found by an XPath (prefix bi).</summary>
    Public Shared Function Find(ByVal iXPath As String) As XmlElement
        ' The bi prefix resolves through BINamespaceManager.xmlnsmgr. No match gives Nothing, and
        ' a match that is not an element (an attribute, for example) makes CType throw. Callers
        ' that dereference the result then fail inside the job, and AddJob shows that as an error.
        Return CType(WebTemplateFactory.CurTemplate.XML.SelectSingleNode(iXPath, com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr), XmlElement)
    End Function

    Public Sub AddJob(ByVal iCaption As String, ByVal iJob As Func(Of String))
        Dim lButton As New Button With {.Text = iCaption, .Width = 230, .Height = 28, .Name = "btn" & pnlJobs.Controls.Count}
        AddHandler lButton.Click, Sub()
                                      ' The job runs only when the button is clicked, not when it
                                      ' is added. Any exception it throws is shown as text in the
                                      ' result box, so one failing job leaves the window usable.
                                      Try
                                          ShowResult(iJob())
                                      Catch ex As Exception
                                          ShowResult("Error: " & ex.ToString())
                                      End Try
                                  End Sub
        pnlJobs.Controls.Add(lButton)
    End Sub

    Public Sub ShowResult(ByVal iText As String)
        ' Line ends are made CRLF so the multiline box breaks lines. Every LF first becomes CRLF,
        ' which turns an existing CRLF into CR CR LF, and the second Replace folds that back. For
        ' example, "a\r\nb\nc" becomes "a\r\r\nb\r\nc" and then "a\r\nb\r\nc". A lone CR is left
        ' as it is.
        txtResult.Text = If(iText, "(Nothing)").Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
    End Sub

    Public Shared Function Descendants(ByVal iControl As Control) As IEnumerable(Of Control)
        ' The walk is recursive and depth-first: each child comes right before its own
        ' descendants, so the order is the order of a pre-order walk. Nothing is enumerated until
        ' the caller iterates.
        Return iControl.Controls.Cast(Of Control)().SelectMany(Function(c) (New Control() {c}).Concat(Descendants(c)))
    End Function

    ''' <summary>J8, J9, J12.</summary>
    Private Sub AddBuildJobs()
        AddJob("J8 Script of SCRIPT_ITEM_1", Function()
                                                 Dim lParam As XmlElement = Find("//bi:item[@name='SCRIPT_ITEM_1']/bi:param[@name='SCRIPT']")
                                                 ' The result shows lParam.OuterXml after the dialog
                                                 ' returns, so whatever the dialog left in that
                                                 ' element is what appears.
                                                 Dim lOK As Boolean = WADdlgEscaped.Run(lParam.OwnerDocument, lParam, CType(lParam.ParentNode, XmlElement), Me)
                                                 Return lOK & vbCrLf & lParam.OuterXml
                                             End Function)
        AddJob("J9 Function name of a button", Function()
                                                   ' The XPath has no item filter, so it takes the
                                                   ' first SCRIPT_FUNCTION parameter in document order.
                                                   Dim lParam As XmlElement = Find("//bi:param[@name='SCRIPT_FUNCTION']")
                                                   Dim lOK As Boolean = WADdlgFunctionName.Run(lParam.OwnerDocument, lParam, CType(lParam.ParentNode, XmlElement), Me)
                                                   Return lOK & vbCrLf & lParam.OuterXml
                                               End Function)
        AddJob("J12 Data provider choice", Function()
                                               Using lDialog As New WADdlgPatternDPChoice
                                                   Dim lResult As String = lDialog.ShowDialog(Me).ToString()
                                                   ' The radio buttons are read before Using disposes
                                                   ' the dialog. The result starts with the
                                                   ' DialogResult name, for example "OK", followed by
                                                   ' one "(x) " or "( ) " line per radio button in
                                                   ' Descendants order.
                                                   For Each lChoice As RadioButton In Descendants(lDialog).OfType(Of RadioButton)()
                                                       lResult &= vbCrLf & If(lChoice.Checked, "(x) ", "( ) ") & lChoice.Text
                                                   Next
                                                   Return lResult
                                               End Using
                                           End Function)
    End Sub
End Class
