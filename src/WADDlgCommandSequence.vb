' Shows the command elements under one parent XML element as a numbered list and lets the user
' add, edit, delete, delete all and reorder them, with each single command edited through
' WADdlgBICommandWizard. The shared Run entry points deep-clone the real parent, edit the clone,
' and copy it back with CommitNode only when the outcome is Finished or FinishedContinue. With
' zero or one command the single-command wizard opens first, and the sequence form appears only if
' it returns FinishedContinue. Inside the form every change is written straight into mParentNode,
' and Init then rebuilds the list from the XML. The outcome goes back to callers in the
' DialogCommandResult field, not in the WinForms DialogResult.
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.utility
Imports com.sap.bi.et.common.BExXMLShared
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl

Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.WADComponentModel
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.Resources

''' <summary>
''' In addition to the commands allowed here (addn...),
''' see the notes at WADdlgBICommandWizard.
''' </summary>
Partial Public Class WADdlgCommandSequence

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Fills all captions with localized texts, then builds the list. ParentNode must be set before
    ''' the form is shown, because Init walks mParentNode's children. If it is unset, Init's
    ''' exception is caught and shown in a message box.
    ''' </summary>
    Private Sub ctlOrderCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        btnOK.Text = WADR3Text.cOK
        btnCancel.Text = WADR3Text.cCANCEL
        Me.AcceptButton = btnOK

        btnMaintain.Text = WADR3Text.WADText("901", "Edit")              '(Edit)
        btnInsert.Text = WADR3Text.WADText("802", "Insert")
        btnDelete.Text = WADR3Text.WADText("016", "Delete")

        txtTopName.Text = WADR3Text.WADText("814", "Edit the Command Sequence")              '(Edit the Command Sequence)
        ' The second text fills its &1 and &2 placeholders with the Delete and Edit captions, so
        ' those two buttons must get their texts before this line runs.
        txtTopDescription.Text = WADR3Text.WADText("823", _
                "Add new commands and determine the sequence of commands with the arrow keys.") _
                + " " + WADR3Text.WADText("824", "To delete or change existing commands, select the command and choose '&1' or '&2'", _
                        btnDelete.Text, btnMaintain.Text)        '(To delete or change existing commands, select the command and choose '&1' or '&2')

        lcoCommandName.Text = WADR3Text.WADText("552", "Command name")        '(Command name)
        lcoDescription.Text = WADR3Text.WADText("435", "Description")        '(Description)
        lcoNr.Text = WADR3Text.WADText("550", "No.")        '(No.)
        btnDeleteAll.Text = WADR3Text.WADText("568", "Delete All")        '(Delete All)

        'Set re-order buttons

        btnMvDown.ImageList = BExSharedImageList.SmallImageList
        ' The reorder buttons show only an image from the shared small image list and have no
        ' text.
        btnMvDown.ImageIndex = 540
        btnMvDown.ImageAlign = ContentAlignment.MiddleCenter

        btnMvUp.ImageList = BExSharedImageList.SmallImageList
        btnMvUp.ImageIndex = 541
        btnMvUp.ImageAlign = ContentAlignment.MiddleCenter
        ' The detail panes stay empty until a selection fills them in
        ' lsvCommands_SelectedIndexChanged.
        txtObjectInfo.Text = ""
        txtObjectLongText.Text = ""
        pctObjectLogo.Image = Nothing

        ' Runs last so the list is built only after the controls are labelled.
        Me.Init()
    End Sub

    'Node of parent
    Public Property ParentNode() As System.Xml.XmlElement
        Get
            Return mParentNode
        End Get
        Set(ByVal Value As System.Xml.XmlElement)
            mParentNode = Value
        End Set
    End Property
    ''' <summary>
    ''' The element whose command children are listed. The form changes it in place, so when the
    ''' shared Run is used it is the cloned copy, and nothing reaches the real document until
    ''' CommitNode.
    ''' </summary>
    Private mParentNode As System.Xml.XmlElement

    ''' <summary>
    ''' Kept in step with the list selection by lsvCommands_SelectedIndexChanged, and Nothing while
    ''' nothing is selected.
    ''' </summary>
    Private mSelListViewItem As CommandListViewItem


    ''' <summary>
    ''' The getter returns the first selected index, or -1 with no selection. The setter selects and
    ''' focuses the item, and ignores indexes outside 0..Count-1 apart from a trace entry.
    ''' </summary>
    Private Property SelectedIndex() As Integer
        Get

            'this encoding prevents re-entrant selections

            If Not lsvCommands.SelectedIndices Is Nothing AndAlso lsvCommands.SelectedIndices.Count > 0 Then
                Return lsvCommands.SelectedIndices(0)
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)


            ' For example, with 3 items a value of 3 or -1 is rejected here.
            If Value < 0 Or Value >= lsvCommands.Items.Count Then
                Log.Trace.Fail("Invalid Index" + Value.ToString(), "")
                Return
            End If

            lsvCommands.Items(Value).Selected = True
            lsvCommands.Items(Value).Focused = True
        End Set
    End Property


    ''' <summary>
    ''' Is -1 for an empty list, so btnInsert_Click treats "no selection" and "last item" alike only
    ''' when at least one item exists.
    ''' </summary>
    Private ReadOnly Property LastIndex() As Integer
        Get
            Return lsvCommands.Items.Count - 1
        End Get
    End Property


    Private Function GetSelectedItem() As CommandListViewItem
        If Not lsvCommands.SelectedItems Is Nothing AndAlso lsvCommands.SelectedItems.Count > 0 Then
            ' The cast holds because Init adds only CommandListViewItem instances to the list.
            Return CType(lsvCommands.SelectedItems(0), CommandListViewItem)
        End If
        Return Nothing
    End Function

    Private Sub SetSelectedIndex(ByVal iInteger As Integer)

    End Sub

    'create the list of commands in the command list
    Friend Sub Init()

        ' Rebuilds the list from the XML, so the previous selection is lost, and the handler call
        ' at the end then disables the buttons and clears the panes. Only command children get
        ' rows, numbered by their position among commands. For example, children [command, other,
        ' command] become rows 1 and 2.
        Try
            Me.Text = WADR3Text.WADText("720", "Command list editing")        '(Command list editing)

            Dim lSel As Integer = SelectedIndex

            lsvCommands.Items.Clear()
            ' Clears the shared per-type cache before the items are created again.
            CommandListViewItem.Reset()

            'Create the lines with the commands
            Dim iCount As Integer = 0
            Dim iNode As Xml.XmlNode
            For Each iNode In mParentNode.ChildNodes
                If WADsBIXDoc.isCommandNode(iNode) Then
                    'for each Command

                    Dim lItem As New CommandListViewItem(CType(iNode, Xml.XmlElement), iCount)
                    iCount += 1
                    lsvCommands.Items.Add(lItem)

                End If
            Next

            'update the new button states
            lsvCommands_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            ' Any failure while building, such as an unset ParentNode, is reported to the user
            ' instead of being thrown.
            Message.MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub
    Private Sub ReInit()

        Init()
    End Sub

    ''' <summary>
    ''' Opens the wizard for a new command at position iInsertBefore, where the default -1 means
    ''' after the last one. On Finished the list is rebuilt and the new position selected. On
    ''' FinishedContinue it also chains into Insert. For example, with 3 rows a new command gets
    ''' index 3. Afterwards index 3 is LastIndex, so Insert appends again, and the user can add
    ''' commands one after another.
    ''' </summary>
    Sub appendItem(Optional ByVal iInsertBefore As Integer = -1)
        '*********************************************************
        'create a new command
        '*********************************************************

        Dim lNewIndex As Integer
        If iInsertBefore = -1 Then
            lNewIndex = lsvCommands.Items.Count
        Else
            lNewIndex = iInsertBefore
        End If

        'open the wizard
        Me.DialogResult = DialogResult.None
        Dim lResult As EnumCommandEditResult
        Dim lNode As System.Xml.XmlElement = Nothing
        ' The new node starts as Nothing and the target position is given as lNewIndex. The wizard
        ' writes into mParentNode, which is why the list has to be rebuilt afterwards.
        lResult = WADdlgBICommandWizard.Run(lNode, mParentNode, True, True, Me.Owner, Nothing, lNewIndex)


        Select Case lResult
            Case EnumCommandEditResult.Cancel
                Return
            Case EnumCommandEditResult.Finished
                ReInit()
                SelectedIndex = lNewIndex
            Case EnumCommandEditResult.FinishedContinue
                ReInit()
                SelectedIndex = lNewIndex
                btnInsert_Click(Nothing, Nothing)
            Case EnumCommandEditResult.Deleted
                ' A brand-new command is not expected to come back as deleted, so this case only
                ' leaves a trace entry.
                Log.Trace.Fail("Delete?", "")
            Case Else
                Log.Trace.Fail("Never", "")
        End Select
        Refresh()
    End Sub

    Private Sub lsvCommands_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles lsvCommands.DoubleClick

        ' Double-clicking a row acts like the Edit button, and only when a row is selected.
        If Not lsvCommands.SelectedItems Is Nothing Then
            If lsvCommands.SelectedItems.Count = 0 Then Return
            btnMaintain_Click(Nothing, Nothing)
        End If
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnCancel.Click
        ' The caller reads DialogCommandResult after the modal call returns. Edits already made to
        ' mParentNode are not undone here, but the shared Run then discards the cloned copy.
        Me.DialogResult = DialogResult.Cancel
        DialogCommandResult = EnumCommandEditResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnDeleteAll.Click

        ' With nothing to delete, the form closes as Deleted right away and asks no question.
        If mParentNode Is Nothing OrElse WADsBIXDoc.countCommandChildren(mParentNode) = 0 Then
            'no need to show the message dialog if no command has been defined yet

            DialogCommandResult = EnumCommandEditResult.Deleted
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Me.Hide()
            Return
        End If


        Select Case Message.MsgBox(WADR3Text.WADText("833", "Delete all Commands?"), MsgBoxStyle.OkCancel, Nothing) '(Delete all Commands?)
            Case MsgBoxResult.Ok
                ' Removes the commands from the form's own parent node. RunMultipleCommands
                ' removes them again from the node it passed in, so the result is the same for
                ' callers.
                DeleteAllCommandChildren(mParentNode)
                DialogCommandResult = EnumCommandEditResult.Deleted
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                Me.Hide()
            Case MsgBoxResult.Cancel
                Return
        End Select

    End Sub

    ''' <summary>
    ''' Starts as Cancel, so any way of closing that sets no result reports Cancel to
    ''' RunMultipleCommands.
    ''' </summary>
    Dim DialogCommandResult As EnumCommandEditResult = EnumCommandEditResult.Cancel 'by default
    ''' <summary>
    ''' FinishedContinue means the user finished one command and asked to add another. Deleted means
    ''' all commands were removed.
    ''' </summary>
    Public Enum EnumCommandEditResult
        Cancel = 0
        Finished = 1
        Deleted = 3
        FinishedContinue = 2
    End Enum

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnOK.Click

        Me.DialogResult = DialogResult.OK
        ' Only this path reports Finished, which makes the shared Run commit the cloned parent.
        DialogCommandResult = EnumCommandEditResult.Finished
        Me.Hide()

    End Sub

    Private Sub ctlOrderCommand_Closing( _
            ByVal sender As Object, _
            ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles MyBase.Closing

        ' Blocks closing while the result is None or Ignore. Each button sets OK, Cancel or Abort
        ' before hiding, so those paths pass.
        If Me.DialogResult = DialogResult.Ignore Or _
                Me.DialogResult = DialogResult.None Then e.Cancel = True
    End Sub


    Private Sub lsvCommands_Resize( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles lsvCommands.Resize

        ' Sizes the Description column to fill the width left over after the Command name column.
        ' For example, width 400 and a name column of 120 give 280. If 10 rows at font height 13
        ' plus 5 pixels (180) exceed a height of 150, 19 is also taken off for the scrollbar,
        ' which gives 261.
        Dim lWidth As Integer = lsvCommands.Width

        'assume 5 pixels between two lines
        Dim c_ypixel_between As Double = 5

        'if I have more pixels than I can display in the height, the scrollbar will occupy some space and reduce the room for the description field
        'in such a case, I reduce the width manually
        If ((lsvCommands.Font.Height + c_ypixel_between) * lsvCommands.Items.Count) > lsvCommands.Height Then
            'the scrollbar will take some pixels!
            lWidth -= 19
        End If

        lWidth -= lcoCommandName.Width

        lcoDescription.Width = lWidth

    End Sub
    ''' <summary>
    ''' Also called directly with Nothing arguments after every rebuild. With no selection it
    ''' disables the buttons and clears the panes. With a selection it enables them and fills the
    ''' panes from the command type's metadata and from the compact XML view.
    ''' </summary>
    Private Sub lsvCommands_SelectedIndexChanged(ByVal sender As Object, ByVal eargs As EventArgs) _
            Handles lsvCommands.SelectedIndexChanged

        'enable/disable the buttons based on the target being empty or not
        If lsvCommands.SelectedItems Is Nothing OrElse lsvCommands.SelectedItems.Count = 0 Then
            btnHelp.Enabled = False
            btnDelete.Enabled = False
            btnMaintain.Enabled = False
            btnMvDown.Enabled = False
            btnMvUp.Enabled = False

            mSelListViewItem = Nothing

            txtObjectInfo.Text = ""
            txtObjectLongText.Text = ""
            txtCmdDetails.Text = ""
            pctObjectLogo.Image = Nothing

            Return
        End If

        'there is a selection

        mSelListViewItem = CType(lsvCommands.SelectedItems(0), CommandListViewItem)

        ' Each item's Tag holds the command's XmlElement, as set in the CommandListViewItem
        ' constructor.
        Dim lTarget As System.Xml.XmlElement = CType(lsvCommands.SelectedItems(0).Tag, System.Xml.XmlElement)
        If Not lTarget Is Nothing Then
            btnHelp.Enabled = Not lTarget Is Nothing
            btnDelete.Enabled = Not lTarget Is Nothing
            btnMaintain.Enabled = Not lTarget Is Nothing
            btnMvDown.Enabled = Not lTarget Is Nothing
            btnMvUp.Enabled = Not lTarget Is Nothing

            Dim lItemType As String
            lItemType = lTarget.GetAttribute("type")

            Dim lEntry As WADcMetadata.MItemEntry

            lEntry = WADcMetadata.getMItem(lItemType)


            ' When the type is missing from the metadata, the buttons stay enabled, but the text
            ' panes and the logo keep whatever they showed before.
            If lEntry Is Nothing Then
                Log.Trace.Assert(Not lEntry Is Nothing, "Command " + lItemType + " not found in the Metadata. Metadata inconsistency?")
                Return
            End If
            txtObjectInfo.Text = lEntry.Caption + " [" + lEntry.MItemName + "]"
            txtObjectLongText.Text = lEntry.Description

            txtCmdDetails.Text = GetVisibleCommandRepresentation(mSelListViewItem.Node)


            Try
                ' If the shared icon cannot be read, the logo is simply left empty.
                pctObjectLogo.Image = BExSharedImageList.SmallImageList.Images(WADImages.IconIndex_bicommand)
            Catch ex As Exception
                pctObjectLogo.Image = Nothing
            End Try


        End If

    End Sub
    ''' <summary>
    ''' A copy of the businesscomponentbrowser
    ''' </summary>
    Private Function GetVisibleCommandRepresentation(ByVal lNode As System.Xml.XmlElement) As String

        Try

            ' Works on a separate copy of the node's XML, so the in-place transform never changes
            ' the live command element.
            Dim lTempDocPart1 As BExXMLDoc = New BExXMLDoc()
            Dim lArgumentList As BExXSLTArgumentList
            lTempDocPart1.LoadXml(lNode.OuterXml)
            lArgumentList = New BExXSLTArgumentList()
            lArgumentList.AddFileParam("TAGLISTFILE", TagListFile.TagListFileLocation)
            ' Rewrites the copy with the Generic2Compact rule, which gets the tag list file
            ' location as the TAGLISTFILE parameter.
            lTempDocPart1.TransformInplaceByRule(rules.Generic2Compact.Rule, lArgumentList)
            Return BExXMLShared.IndentString(lTempDocPart1)
        Catch ex As Exception
            ' If anything fails, the error is logged and the untransformed node is shown indented
            ' instead.
            Log.Trace.Exception(ex, Nothing)

            Return BExXMLShared.IndentString(lNode)
        End Try

    End Function

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnHelp.Click
        If Not lsvCommands.SelectedItems Is Nothing Then
            If lsvCommands.SelectedItems.Count = 0 Then Return
            Dim lTarget As System.Xml.XmlElement = CType(lsvCommands.SelectedItems(0).Tag, System.Xml.XmlElement)
            Dim lItemType As String
            lItemType = lTarget.GetAttribute("type")
            ' Opens the documentation for the selected command's type attribute.
            WADBackend.WADBackendServices.LaunchBIDocu(lItemType, WADBackend.WADBackendServices.EnumHelpServiceType.SingleObjectDescriptionForObject)
        End If

    End Sub

    '=====================
    ' Command buttons


    'NEW
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        appendItem()

    End Sub


    'EDIT
    Private Sub btnMaintain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnMaintain.Click

        ' With no selection this falls back to adding a new command. Otherwise the wizard edits
        ' the selected element in place.
        Dim lSel As Integer = SelectedIndex
        Dim lItem As CommandListViewItem
        lItem = GetSelectedItem()
        If lItem Is Nothing Then
            'invalid index
            appendItem()
            Return
        End If

        'open the wizard
        Dim lNode As Xml.XmlElement = lItem.Node
        Dim lResult As EnumCommandEditResult
        ' Passes the current list position as the index, and no owner form.
        lResult = WADdlgBICommandWizard.Run(lNode, mParentNode, True, True, Nothing, Nothing, SelectedIndex)


        Select Case lResult
            Case EnumCommandEditResult.Cancel
                Return
            Case EnumCommandEditResult.Finished
                ReInit()
                SelectedIndex = lSel
            Case EnumCommandEditResult.FinishedContinue
                ReInit()
                ' On FinishedContinue the next row is selected before Insert, so the new command
                ' goes right after it. For example, with 5 rows, editing index 1 selects 2 and
                ' inserts at 3, while editing index 4 stays on 4 and appends.
                If lSel + 1 >= lsvCommands.Items.Count Then
                    SelectedIndex = lSel
                Else
                    SelectedIndex = lSel + 1
                End If

                btnInsert_Click(Nothing, Nothing)
            Case EnumCommandEditResult.Deleted
                ' The rebuild clears the selection, and the handler call then empties the detail
                ' panes.
                ReInit()
                lsvCommands_SelectedIndexChanged(Nothing, Nothing)

            Case Else
                Log.Debug.Fail("NI", "")
        End Select
    End Sub

    'DELETE

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnDelete.Click

        Dim lItem As CommandListViewItem
        lItem = GetSelectedItem()
        If lItem Is Nothing Then
            Return
        End If

        ' Removes the element from the XML at once with no confirmation. The rebuild then
        ' renumbers the rows and clears the selection.
        Log.Debug.Assert(Not lItem.Tag Is Nothing, "No information provided", "")

        Dim lNode As Xml.XmlElement
        lNode = lItem.Node
        lNode.ParentNode.RemoveChild(lNode)
        ReInit()

    End Sub
    ''' <summary>
    ''' Moves the selected command one place later among the commands. For example, in [A,B,C] with
    ''' A selected, A is inserted after B, giving [B,A,C], and index 1 is selected.
    ''' </summary>
    Private Sub btnMvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnMvUp.Click

        Dim lItem As CommandListViewItem
        lItem = GetSelectedItem()
        If lItem Is Nothing Then
            Return
        End If

        'the selected index before move
        Dim lSel As Integer
        lSel = SelectedIndex

        ' The last command has no successor to swap with.
        If lSel + 1 >= lsvCommands.Items.Count Then
            'last command, do not move further
            Return
        End If

        Dim lCommand1 As Xml.XmlElement
        Dim lCommand2 As Xml.XmlElement

        lCommand1 = lItem.Node
        ' Counts only command children, which matches the row numbering built by Init.
        lCommand2 = WADsBIXDoc.getNthCommandChild(ParentNode, lSel + 1)

        'exchange command one with the following
        ParentNode.InsertAfter(lCommand1, lCommand2)

        'reinit
        ReInit()
        SelectedIndex = lSel + 1


    End Sub

    ''' <summary>
    ''' Moves the selected command one place earlier. For example, in [A,B,C] with C selected, C is
    ''' inserted before B, giving [A,C,B], and index 1 is selected.
    ''' </summary>
    Private Sub btnMvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnMvDown.Click

        Dim lItem As CommandListViewItem
        lItem = GetSelectedItem()
        If lItem Is Nothing Then
            Return
        End If

        'the selected index before move
        Dim lSel As Integer
        lSel = SelectedIndex

        ' The first command has no predecessor to swap with.
        If lSel <= 0 Then
            'the first command cannot be further down
            Return
        End If

        Dim lCommand1 As Xml.XmlElement
        Dim lCommand2 As Xml.XmlElement

        lCommand1 = lItem.Node
        lCommand2 = WADsBIXDoc.getNthCommandChild(ParentNode, lSel - 1)

        'exchange command one with the preceding
        ParentNode.InsertBefore(lCommand1, lCommand2)

        'reinit
        ReInit()
        SelectedIndex = lSel - 1


    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnInsert.Click

        Dim lSel As Integer = SelectedIndex
        ' Inserts right after the selected row. For example, with 4 rows and row 1 selected,
        ' appendItem(2) runs. With no selection or the last row selected, it appends at the end.
        If lSel = -1 OrElse lSel = LastIndex Then
            appendItem()
        Else
            appendItem(lSel + 1)

        End If

    End Sub


    'fixes error 2005071800598, 2005071800595
    Public Shared Function RunWithDoc(ByVal cDoc As Xml.XmlDocument, ByRef cNode As Xml.XmlElement, ByVal iParentForm As Windows.Forms.Form) As Boolean
        ' Hands the call to the wizard's own RunWithDoc with the boolean argument set to True.
        Return WADdlgBICommandWizard.RunWithDoc(cDoc, cNode, True, iParentForm)
    End Function


    Public Shared Function Run(ByRef cNode As WADcParameterInstance, _
                                                    ByVal iParentForm As Windows.Forms.Form, _
                                                    ByVal iSize As Integer(), _
                                                    Optional ByVal iIndex As Integer = -1) As EnumCommandEditResult


        ' createNode is called before cNode.Node is read. The command count is taken now so the
        ' result can be compared with the state before editing.
        cNode.createNode()
        Dim lOldNum As Integer = WADsBIXDoc.countCommandChildren(cNode.Node)
        Dim lOldhasCmds As Boolean = lOldNum > 0
        Dim lResult As EnumCommandEditResult = Run(cNode.Node, iParentForm, iSize)
        ' Sets the parameter value to %NV% when there were no commands and the user cancelled.
        If (lResult = EnumCommandEditResult.Cancel AndAlso (Not lOldhasCmds)) Then
            'Special functionality
            'if a node is empty and I cancel, the result is nothing (like no node was selected)
            cNode.setValue("%NV%", True)
        End If

        ' Also sets %NV% after any outcome that leaves no commands. For example, when a parameter
        ' with 2 commands has all of them deleted, the count is 0 and the value is set.
        If Not cNode.Node Is Nothing AndAlso WADsBIXDoc.countCommandChildren(cNode.Node) = 0 Then
            cNode.setValue("%NV%", True)
        End If


        Return lResult
    End Function


    'this method is used by the bex command wizard to run the sequence
    'editor for the argument
    Public Shared Function Run(ByVal iParentNode As Xml.XmlElement, _
            ByVal iParentForm As Windows.Forms.Form, _
            ByVal iSize As Integer()) _
            As EnumCommandEditResult
        Dim lCmdEditRC As EnumCommandEditResult

        ' When exactly one command exists it is handed in as the node to edit, so the
        ' single-command wizard opens on it. With 0 or 2+ commands the node is Nothing.
        Dim lCurrentNumber As Integer = WADsBIXDoc.countCommandChildren(iParentNode)
        Dim lIsNumberCommand As Boolean = lCurrentNumber > 0

        Dim lCommandNode As Xml.XmlElement = Nothing
        If lCurrentNumber = 1 Then
            lCommandNode = WADsBIXDoc.getNthCommandChild(iParentNode, 0)

        End If
        ' Allows both next-command and delete, and uses no index.
        lCmdEditRC = Run(lCommandNode, iParentNode, True, True, iParentForm, -1)
        If lCmdEditRC <> EnumCommandEditResult.Cancel Then
            'setting the zero marker of the parent node
            SetZeroMarkerIfEmpty(iParentNode)
        End If
        Return lCmdEditRC
    End Function

    Private Shared Function RunSingleCommandXXX(ByRef cNode As WADcParameterInstance, _
                                                    ByVal iParentForm As Windows.Forms.Form, _
                                                    Optional ByVal iIndex As Integer = -1) As EnumCommandEditResult

        cNode.createNode()
        Dim lCommandNode As Xml.XmlElement = Nothing
        ' Starts the single-command wizard with no existing command under the parameter's node,
        ' and sets %NV% when the user cancels.
        Dim lResult As EnumCommandEditResult = RunSingleCommand(lCommandNode, cNode.Node, iParentForm, Nothing, iIndex)

        If lResult = EnumCommandEditResult.Cancel Then
            'Special functionality
            'if a node is empty and I cancel, the result is nothing (like no node was selected)
            cNode.setValue("%NV%", True)
        End If

    End Function


    Private Shared Function RunSingleCommand(ByRef cNode As System.Xml.XmlElement, _
            ByVal iParentNode As Xml.XmlElement, _
            ByVal iParentForm As Windows.Forms.Form, _
            ByVal iSize As Integer(), _
            Optional ByVal iIndex As Integer = -1) _
            As EnumCommandEditResult

        Dim lCmdEditRC As EnumCommandEditResult
        ' Forwards to the command wizard with both next-command and delete allowed.
        lCmdEditRC = WADdlgBICommandWizard.Run(cNode, iParentNode, True, True, iParentForm, iSize, -1)
        Return lCmdEditRC
    End Function


    'runs in a wizard like manner, but several commands
    Private Shared Function RunSingleCommandOLX(ByRef cNode As System.Xml.XmlElement, _
            ByVal iParentNode As Xml.XmlElement, _
            ByVal iParentForm As Windows.Forms.Form, _
            ByVal iSize As Integer(), _
            Optional ByVal iIndex As Integer = -1) _
            As EnumCommandEditResult

        ' When the wizard returns FinishedContinue, the sequence form opens on the same parent. It
        ' maps OK to Finished and Cancel to Cancel, and any other dialog result leaves
        ' FinishedContinue as the return value.
        Dim lCmdEditRC As EnumCommandEditResult
        lCmdEditRC = WADdlgBICommandWizard.Run(cNode, iParentNode, True, True, iParentForm, iSize, -1)
        If lCmdEditRC = EnumCommandEditResult.FinishedContinue Then
            Dim lCmdDlg As New WADdlgCommandSequence
            lCmdDlg.ParentNode = iParentNode
            lCmdDlg.DialogResult = System.Windows.Forms.DialogResult.None
            System.Windows.Forms.Application.DoEvents()
            Select Case WADDialogStarter.ShowDialog(lCmdDlg, iParentForm, Nothing, Nothing)
                Case System.Windows.Forms.DialogResult.Cancel : Return EnumCommandEditResult.Cancel
                Case System.Windows.Forms.DialogResult.OK : Return EnumCommandEditResult.Finished
            End Select


        End If
        Return lCmdEditRC
    End Function

    'this procedure handles the wizard metaphore for a command chain
    'it will store the result (the chain) only in case the user completed the dialog
    'page
    Public Shared Function Run(ByRef cNode As System.Xml.XmlElement, _
            ByVal iParentNode As Xml.XmlElement, _
            ByVal iAllowNextCommand As Boolean, _
            ByVal iAllowDelete As Boolean, _
            ByVal iParentForm As Windows.Forms.Form, _
            Optional ByVal iIndex As Integer = -1) _
            As EnumCommandEditResult

        ' Preconditions: a parent must be given, cNode is either Nothing or a direct child of that
        ' parent, and no index is expected.
        Log.Debug.Assert(Not iParentNode Is Nothing, "No information provided", "")
        Log.Trace.Assert(cNode Is Nothing OrElse cNode.ParentNode Is iParentNode, "No information provided")
        Log.Debug.Assert(iIndex = -1, "No information provided", "")

        Dim lCommandNode As Xml.XmlElement
        Dim lNode As Xml.XmlElement

        'this behavior was related to the clusters command
        'in this case, only a single command is permitted
        Dim lRealParentNode As Xml.XmlElement = iParentNode

        ' With next commands disallowed, the wizard edits the real parent directly, with no
        ' cloning and no sequence form.
        If Not iAllowNextCommand Then
            Return WADdlgBICommandWizard.Run(cNode, iParentNode, iAllowNextCommand, iAllowDelete, iParentForm, Nothing, iIndex)
        End If


        ' All editing below happens on this deep copy. A Cancel returns without CommitNode, so the
        ' real parent stays as it was.
        lNode = CType(iParentNode.CloneNode(True), Xml.XmlElement)
        lCommandNode = Nothing
        ' Finds the copy's counterpart of cNode so the wizard edits the cloned command, not the
        ' original.
        lCommandNode = WADsBIXDoc.getCorrespondingNode(lNode, iParentNode, cNode)
        Log.Debug.Assert(cNode Is Nothing OrElse Not lCommandNode Is Nothing, "No information provided", "")

        Dim lGoToOrderCommand As Boolean = True
        'decide to continue with a multiple command follow-up
        'if the card has only one selection
        Dim lCmdEditRC As EnumCommandEditResult
        ' With 0 or 1 command the single-command wizard runs first, and only FinishedContinue goes
        ' on to the sequence form. With 2 or more commands, for example 3, lGoToOrderCommand stays
        ' True and the sequence form opens directly.
        If WADsBIXDoc.countCommandChildren(lNode) <= 1 Then
            'single command sequence
            lCmdEditRC = RunSingleCommand(lCommandNode, lNode, iParentForm, Nothing, iIndex)
            Select Case lCmdEditRC
                Case EnumCommandEditResult.FinishedContinue
                    lGoToOrderCommand = True
                Case Else
                    lGoToOrderCommand = False
            End Select
        End If
        If lGoToOrderCommand Then
            lCmdEditRC = RunMultipleCommands(lCommandNode, lNode, iAllowNextCommand, iAllowDelete, iParentForm, iIndex)
        End If
        Select Case lCmdEditRC
            Case EnumCommandEditResult.Finished, EnumCommandEditResult.FinishedContinue
                ' Copies the edited clone into the real parent.
                CommitNode(iParentNode, lNode)

                ' Maps the edited command back into the real tree so the caller's ByRef cNode
                ' refers to the committed element. This happens only if that command is still a
                ' child of the clone.
                If Not lCommandNode Is Nothing AndAlso lCommandNode.ParentNode Is lNode Then
                    cNode = WADsBIXDoc.getCorrespondingNode(iParentNode, lNode, lCommandNode)
                End If
                ' Once commands are committed, a %NV% value attribute on the parent is removed.
                If iParentNode.HasAttribute("value") AndAlso iParentNode.GetAttribute("value") = "%NV%" Then iParentNode.RemoveAttribute("value")
                Log.Debug.Assert(cNode Is Nothing OrElse cNode.ParentNode Is iParentNode, "No information provided", "")
                SetZeroMarkerIfEmpty(iParentNode)
                RaiseAfterChangeEvent(iParentNode)
                ' Callers always see Finished for both finishing results.
                Return EnumCommandEditResult.Finished
            Case EnumCommandEditResult.Deleted
                ' Clears the commands on the real parent, because the deletion happened only on
                ' the clone.
                DeleteAllCommandChildren(iParentNode)
                SetZeroMarkerIfEmpty(iParentNode)
                RaiseAfterChangeEvent(iParentNode)
                Return EnumCommandEditResult.Deleted
            Case EnumCommandEditResult.Cancel
                Return EnumCommandEditResult.Cancel
            Case Else

                Log.Trace.Fail("NEVER", "")
                Return EnumCommandEditResult.Cancel
        End Select


    End Function

    Private Shared Sub SetZeroMarkerIfEmpty(ByVal iNode As Xml.XmlElement)

        If iNode.LocalName = "param" Then
            If WADsBIXDoc.countCommandChildren(iNode) = 0 Then
            End If
        End If
    End Sub

    Private Shared Sub RaiseAfterChangeEvent(ByVal iNode As Xml.XmlNode)
        WADdlgBICommandWizard.RaiseAfterChangeEvent(iNode)
    End Sub

    Private Shared Sub CommitNode(ByVal iNodeTarget As Xml.XmlElement, ByVal iNodeSource As Xml.XmlElement)
        WADdlgBICommandWizard.CommitNode(iNodeTarget, iNodeSource)
    End Sub

    Private Shared Function RunMultipleCommands(ByRef cNode As System.Xml.XmlElement, _
            ByVal iParentNode As Xml.XmlElement, _
            ByVal iAllowNextCommand As Boolean, _
            ByVal iAllowDelete As Boolean, _
            ByVal iParentForm As Windows.Forms.Form, _
            Optional ByVal iIndex As Integer = -1) _
            As EnumCommandEditResult

        ' A fresh form for each call. ParentNode is set before showing it so that Load's Init
        ' lists the cloned commands.
        Dim lDlg As New WADdlgCommandSequence
        lDlg.ParentNode = iParentNode
        lDlg.DialogResult = System.Windows.Forms.DialogResult.None
        System.Windows.Forms.Application.DoEvents()
        Dim lDlgResult As System.Windows.Forms.DialogResult
        lDlgResult = WADDialogStarter.ShowDialog(lDlg, iParentForm, Nothing, Nothing)
        lDlg.Dispose()

        ' The outcome comes from DialogCommandResult, and the WinForms result returned by
        ' ShowDialog is not used.
        Select Case lDlg.DialogCommandResult
            Case EnumCommandEditResult.Cancel
                Return EnumCommandEditResult.Cancel
            Case EnumCommandEditResult.Finished
                Return EnumCommandEditResult.Finished
            Case EnumCommandEditResult.Deleted
                ' Deletes the commands from the node passed in as well, so the caller sees them
                ' gone even if the form removed them only from its own reference.
                DeleteAllCommandChildren(iParentNode)
                Return EnumCommandEditResult.Deleted
            Case Else
                Log.Trace.Fail("NEVER", "")

        End Select
        ' Any unexpected outcome is treated as Cancel.
        Return EnumCommandEditResult.Cancel


    End Function

    Private Shared Sub DeleteAllCommandChildren(ByVal iParentNode As Xml.XmlElement)
        Dim lNode As Xml.XmlElement
        ' Removes the first command child on each pass until none are left. Each pass lowers the
        ' count, so the loop ends, and children that are not commands stay in place.
        While WADsBIXDoc.countCommandChildren(iParentNode) > 0
            lNode = WADsBIXDoc.getFirstCommandChild(iParentNode)
            lNode.ParentNode.RemoveChild(lNode)
        End While
    End Sub

    ''' <summary>
    ''' A list row for one command element, kept in Tag. Its text is the 1-based position, and its
    ''' two sub-items are the type attribute and the description.
    ''' </summary>
    Friend Class CommandListViewItem
        Inherits System.Windows.Forms.ListViewItem


        ''' <summary>
        ''' The shared tables are keyed by the command's type attribute. Reset replaces only the
        ''' quality table, so the caption and description tables keep their entries across rebuilds.
        ''' </summary>
        Private Shared sHshQuality As New Hashtable
        Private Shared sHshCaptionTexts As New Hashtable
        Private Shared sHshDescriptionTexts As New Hashtable

        Friend ReadOnly Property Node() As Xml.XmlElement
            Get
                Return CType(Tag, Xml.XmlElement)
            End Get
        End Property

        Friend Shared Sub Reset()
            sHshQuality = New Hashtable
        End Sub

        Friend Sub New(ByVal iCommandNode As Xml.XmlElement, ByVal iIndex As Integer)

            Dim lCommandType As String = iCommandNode.GetAttribute("type")
            ' For example, the command with iIndex 0 appears as row 1.
            Text = (iIndex + 1).ToString()
            Tag = iCommandNode

            Dim lCaption As String
            Dim lDescription As String


            Dim lEntry As WADcMetadata.MItemEntry
            'check if I already know the texts of the object
            If sHshCaptionTexts.ContainsKey(lCommandType) Then
                lCaption = CStr(sHshCaptionTexts(lCommandType))
                lDescription = CStr(sHshDescriptionTexts(lCommandType))

            Else
                lEntry = WADcMetadata.getMItem(lCommandType.ToUpper)
                If lEntry IsNot Nothing Then
                    lCaption = lEntry.Caption
                    lDescription = lEntry.Description
                End If
                ' An empty or unknown metadata text falls back to the type name.
                If lCaption = String.Empty Then lCaption = lCommandType
                If lDescription = String.Empty Then lDescription = lCommandType
                ' Add cannot meet a duplicate key, because this branch runs only when the key is
                ' not yet present.
                sHshCaptionTexts.Add(lCommandType, lCaption)
                sHshDescriptionTexts.Add(lCommandType, lDescription)
            End If


            ' The row shows the raw type attribute and the description. The caption is cached but
            ' not displayed in the list.
            SubItems.Add(New ListViewItem.ListViewSubItem(Me, _
                                    iCommandNode.GetAttribute("type")))
            SubItems.Add(New ListViewItem.ListViewSubItem(Me, _
                        lDescription))
        End Sub

    End Class

End Class
