Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wiz

''' <summary>J1, J2, J3, J22.</summary>
Public Class TemplateTests
    ''' <summary>
    ''' Resolves the h: and bi: prefixes used by the SelectSingleNode calls in these tests.
    ''' </summary>
    Private Shared ReadOnly NS As Xml.XmlNamespaceManager = BINamespaceManager.xmlnsmgr

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It reloads the
    ''' sample and resets both new-template settings so the dialog is shown with no preset type
    ''' name.
    ''' </summary>
    Public Sub New()
        WADExample.MainForm.LoadSample()
        PubSettings.AppSettings.NewTemplateSkipNewDialog = False
        PubSettings.AppSettings.NewTemplateTypeName = ""
    End Sub

    ''' <summary>The tree node of the new-template dialog whose entry has that type name (the tree's tab shown).</summary>
    Private Shared Function Entry(ByVal iForm As Control, ByVal iTypeName As String) As TreeNode
        ' Switches to tab index 1, which shows trvLayouts, before the tree is walked.
        DialogScript.Ctl(Of TabControl)(iForm, "tabObjectsSelection").SelectedIndex = 1
        Dim lAll As New List(Of TreeNode)
        ' The lambda calls itself through the captured variable, collecting nodes depth-first with
        ' each parent before its children.
        Dim lAdd As Action(Of TreeNodeCollection) = Sub(n)
                                                        For Each lNode As TreeNode In n
                                                            lAll.Add(lNode)
                                                            lAdd(lNode.Nodes)
                                                        Next
                                                    End Sub
        lAdd(DialogScript.Ctl(Of TreeView)(iForm, "trvLayouts").Nodes)
        ' Entries end with their type name in square brackets. First throws when no node in the
        ' tree carries that name.
        Return lAll.First(Function(n) n.Text.EndsWith("[" & iTypeName & "]"))
    End Function

    <Fact>
    Public Sub J1_TemplateChosenInTreeIsACopyOfTheStoredTemplate()
        Dim lTemplate = New DialogScript().On(Of WADdlgNewTemplate)(
            Sub(f)
                ' Selecting the tree node and pressing OK makes WADdlgNewTemplate.Run return a
                ' template built from that entry.
                DialogScript.Ctl(Of TreeView)(f, "trvLayouts").SelectedNode = Entry(f, "TPL_TWO_COLUMN")
                DialogScript.Click(f, "btnOK")
            End Sub).Run(Function() WADdlgNewTemplate.Run(Nothing))
        ' The copy is marked new and has an empty TechName, so it is not tied to the stored
        ' template it came from.
        Assert.True(lTemplate.IsNew)
        Assert.Equal("", lTemplate.TechName)
        Assert.Equal("Two-column layout", lTemplate.XML.SelectSingleNode("//h:title", NS).InnerText)
        Assert.NotNull(WebLibItemFactory.FindWebLibItemByTechName("0RWI_SALES_CHART"))
    End Sub

    <Fact>
    Public Sub J1_FirstUseListsEveryShownEntryAsFavourite()
        ' Removes the stored favourites under the current user. False suppresses the exception
        ' when the key does not exist, which makes this a first use.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\WADWizard\WAD\WAD_TMPL", False)
        Dim lListed As String() = Nothing
        Call New DialogScript().On(Of WADdlgNewTemplate)(
            Sub(f)
                ' Sub-item 1 of each favourite row holds the entry's type name.
                lListed = DialogScript.Ctl(Of ListView)(f, "lsvLayouts").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()
                DialogScript.Click(f, "btnCancel")
            End Sub).Run(Function() WADdlgNewTemplate.Run(Nothing))
        ' The list is sorted before comparing, because the test asserts only which entries appear,
        ' not their order.
        Assert.Equal({"BI_BLANK", "PT_CASUAL_USER", "TPL_TWO_COLUMN"}, lListed.OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub J1_BlankTemplateButtonGivesAnEmptyPage()
        Dim lTemplate = New DialogScript().On(Of WADdlgNewTemplate)(Sub(f) DialogScript.Click(f, "btnBlankTemplate")).Run(Function() WADdlgNewTemplate.Run(Nothing))
        Assert.True(lTemplate.IsNew)
        Assert.Equal("", lTemplate.CWTypeName)
        Assert.False(lTemplate.isInitialPattern())
        Assert.Equal(0, lTemplate.XML.SelectSingleNode("//h:body", NS).ChildNodes.Count)
    End Sub

    <Fact>
    Public Sub J1_PatternDoubleClickedGivesItsInitialPatternWithVersion()
        Dim lTemplate = New DialogScript().On(Of WADdlgNewTemplate)(
            Sub(f)
                Dim lTree As TreeView = DialogScript.Ctl(Of TreeView)(f, "trvLayouts")
                lTree.SelectedNode = Entry(f, "PT_CASUAL_USER")
                ' Double-clicking a pattern node finishes the dialog the same way OK does.
                DialogScript.DoubleClick(lTree)
            End Sub).Run(Function() WADdlgNewTemplate.Run(Nothing))
        Assert.Equal("PT_CASUAL_USER", lTemplate.CWTypeName)
        Assert.True(lTemplate.isInitialPattern())
        Assert.Equal("2", lTemplate.XML.SelectSingleNode("//bi:initialpattern/@version", NS).Value)
    End Sub

    <Fact>
    Public Sub J1_SkipSettingSkipsTheDialogOnlyForALegalTypeName()
        PubSettings.AppSettings.NewTemplateSkipNewDialog = True
        PubSettings.AppSettings.NewTemplateTypeName = "PT_CASUAL_USER"
        ' No handler is registered: with skipping on and a legal pattern name, Run must return
        ' without showing a dialog.
        Dim lTemplate = New DialogScript().Run(Function() WADdlgNewTemplate.Run(Nothing))
        Assert.Equal("2", lTemplate.XML.SelectSingleNode("//bi:initialpattern[@type='PT_CASUAL_USER']/@version", NS).Value)

        ' An illegal type name makes Run show the dialog despite the skip setting. Cancel then
        ' answers Nothing.
        PubSettings.AppSettings.NewTemplateTypeName = "NO_SUCH_PATTERN"
        Dim lShown As Boolean = False
        lTemplate = New DialogScript().On(Of WADdlgNewTemplate)(
            Sub(f)
                lShown = True
                DialogScript.Click(f, "btnCancel")
            End Sub).Run(Function() WADdlgNewTemplate.Run(Nothing))
        Assert.True(lShown)
        Assert.Null(lTemplate)
    End Sub

    <Fact>
    Public Sub J2_FavouriteCheckedInTreeIsChosenFromThePanel()
        Dim lFavourites As New List(Of String)
        Call New DialogScript().On(Of WADdlgNewTemplate)(
            Sub(f)
                Dim lNode As TreeNode = Entry(f, "PT_CASUAL_USER")
                ' Clearing and then setting Checked raises the check change even if the node was
                ' already checked, so the entry is added to the favourites.
                lNode.Checked = False
                lNode.Checked = True
                lFavourites.AddRange(DialogScript.Ctl(Of ListView)(f, "lsvLayouts").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                DialogScript.Click(f, "btnCancel")
            End Sub).Run(Function() WADdlgNewTemplate.Run(Nothing))
        Assert.Contains("PT_CASUAL_USER", lFavourites)

        Dim lChosen As WebTemplate = Nothing
        ' The favourites panel is hosted alone in a plain form. Double-clicking a row raises
        ' LayoutChosen, whose template argument is captured in lChosen.
        Call New DialogScript().On(Of Form)(
            Sub(f)
                Dim lList As ListView = DialogScript.Ctl(Of ListView)(f, "lsvLayouts")
                lList.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "PT_CASUAL_USER").Selected = True
                DialogScript.DoubleClick(lList)
                f.Close()
            End Sub).Run(Function()
                             Using lForm As New Form
                                 Dim lPanel As New WADctlSelectFavouriteLayouts With {.Dock = DockStyle.Fill}
                                 AddHandler lPanel.LayoutChosen, Sub(s, t) lChosen = t
                                 lForm.Controls.Add(lPanel)
                                 lPanel.Initialize()
                                 Return lForm.ShowDialog()
                             End Using
                         End Function)
        Assert.Equal("PT_CASUAL_USER", lChosen.CWTypeName)
        Assert.True(lChosen.isInitialPattern())
    End Sub

    ''' <summary>J3 in a window on the template; iUser acts on the wizard. "finished", "aborted" or
    ''' Nothing (window closed by the user action).</summary>
    Private Shared Function RunWizard(ByVal iTemplate As WebTemplate, ByVal iUser As Action(Of WADctlEditViewTemplateWizard)) As String
        ' lResult is set by the Wizard_Finished or Wizard_Aborted handler, which also closes the
        ' form. If iUser ends neither way, the dialog handler closes the form and Nothing is
        ' returned.
        Dim lResult As String = Nothing
        Dim lWizard As New WADctlEditViewTemplateWizard With {.Dock = DockStyle.Fill}
        Call New DialogScript().On(Of Form)(
            Sub(f)
                ' InitControl runs only once the form is shown, before iUser acts on the wizard.
                lWizard.InitControl(iTemplate)
                iUser(lWizard)
                If lResult Is Nothing Then f.Close()
            End Sub).Run(Function()
                             Using lForm As New Form With {.ClientSize = New Size(700, 600)}
                                 lForm.Controls.Add(lWizard)
                                 ' Both handlers are attached before ShowDialog, so events raised
                                 ' by buttons that iUser clicks are caught.
                                 AddHandler lWizard.Wizard_Finished, Sub(s, a, iSave)
                                                                         lResult = "finished"
                                                                         lForm.Close()
                                                                     End Sub
                                 AddHandler lWizard.Wizard_Aborted, Sub(s, a)
                                                                        lResult = "aborted"
                                                                        lForm.Close()
                                                                    End Sub
                                 Return lForm.ShowDialog()
                             End Using
                         End Function)
        Return lResult
    End Function

    Private Shared Function NewPattern() As WebTemplate
        ' Builds a fresh PT_CASUAL_USER pattern template carrying that pattern's current version,
        ' "2" according to J22.
        Return WebTemplateFactory.DefInstance.CreateNewPatternTMPLTemplate("PT_CASUAL_USER", WADWizTemplateShared.GetPatternVersion("PT_CASUAL_USER"), "", "")
    End Function

    <Fact>
    Public Sub J3_StepsFilledThenFinishExpandsThePatternWithTheMetaTag()
        Dim lTemplate As WebTemplate = NewPattern()
        Dim lTitles As New List(Of String)
        Dim lResult As String = RunWizard(lTemplate,
            Sub(w)
                ' The step caption is read before each Next and before Finish, which records all
                ' three step titles.
                lTitles.Add(DialogScript.Ctl(Of Control)(w, "txtObjectInfo").Text)
                DialogScript.Ctl(Of TextBox)(w, "QUERY").Text = "0SALES_Q002"
                DialogScript.Click(w, "btnNext")
                lTitles.Add(DialogScript.Ctl(Of Control)(w, "txtObjectInfo").Text)
                DialogScript.Ctl(Of TextBox)(w, "TITLE").Text = "Materials"
                DialogScript.Click(w, "btnNext")
                lTitles.Add(DialogScript.Ctl(Of Control)(w, "txtObjectInfo").Text)
                DialogScript.Ctl(Of TextBox)(w, "ROW_LIMIT").Text = "50"
                DialogScript.Click(w, "btnFinish")
            End Sub)
        Assert.Equal("finished", lResult)
        Assert.Equal({"Step 1 of 3: Data Source", "Step 2 of 3: Title", "Step 3 of 3: Table"}, lTitles.ToArray())
        Dim lPage As Xml.XmlDocument = lTemplate.XML
        ' Finishing expands the pattern: the template is no longer an initial pattern. The query,
        ' row limit and title reach DP_1, the analysis item and the head, along with a
        ' Content-Type meta tag.
        Assert.False(lTemplate.isInitialPattern())
        Assert.Equal("0SALES_Q002", lPage.SelectSingleNode("//bi:data_provider[@name='DP_1']//bi:param[@name='QUERY']/@value", NS).Value)
        Assert.Equal("50", lPage.SelectSingleNode("//bi:item[@name='ANALYSIS_ITEM_1']/bi:param[@name='ROW_LIMIT']/@value", NS).Value)
        Assert.Equal("Materials", lPage.SelectSingleNode("//h:head/h:title", NS).InnerText)
        Assert.Equal("text/html; charset=utf-8", lPage.SelectSingleNode("//h:head/h:meta[@http-equiv='Content-Type']/@content", NS).Value)
    End Sub

    <Fact>
    Public Sub J3_ValidationErrorStopsNextAndCancelAborts()
        Dim lTemplate As WebTemplate = NewPattern()
        Dim lStep As Integer, lMarked As Boolean, lMessage As String = Nothing
        Dim lResult As String = RunWizard(lTemplate,
            Sub(w)
                ' Next with QUERY left empty fails validation. The step stays at 1, the QUERY box
                ' background leaves the window color, and the message goes to
                ' BExSBMgr.LastMessage.
                DialogScript.Click(w, "btnNext")
                lStep = w.CurrentStep
                lMarked = DialogScript.Ctl(Of TextBox)(w, "QUERY").BackColor <> SystemColors.Window
                lMessage = BExSBMgr.LastMessage.MsgDisplayText
                DialogScript.Click(w, "btnCancel")
            End Sub)
        Assert.Equal(1, lStep)
        Assert.True(lMarked)
        Assert.Equal("Enter the query the page shows.", lMessage)
        Assert.Equal("aborted", lResult)
        ' Cancel raises Wizard_Aborted and leaves the template as an unexpanded initial pattern.
        Assert.True(lTemplate.isInitialPattern())
    End Sub

    <Fact>
    Public Sub J3_PreviewShowsTheExpansionAndStripEmptiesARootPattern()
        Dim lTemplate As WebTemplate = NewPattern()
        Dim lShown As Boolean
        ' The preview window is matched by the title text ".txt". PreviewExpandTemplate answers
        ' True once it has been shown.
        Dim lPreviewed As Boolean = New DialogScript().OnTitle(".txt", Sub(f)
                                                                         lShown = True
                                                                         f.Close()
                                                                     End Sub).Run(Function() WADWizTemplateShared.PreviewExpandTemplate(lTemplate))
        Assert.True(lPreviewed)
        Assert.True(lShown)
        ' The document is replaced by the initialpattern element alone as its root. Stripping then
        ' leaves a bisp root with no initialpattern.
        lTemplate.SetXMLFromStringDirect(lTemplate.XML.SelectSingleNode("//bi:initialpattern", NS).OuterXml)
        WADWizTemplateShared.StripInitialPattern(lTemplate)
        Assert.Equal("bisp", lTemplate.XML.DocumentElement.LocalName)
        Assert.Null(lTemplate.XML.SelectSingleNode("//bi:initialpattern", NS))
    End Sub

    <Fact>
    Public Sub J22_PatternNamesAndVersions()
        Assert.True(WADWizTemplateShared.IsLegalPatternTMPLName("_BLANK"))
        Assert.False(WADWizTemplateShared.IsLegalPatternTMPLName(""))
        Assert.True(WADWizTemplateShared.IsLegalPatternTMPLName("PT_CASUAL_USER"))
        ' TPL_TWO_COLUMN exists as a stored template but is not a legal pattern name. An unknown
        ' name's version is the empty string.
        Assert.False(WADWizTemplateShared.IsLegalPatternTMPLName("TPL_TWO_COLUMN"))
        Assert.False(WADWizTemplateShared.IsLegalPatternTMPLName("NO_SUCH_PATTERN"))
        Assert.Equal("2", WADWizTemplateShared.GetPatternVersion("PT_CASUAL_USER"))
        Assert.Equal("", WADWizTemplateShared.GetPatternVersion("NO_SUCH_PATTERN"))
    End Sub

    <Fact>
    Public Sub J22_TemplateSavedIsOpenedAgain()
        Dim lSample As WebTemplate = WebTemplateFactory.CurTemplate
        Dim lMessage As String = "", lTechName As String = ""
        ' UploadTemplate fills lMessage and lTechName by reference. The message doubles as the
        ' assert text if saving fails.
        Dim lSaved As Boolean = New DialogScript().OnTitle("Save Web Template",
            Sub(f)
                ' The name typed into the Save dialog's first text box becomes the template's
                ' TechName.
                WADExample.MainForm.Descendants(f).OfType(Of TextBox).First().Text = "ZTEST_SAVED"
                DialogScript.Click(f, "Save")
            End Sub).Run(Function() WADWizTemplateShared.UploadTemplate(lSample, lMessage, lTechName, Nothing))
        Assert.True(lSaved, lMessage)
        Assert.Equal("ZTEST_SAVED", lSample.TechName)

        Dim lOpened As WebTemplate = New DialogScript().OnTitle("Open",
            Sub(f)
                WADExample.MainForm.Descendants(f).OfType(Of ListView).First().Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ZTEST_SAVED").Selected = True
                DialogScript.Click(f, "Open")
            End Sub).Run(Function() WADWizTemplateShared.OpenTemplate(lMessage))
        ' The reopened template's XML text equals the saved one, and OpenTemplate makes it the
        ' current template.
        Assert.Equal(lSample.XML.OuterXml, lOpened.XML.OuterXml)
        Assert.Same(lOpened, WebTemplateFactory.CurTemplate)
    End Sub
End Class
