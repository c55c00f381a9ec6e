Imports com.sap.bi.et.wad.wiz
Imports WADExample

''' <summary>J8 (script), J9 (function name), J12 (data provider choice).</summary>
Public Class BuildJobsTests
    ''' <summary>
    ''' The handler runs while the modal escaped-text dialog is open. It records the shown script
    ''' before overwriting it, so the test checks two things: txtContent is filled from the SCRIPT
    ''' parameter's value, and OK writes the new text back to the value attribute.
    ''' </summary>
    <Fact>
    Public Sub J8_ScriptEditedAndWrittenOnOK()
        MainForm.LoadSample()
        Dim lParam As XmlElement = MainForm.Find("//bi:item[@name='SCRIPT_ITEM_1']/bi:param[@name='SCRIPT']")
        Dim lShown As String = Nothing
        Dim lOK = New DialogScript().On(Of WADdlgEscaped)(
            Sub(f)
                Dim lBox = DialogScript.Ctl(Of TextBox)(f, "txtContent")
                lShown = lBox.Text
                lBox.Text = "function greet(){ }"
                DialogScript.Click(f, "btnOK")
            End Sub).Run(Function() WADdlgEscaped.Run(lParam.OwnerDocument, lParam, CType(lParam.ParentNode, XmlElement), Nothing))
        Assert.True(lOK)
        Assert.Contains("function showAlert()", lShown)
        Assert.Equal("function greet(){ }", lParam.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J9_FunctionNamesOfThePageListedAndChosenOneWritten()
        MainForm.LoadSample()
        Dim lParam As XmlElement = MainForm.Find("//bi:param[@name='SCRIPT_FUNCTION']")
        Dim lListed As String() = Nothing
        Dim lOK = New DialogScript().On(Of WADdlgFunctionName)(
            Sub(f)
                Dim lCombo = DialogScript.Ctl(Of ComboBox)(f, "ddSelectFunction")
                lListed = lCombo.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
                ' The combo is expected to list the sample script's function names in order,
                ' showAlert then applyRegion, so index 1 selects applyRegion, the value the
                ' parameter must hold after OK.
                lCombo.SelectedIndex = 1
                DialogScript.Click(f, "btnOK")
            End Sub).Run(Function() WADdlgFunctionName.Run(lParam.OwnerDocument, lParam, CType(lParam.ParentNode, XmlElement), Nothing))
        Assert.True(lOK)
        Assert.Equal({"showAlert", "applyRegion"}, lListed)
        Assert.Equal("applyRegion", lParam.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J9_NoScriptItemsDisablesTheListAndCancelKeepsTheValue()
        MainForm.LoadSample()
        Dim lScript As XmlElement = MainForm.Find("//bi:item[@type='SCRIPT_ITEM']")
        ' Removing the only script item before the dialog opens leaves no function names to offer,
        ' and Cancel must then keep the sample's value showAlert.
        lScript.ParentNode.RemoveChild(lScript)
        Dim lParam As XmlElement = MainForm.Find("//bi:param[@name='SCRIPT_FUNCTION']")
        Dim lEnabled As Boolean = True
        Dim lOK = New DialogScript().On(Of WADdlgFunctionName)(
            Sub(f)
                lEnabled = DialogScript.Ctl(Of ComboBox)(f, "ddSelectFunction").Enabled
                DialogScript.Click(f, "btnCancel")
            End Sub).Run(Function() WADdlgFunctionName.Run(lParam.OwnerDocument, lParam, CType(lParam.ParentNode, XmlElement), Nothing))
        Assert.False(lOK)
        Assert.False(lEnabled)
        Assert.Equal("showAlert", lParam.GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub J12_DataProviderChoiceOpensWithItsTypes()
        Dim lTexts As New List(Of String)
        Dim lResult = New DialogScript().On(Of WADdlgPatternDPChoice)(
            Sub(f)
                lTexts.AddRange(MainForm.Descendants(f).OfType(Of RadioButton).Select(Function(r) r.Name))
                ' Closing the modal dialog with Close and no button makes ShowDialog return
                ' Cancel. The radio button names are sorted so the check does not depend on the
                ' order of the controls.
                f.Close()
            End Sub).Run(Function() New WADdlgPatternDPChoice().ShowDialog())
        Assert.Equal(DialogResult.Cancel, lResult)
        Assert.Equal({"rbtInfoProvider", "rbtQuery", "rbtQueryView"}, lTexts.OrderBy(Function(s) s).ToArray())
    End Sub
End Class
