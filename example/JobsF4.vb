' The example's buttons for J13, J14, J15, J16 and J20.
Imports System.Reflection
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.F4Service
Imports com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.RTFIntellisense
Imports com.sap.bi.et.wad.wiz

Partial Public Class MainForm
    ''' <summary>The text keys and the F4SERVICE codes (of a column element) the designer asks the factory for.</summary>
    Public Shared ReadOnly F4Keys As String() = {"F4:OD:QU", "F4:OD:QV", "F4:COMMAND", "F4:PARAM", "F4COMMANDATTRIBUTE", "F4XMLEDITATTRIBUTE", "F4TEXTATTRIBUTE", "F4:UNKNOWN"}
    ''' <summary>
    ''' J13 wraps these codes one by one in a column element through F4Column, so the factory is
    ''' asked the way the property grid asks. Several of them also appear in F4Keys as plain string
    ''' keys.
    ''' </summary>
    Public Shared ReadOnly F4Codes As String() = {"F4:DP", "F4:BTMP", "F4:BITM", "F4:PLSE", "F4:PLSQ", "F4:DESC", "F4:DP:CHAR", "F4:BITM:PROP:VALUE", "F4:BITM:PROP:CHILD", "F4:OD:QU", "F4:OD:QV", "F4:COMMAND", "F4:PARAM", "F4:UNKNOWN"}
    Public Shared ReadOnly RichTextRequests As String() = {"biwad://OD:QU", "biwad://OD:QV", "biwad://OpenDialogDPInfoProvider", "biwad://OpenDialogDPQuery", "biwad://OpenDialogDPQueryView", "biwad://OD:IP", "biwad://OD:FI", "biwad://OD:WT", "biwad://OD:IL", "biwad://OD:PF", "biwad://OD:XY", "http://other"}

    ''' <summary>J13, J14, J15, J16 (through the F4 service factory) and J20.</summary>
    Private Sub AddF4Jobs()
        ' This runs once, while the jobs are added, so it has happened before any job asks
        ' F4DefaultServiceProvider.Instance for a service.
        WADsF4ServiceProviderFactory.Init()
        ' The job builds one line per lookup: first every string key, then a column element per
        ' code, then a real bi:param element of the page (CAPTION). F4ServiceName turns each
        ' answer into its class and wrapped method, or into Nothing when no service came back.
        AddJob("J13 F4 service factory", Function() String.Join(vbCrLf, F4Keys.Select(Function(k) k & " → " & F4ServiceName(F4DefaultServiceProvider.Instance.ObtainF4Service(k))).Concat(
                                                                     F4Codes.Select(Function(c) "column F4SERVICE=" & c & " → " & F4ServiceName(F4DefaultServiceProvider.Instance.ObtainF4Service(F4Column(c))))).Concat(
                                                                     {"element bi:param → " & F4ServiceName(F4DefaultServiceProvider.Instance.ObtainF4Service(Find("//bi:param[@name='CAPTION']")))})))
        ' J14 jobs ask by column element or by string key. Only the data provider job passes a
        ' real old value; the others start from an empty one.
        AddJob("J14 Data provider (F4:DP)", Function() F4Value(F4Column("F4:DP"), DataProviderState()))
        AddJob("J14 Web template (F4:BTMP)", Function() F4Value(F4Column("F4:BTMP"), ""))
        AddJob("J14 Reusable web item (F4:BITM)", Function() F4Value(F4Column("F4:BITM"), ""))
        AddJob("J14 Planning function (F4:PLSE)", Function() F4Value(F4Column("F4:PLSE"), ""))
        AddJob("J14 Planning sequence (F4:PLSQ)", Function() F4Value(F4Column("F4:PLSQ"), ""))
        ' A values service gets an array: the query's value attribute from the data provider and
        ' an empty second entry.
        AddJob("J14 Query and cube (F4:OD:QU)", Function() F4Values("F4:OD:QU", {Find("//bi:data_provider/bi:param/bi:param[@name='QUERY']").GetAttribute("value"), ""}))
        AddJob("J14 Query view (F4:OD:QV)", Function() F4Value("F4:OD:QV", ""))
        AddJob("J15 Description (F4:DESC)", Function() F4Value(F4Column("F4:DESC"), "ZWAD_SALES_TEXTS:001"))
        AddJob("J15 Text attribute", Function() F4Value("F4TEXTATTRIBUTE", Find("//bi:item[@name='ANALYSIS_ITEM_1']//bi:text").OuterXml))
        ' The command is cloned, so the service gets a detached copy alongside the template's
        ' current BI XML.
        AddJob("J15 Command (F4:COMMAND)", Function() F4Values("F4:COMMAND", {WebTemplateFactory.CurTemplate.CurrentBIXML, Find("//bi:command").CloneNode(True)}))
        AddJob("J15 Command attribute", Function() F4Value("F4COMMANDATTRIBUTE", Find("//bi:param[@name='INSTRUCTION']").OuterXml))
        AddJob("J15 XML attribute", Function() F4Value("F4XMLEDITATTRIBUTE", Find("//bi:item[@name='CHART_ITEM_1']").OuterXml))
        AddJob("J16 Item property (escaped item)", Function()
                                                       ' The old value is the chart item's XML without the
                                                       ' bi namespace declaration, HTML-encoded. The next
                                                       ' line cuts off everything up to "new: " (5
                                                       ' characters) and decodes the rest, so "new:
                                                       ' &lt;a/&gt;" shows as <a/>, and "(Nothing)" passes
                                                       ' through unchanged.
                                                       Dim lResult As String = F4Value(F4Column("F4:BITM:PROP:VALUE"), EscapingServices.HTMLEncode(BareXml(Find("//bi:item[@name='CHART_ITEM_1']"))))
                                                       Return lResult & vbCrLf & "new, unescaped: " & EscapingServices.HTMLDecode(lResult.Substring(lResult.IndexOf("new: ") + 5))
                                                   End Function)
        ' String replacement renames both the opening and closing tags of the item and of every
        ' parameter to bi:patternparam before the text is passed as the old value.
        AddJob("J16 Item property child (pattern)", Function() F4Value(F4Column("F4:BITM:PROP:CHILD"), BareXml(Find("//bi:item[@name='BUTTON_GROUP_ITEM_1']")).Replace("bi:item", "bi:patternparam").Replace("bi:param", "bi:patternparam")))
        AddJob("J20 Rich-text value help", AddressOf RichTextValueHelp)
    End Sub

    ''' <summary>A column element of the designer's property grid asking for the F4 service iCode.</summary>
    Public Shared Function F4Column(ByVal iCode As String) As XmlElement
        ' The element lives in a fresh XmlDocument and is never attached anywhere; only its
        ' F4SERVICE attribute carries the request.
        Dim lColumn As XmlElement = New XmlDocument().CreateElement("column")
        lColumn.SetAttribute("F4SERVICE", iCode)
        Return lColumn
    End Function

    ''' <summary>The kind of service and the F4 function it wraps, or Nothing.</summary>
    Public Shared Function F4ServiceName(ByVal iService As Object) As String
        If iService Is Nothing Then Return "Nothing"
        ' Reflection reads the service's non-public instance fields and takes the first one whose
        ' value is a Delegate, so the result reads like F4DialogReturnValueService(SomeMethod). A
        ' service without such a field makes First throw InvalidOperationException.
        Dim lDelegate As [Delegate] = iService.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Select(Function(f) TryCast(f.GetValue(iService), [Delegate])).First(Function(d) d IsNot Nothing)
        Return iService.GetType().Name & "(" & lDelegate.Method.Name & ")"
    End Function

    ''' <summary>The data provider's initial state as TYPE:NAME.</summary>
    Private Function DataProviderState() As String
        Dim lState As XmlElement = Find("//bi:data_provider[@name='DP_1']/bi:param[@name='INITIAL_STATE']")
        ' The first child must be an element, otherwise CType throws. For example, a state value
        ' QUERY whose first child has value Q1 gives QUERY:Q1.
        Return lState.GetAttribute("value") & ":" & CType(lState.FirstChild, XmlElement).GetAttribute("value")
    End Function

    ''' <summary>The element's XML without the declaration of the bi namespace.</summary>
    Private Shared Function BareXml(ByVal iElement As XmlElement) As String
        ' This is plain text removal: it only drops the declaration when it appears exactly in
        ' this form, with this prefix and double quotes.
        Return iElement.OuterXml.Replace(" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""", "")
    End Function

    Private Function F4Value(ByVal iKey As Object, ByVal iOld As String) As String
        ' The key must yield a single-value dialog service. A key with no service, or with a
        ' service of another kind, ends in an exception instead of a message.
        Dim lService As F4DialogReturnValueService = CType(F4DefaultServiceProvider.Instance.ObtainF4Service(iKey), F4DialogReturnValueService)
        Return "old: " & iOld & vbCrLf & "new: " & If(lService.Invoke(iOld, Me), "(Nothing)")
    End Function

    Private Function F4Values(ByVal iKey As String, ByVal iOld As Object()) As String
        Dim lService As F4DialogReturnValuesService = CType(F4DefaultServiceProvider.Instance.ObtainF4Service(iKey), F4DialogReturnValuesService)
        Dim lNew As Object() = lService.Invoke(iOld, Me)
        If lNew Is Nothing Then Return "new: (Nothing)"
        ' Node entries print as their OuterXml and other entries through CStr. Entries after the
        ' first go on new lines indented by five spaces, the width of "new: ", so they line up.
        Return "new: " & String.Join(vbCrLf & "     ", lNew.Select(Function(v) If(TypeOf v Is XmlNode, CType(v, XmlNode).OuterXml, CStr(v))))
    End Function

    ''' <summary>J20: the user picks (or types) a biwad:// request; the rich-text editor raises it.</summary>
    Private Function RichTextValueHelp() As String
        Dim lRequest As String
        Using lDialog As New Form With {.Text = "Extended value help request", .ClientSize = New Size(420, 100), .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent}
            Dim lblRequest As New Label With {.Text = "Request of the rich-text editor (pick or type a biwad:// URN):", .Location = New Point(10, 10), .AutoSize = True}
            Dim cmbRequest As New ComboBox With {.Name = "cmbRequest", .Location = New Point(10, 32), .Width = 400}
            cmbRequest.Items.AddRange(RichTextRequests)
            cmbRequest.SelectedIndex = 0
            Dim btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(250, 65), .DialogResult = DialogResult.OK}
            Dim btnCancel As New Button With {.Name = "btnCancel", .Text = "Cancel", .Location = New Point(335, 65), .DialogResult = DialogResult.Cancel}
            lDialog.Controls.AddRange(New Control() {lblRequest, cmbRequest, btnOK, btnCancel})
            lDialog.AcceptButton = btnOK
            lDialog.CancelButton = btnCancel
            If lDialog.ShowDialog(Me) <> DialogResult.OK Then Return "(no request)"
            ' Text is read rather than SelectedItem, so a typed URN that is not in the list is
            ' used too. It is read before the Using block disposes the dialog.
            lRequest = cmbRequest.Text
        End Using
        Return RaiseRichTextRequest(lRequest)
    End Function

    ''' <summary>Raises the editor's extended value help for iURN; the answer.</summary>
    Public Shared Function RaiseRichTextRequest(ByVal iURN As String) As String
        WADsRTFF4Services.starter = True
        Dim lArgs As New WADISDropDown.ProvideExtendedValueHelpEventArgs(iURN)
        ' The event is raised with no sender, and the answer comes back in lArgs. Its Result and
        ' ResultValues are read afterwards, with (none) when ResultValues is Nothing.
        WADRTFISEditor.RaiseExtendedValueHelp(Nothing, lArgs)
        Return iURN & vbCrLf & "Result: " & lArgs.Result.ToString() & vbCrLf & "ResultValues: " & If(lArgs.ResultValues Is Nothing, "(none)", String.Join(" | ", lArgs.ResultValues))
    End Function
End Class
