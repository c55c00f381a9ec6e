Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz
Imports WADExample
Imports Result = com.sap.bi.et.wad.wiz.WADdlgCommandSequence.EnumCommandEditResult

''' <summary>J4 (command wizard), J5 (command sequence), J8's Create with Wizard.</summary>
Public Class CommandTests
    ''' <summary>The INSTRUCTION parameter of the sample's first button (one BACK_TO_START command).</summary>
    Private Shared Function Instruction() As XmlElement
        ' The double slash lets the ACTION parameter sit at any depth inside the button group
        ' item, while INSTRUCTION must be a direct child parameter of ACTION.
        Return MainForm.Find("//bi:item[@name='BUTTON_GROUP_ITEM_1']//bi:param[@name='ACTION']/bi:param[@name='INSTRUCTION']")
    End Function

    ''' <summary>The sample with the INSTRUCTION parameter holding commands of these types.</summary>
    Private Shared Function Commands(ParamArray iTypes As String()) As XmlElement
        ' Reloads the sample so each test starts from a fresh document. It then removes every
        ' child node of INSTRUCTION, not only commands, and appends one bi:command per type, in
        ' the given order and in the parameter's namespace. Commands("BACK_TO_START",
        ' "SET_ITEM_VISIBILITY") thus gives Types = "BACK_TO_START,SET_ITEM_VISIBILITY".
        MainForm.LoadSample()
        Dim lParent = Instruction()
        While lParent.HasChildNodes
            lParent.RemoveChild(lParent.FirstChild)
        End While
        For Each lType In iTypes
            Dim lCommand = lParent.OwnerDocument.CreateElement("bi", "command", lParent.NamespaceURI)
            lCommand.SetAttribute("type", lType)
            lParent.AppendChild(lCommand)
        Next
        Return lParent
    End Function

    ''' <summary>Selects the row of the sequence dialog's list, as a user clicks it.</summary>
    Private Shared Sub SelectRow(ByVal f As Form, ByVal iRow As Integer)
        Dim lList = DialogScript.Ctl(Of ListView)(f, "lsvCommands")
        ' Every item's Selected is assigned, so only the row with that index stays selected and
        ' any earlier selection is cleared; an index beyond the list leaves no row selected.
        For Each lItem As ListViewItem In lList.Items
            lItem.Selected = (lItem.Index = iRow)
        Next
    End Sub

    Private Shared Function Types(ByVal iParent As XmlElement) As String
        ' Only element children named command count, in document order, and their type attributes
        ' are joined with commas; a parent without commands gives the empty string that the delete
        ' tests expect.
        Return String.Join(",", iParent.ChildNodes.OfType(Of XmlElement)().Where(Function(c) c.LocalName = "command").Select(Function(c) c.GetAttribute("type")))
    End Function

    ''' <summary>Picks the command in the wizard's tree of all commands, as a user clicks it.</summary>
    Private Shared Sub Pick(ByVal f As Form, ByVal iType As String)
        ' The tree page is chosen first. The search then looks only at the children of the tree's
        ' top-level nodes whose text ends in the type in brackets, and First throws when none
        ' matches, which fails the test.
        DialogScript.Ctl(Of TabControl)(f, "tabObjectsSelection").SelectedTab = DialogScript.Ctl(Of TabPage)(f, "tpgTree")
        Dim lTree = DialogScript.Ctl(Of TreeView)(f, "trvLayouts")
        lTree.SelectedNode = lTree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).First(Function(n) n.Text.EndsWith("[" & iType & "]"))
    End Sub

    ''' <summary>Sets a parameter in one of the wizard's parameter tables: the row, the value, Set.</summary>
    Private Shared Sub SetParam(ByVal f As Form, ByVal iTable As String, ByVal iName As String, ByVal iValue As String)
        Dim lTable = DialogScript.Ctl(Of Control)(f, iTable)
        ' The first ListView and first TextBox inside the named parameter table are used. The row
        ' is matched on its trimmed text and selected before the value is typed and the control
        ' named Set is clicked, the order a user follows.
        MainForm.Descendants(lTable).OfType(Of ListView)().First().Items.Cast(Of ListViewItem)().First(Function(i) i.Text.Trim() = iName).Selected = True
        MainForm.Descendants(lTable).OfType(Of TextBox)().First().Text = iValue
        DialogScript.Click(lTable, "Set")
    End Sub

    Private Shared Function RunWizard(ByVal iNode As XmlElement, ByVal iParent As XmlElement, ByVal iAct As Action(Of WADdlgBICommandWizard)) As Result
        ' A Nothing node opens the wizard for a new command under iParent, and the wizard's return
        ' value becomes the test's result.
        Return New DialogScript().On(Of WADdlgBICommandWizard)(iAct).Run(Function() WADdlgBICommandWizard.Run(iNode, iParent, True, True, Nothing, Nothing))
    End Function

    <Fact>
    Public Sub J4_NewSetItemParametersCommandGetsTargetTypeAndParameters()
        MainForm.LoadSample()
        Dim lParent = Instruction()
        Dim lType As String = Nothing
        ' The handler walks all three pages: pick the command and press Next to reach the target
        ' page, set TARGET_ITEM_REF and read the item type offered for CHART_ITEM_1, press Next to
        ' reach the parameter page, set WIDTH, and the last Next finishes.
        Dim lResult = RunWizard(Nothing, lParent, Sub(f)
                                                      Pick(f, "SET_ITEM_PARAMETERS")
                                                      DialogScript.Click(f, "btnNext")
                                                      SetParam(f, "ctlCommandTarget", "TARGET_ITEM_REF", "CHART_ITEM_1")
                                                      lType = CType(DialogScript.Ctl(Of ComboBox)(f, "cmbMItemType").SelectedItem, com.sap.bi.et.common.BExControls2.BExComboItem).Key
                                                      DialogScript.Click(f, "btnNext")
                                                      SetParam(f, "ctlCommandParameter", "WIDTH", "800")
                                                      DialogScript.Click(f, "btnNext")
                                                  End Sub)
        Assert.Equal(Result.Finished, lResult)
        Assert.Equal("CHART_ITEM", lType)
        ' The index is zero-based: the sample's BACK_TO_START is command 0, so the new command
        ' appended after it is command 1.
        Dim lCommand = WADsBIXDoc.getNthCommandChild(lParent, 1)
        Assert.Equal("SET_ITEM_PARAMETERS", lCommand.GetAttribute("type"))
        Assert.Equal("CHART_ITEM_1", WADsBIXDoc.Simple.getParameterValueOrDefault(lCommand, "TARGET_ITEM_REF", ""))
        ' The item parameters are expected in a separate node typed with the target's item type
        ' and holding WIDTH, while the target reference stays a parameter of the command itself.
        Dim lParams = WADcCommand.getMItemParameterNode(lCommand)
        Assert.Equal("CHART_ITEM", lParams.GetAttribute("type"))
        Assert.Equal("800", WADsBIXDoc.Simple.getParameterValueOrDefault(lParams, "WIDTH", ""))
    End Sub

    <Fact>
    Public Sub J5_NextCommandLeadsToTheSequenceWhoseInsertAddsACommand()
        MainForm.LoadSample()
        Dim lParent = Instruction()
        Dim lDetails As String = Nothing
        ' The handlers follow the order in which the dialogs are expected to open: the wizard,
        ' whose Next Command brings up the sequence; the sequence, whose Insert opens the wizard
        ' for a new command; and the sequence again, where OK ends the run.
        Dim lResult = New DialogScript().
            On(Of WADdlgBICommandWizard)(Sub(f) DialogScript.Click(f, "btnNextCommand")).
            On(Of WADdlgCommandSequence)(Sub(f) DialogScript.Click(f, "btnInsert")).
            On(Of WADdlgBICommandWizard)(Sub(f)
                                             Pick(f, "SET_ITEM_VISIBILITY")
                                             DialogScript.Click(f, "btnNext")
                                             SetParam(f, "ctlCommandTarget", "TARGET_ITEM_REF", "ANALYSIS_ITEM_1")
                                             DialogScript.Click(f, "btnNext")
                                             ' The second Next leaves the parameter page without
                                             ' setting any parameter and finishes the new command.
                                             DialogScript.Click(f, "btnNext")
                                         End Sub).
            On(Of WADdlgCommandSequence)(Sub(f)
                                             lDetails = DialogScript.Ctl(Of TextBox)(f, "txtCmdDetails").Text
                                             DialogScript.Click(f, "btnOK")
                                         End Sub).
            Run(Function() WADdlgCommandSequence.Run(lParent, Nothing, Nothing))
        Assert.Equal(Result.Finished, lResult)
        Assert.Equal("BACK_TO_START,SET_ITEM_VISIBILITY", Types(lParent))
        ' The details box is expected to show the new command in an element-like form, with its
        ' target reference written as an attribute.
        Assert.Contains("<SET_ITEM_VISIBILITY TARGET_ITEM_REF=""ANALYSIS_ITEM_1""", lDetails)
    End Sub

    <Fact>
    Public Sub J8_CreateWithWizardAppendsTheCommandsAsJavaScript()
        MainForm.LoadSample()
        Dim lParam = MainForm.Find("//bi:item[@name='SCRIPT_ITEM_1']/bi:param[@name='SCRIPT']")
        Dim lScript As String = lParam.GetAttribute("value")
        ' Create with Wizard hands the command built in the wizard back to the escaped dialog,
        ' which appends it to the script text; OK then writes that text to the parameter.
        Dim lOK = New DialogScript().
            On(Of WADdlgEscaped)(Sub(f) DialogScript.Click(f, "btnCreateWithWizard")).
            On(Of WADdlgBICommandWizard)(Sub(f)
                                             Pick(f, "SET_ITEM_VISIBILITY")
                                             DialogScript.Click(f, "btnNext")
                                             SetParam(f, "ctlCommandTarget", "TARGET_ITEM_REF", "CHART_ITEM_1")
                                             DialogScript.Click(f, "btnNext")
                                             SetParam(f, "ctlCommandParameter", "VISIBILITY", "HIDDEN")
                                             DialogScript.Click(f, "btnNext")
                                         End Sub).
            On(Of WADdlgEscaped)(Sub(f) DialogScript.Click(f, "btnOK")).
            Run(Function() WADdlgEscaped.Run(lParam.OwnerDocument, lParam, CType(lParam.ParentNode, XmlElement), Nothing))
        Assert.True(lOK)
        ' The expected value is the old script followed by one executeCommand call, ending in a
        ' line feed. Its JSON object lists the command, then the target reference, then the
        ' parameter. No command element may be left below the parameter.
        Assert.Equal(lScript & "executeCommand({""command"":""SET_ITEM_VISIBILITY"",""TARGET_ITEM_REF"":""CHART_ITEM_1"",""VISIBILITY"":""HIDDEN""});" & vbLf, lParam.GetAttribute("value"))
        Assert.Equal(0, lParam.ChildNodes.Count)
    End Sub

    <Fact>
    Public Sub Sequence_InsertGoesAfterTheSelectedRow()
        Dim lParent = Commands("BACK_TO_START", "SET_ITEM_VISIBILITY")
        ' With row 0 selected, Insert must place the new command directly after it, between the
        ' two existing commands.
        Dim lResult = New DialogScript().
            On(Of WADdlgCommandSequence)(Sub(f)
                                             SelectRow(f, 0)
                                             DialogScript.Click(f, "btnInsert")
                                         End Sub).
            On(Of WADdlgBICommandWizard)(Sub(f)
                                             Pick(f, "EXECUTE_PLANNING_FUNCTION")
                                             DialogScript.Click(f, "btnNext")
                                             SetParam(f, "ctlCommandParameter", "PLANNING_FUNCTION", "PF_1")
                                             DialogScript.Click(f, "btnNext")
                                         End Sub).
            On(Of WADdlgCommandSequence)(Sub(f) DialogScript.Click(f, "btnOK")).
            Run(Function() WADdlgCommandSequence.Run(lParent, Nothing, Nothing))
        Assert.Equal(Result.Finished, lResult)
        Assert.Equal("BACK_TO_START,EXECUTE_PLANNING_FUNCTION,SET_ITEM_VISIBILITY", Types(lParent))
    End Sub

    <Fact>
    Public Sub Sequence_MovesUpAndDownStopAtTheEnds()
        Dim lParent = Commands("BACK_TO_START", "SET_ITEM_VISIBILITY", "SET_FILTER_VALUE")
        Dim lOrders As New List(Of String)
        ' Each snapshot reads the type column (the second subitem) of every row after a click. The
        ' last snapshot must equal the XML after OK, so OK writes the list's order back to the
        ' INSTRUCTION parameter.
        Dim lResult = New DialogScript().
            On(Of WADdlgCommandSequence)(Sub(f)
                                             Dim lList = DialogScript.Ctl(Of ListView)(f, "lsvCommands")
                                             Dim lRows = Function() String.Join(",", lList.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
                                             SelectRow(f, 2)
                                             DialogScript.Click(f, "btnMvDown")
                                             lOrders.Add(lRows())
                                             SelectRow(f, 0)
                                             DialogScript.Click(f, "btnMvDown")
                                             lOrders.Add(lRows())
                                             DialogScript.Click(f, "btnMvUp")
                                             lOrders.Add(lRows())
                                             SelectRow(f, 2)
                                             DialogScript.Click(f, "btnMvUp")
                                             lOrders.Add(lRows())
                                             DialogScript.Click(f, "btnOK")
                                         End Sub).
            Run(Function() WADdlgCommandSequence.Run(lParent, Nothing, Nothing))
        Assert.Equal(Result.Finished, lResult)
        Assert.Equal({"BACK_TO_START,SET_FILTER_VALUE,SET_ITEM_VISIBILITY",
                      "BACK_TO_START,SET_FILTER_VALUE,SET_ITEM_VISIBILITY",
                      "SET_FILTER_VALUE,BACK_TO_START,SET_ITEM_VISIBILITY",
                      "SET_FILTER_VALUE,BACK_TO_START,SET_ITEM_VISIBILITY"}, lOrders.ToArray())
        Assert.Equal(lOrders.Last(), Types(lParent))
    End Sub

    <Fact>
    Public Sub Sequence_DeleteAllAsksFirst()
        Dim lParent = Commands("BACK_TO_START", "SET_ITEM_VISIBILITY")
        Dim lRowsAfterNo As Integer = -1
        ' The first Delete All is answered Cancel in the confirmation box titled Designer and must
        ' leave both rows. The second is answered OK, which ends the sequence with Deleted and
        ' removes every command.
        Dim lResult = New DialogScript().
            On(Of WADdlgCommandSequence)(Sub(f) DialogScript.Click(f, "btnDeleteAll")).
            OnTitle("Designer", Sub(f) DialogScript.Click(f, "Cancel")).
            On(Of WADdlgCommandSequence)(Sub(f)
                                             lRowsAfterNo = DialogScript.Ctl(Of ListView)(f, "lsvCommands").Items.Count
                                             DialogScript.Click(f, "btnDeleteAll")
                                         End Sub).
            OnTitle("Designer", Sub(f) DialogScript.Click(f, "OK")).
            Run(Function() WADdlgCommandSequence.Run(lParent, Nothing, Nothing))
        Assert.Equal(2, lRowsAfterNo)
        Assert.Equal(Result.Deleted, lResult)
        Assert.Equal("", Types(lParent))
    End Sub

    <Fact>
    Public Sub Sequence_DeleteAllLeavesTheOwnerEnabled()
        Dim lParent = Commands("BACK_TO_START", "SET_ITEM_VISIBILITY")
        Dim lOwnerEnabled As Boolean = False
        Dim lResult = New DialogScript().
            On(Of WADdlgCommandSequence)(Sub(f) DialogScript.Click(f, "btnDeleteAll")).
            OnTitle("Designer", Sub(f) DialogScript.Click(f, "OK")).
            Run(Function()
                    ' The sequence runs over a shown owner form, and a modal dialog disables its
                    ' owner while open. The owner must therefore be enabled again once Run returns
                    ' on the delete-all path. Using disposes the owner only after its state has
                    ' been read.
                    Using lOwner As New Form()
                        lOwner.Show()
                        Dim lRC = WADdlgCommandSequence.Run(lParent, lOwner, Nothing)
                        lOwnerEnabled = lOwner.Enabled
                        Return lRC
                    End Using
                End Function)
        Assert.Equal(Result.Deleted, lResult)
        Assert.Equal("", Types(lParent))
        Assert.True(lOwnerEnabled)
    End Sub

    <Fact>
    Public Sub Cancel_LeavesTheXMLUnchanged()
        Dim lParent = Commands("BACK_TO_START", "SET_ITEM_VISIBILITY")
        ' The snapshot is taken before both dialogs run. The wizard goes Back, picks another
        ' command and sets a target; the sequence deletes a row. Both end with Cancel, after which
        ' the XML must still equal the snapshot.
        Dim lBefore As String = lParent.OuterXml
        Dim lWizard = RunWizard(WADsBIXDoc.getFirstCommandChild(lParent), lParent,
                                Sub(f)
                                    DialogScript.Click(f, "btnBack")
                                    Pick(f, "SET_FILTER_VALUE")
                                    DialogScript.Click(f, "btnNext")
                                    SetParam(f, "ctlCommandTarget", "TARGET_DATA_PROVIDER_REF", "DP_1")
                                    DialogScript.Click(f, "btnCancel")
                                End Sub)
        Dim lSequence = New DialogScript().
            On(Of WADdlgCommandSequence)(Sub(f)
                                             SelectRow(f, 0)
                                             DialogScript.Click(f, "btnDelete")
                                             DialogScript.Click(f, "btnCancel")
                                         End Sub).
            Run(Function() WADdlgCommandSequence.Run(lParent, Nothing, Nothing))
        Assert.Equal(Result.Cancel, lWizard)
        Assert.Equal(Result.Cancel, lSequence)
        Assert.Equal(lBefore, lParent.OuterXml)
    End Sub

    <Fact>
    Public Sub Wizard_NextCommandGivesFinishedContinue()
        MainForm.LoadSample()
        Dim lParent = Instruction()
        ' Next Command on a new command gives FinishedContinue, and the command has already been
        ' appended, so the sample's BACK_TO_START is followed by a second one.
        Dim lResult = RunWizard(Nothing, lParent, Sub(f)
                                                      Pick(f, "BACK_TO_START")
                                                      DialogScript.Click(f, "btnNext")
                                                      DialogScript.Click(f, "btnNextCommand")
                                                  End Sub)
        Assert.Equal(Result.FinishedContinue, lResult)
        Assert.Equal("BACK_TO_START,BACK_TO_START", Types(lParent))
    End Sub

    <Fact>
    Public Sub Wizard_DeleteGivesDeleted()
        Dim lParent = Commands("BACK_TO_START", "SET_ITEM_VISIBILITY")
        ' Index 1 is the second command, SET_ITEM_VISIBILITY; Delete removes it and leaves only
        ' the first.
        Dim lResult = RunWizard(WADsBIXDoc.getNthCommandChild(lParent, 1), lParent, Sub(f) DialogScript.Click(f, "btnDelete"))
        Assert.Equal(Result.Deleted, lResult)
        Assert.Equal("BACK_TO_START", Types(lParent))
    End Sub

    <Fact>
    Public Sub Wizard_UntargetedCommandSkipsTheTargetPage()
        MainForm.LoadSample()
        Dim lPages As New List(Of String)
        ' lPage joins the names of whichever of the three wizard pages are visible.
        Dim lPage = Function(f As Form) String.Join(",", {"ctlSelectCommand", "ctlCommandTarget", "ctlCommandParameter"}.Where(Function(n) DialogScript.Ctl(Of Control)(f, n).Visible))
        ' BACK_TO_START goes from the selection page straight to the parameter page, and Back
        ' returns to the selection page, while SET_ITEM_VISIBILITY goes to the target page. The
        ' wizard's result is not checked.
        RunWizard(Nothing, Instruction(), Sub(f)
                                              Pick(f, "BACK_TO_START")
                                              DialogScript.Click(f, "btnNext")
                                              lPages.Add(lPage(f))
                                              DialogScript.Click(f, "btnBack")
                                              lPages.Add(lPage(f))
                                              Pick(f, "SET_ITEM_VISIBILITY")
                                              DialogScript.Click(f, "btnNext")
                                              lPages.Add(lPage(f))
                                              DialogScript.Click(f, "btnCancel")
                                          End Sub)
        Assert.Equal({"ctlCommandParameter", "ctlSelectCommand", "ctlCommandTarget"}, lPages.ToArray())
    End Sub
End Class
