' A three-step wizard dialog for editing one XML command element. The user picks a command type,
' then a target, then parameter values. mStepNo drives the flow: 0 is selection, 1 is target, 2 is
' parameters and 3 is finished. GoNext commits the current page and advances, skipping the target
' page for untargeted commands, and SetWizardPageVisibility binds mCommandNode to the target and
' parameter controls for the current step. Run edits a deep clone and, depending on
' DialogResultCommand, merges it back into the original, inserts it into the parent, or removes
' the original. CommandNode and mXDoc must be set before the form loads, because Load reads the
' node and a type change creates elements in mXDoc.
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects

Public Class WADdlgBICommandWizard

    ''' <summary>
    ''' Document in which CreateNewCommandNodeIfDifferent creates replacement command elements; both
    ''' Run and RunWithDoc assign it before showing the dialog.
    ''' </summary>
    Friend WithEvents mXDoc As Xml.XmlDocument

    ''' <summary>
    ''' The result starts as Cancel, so closing the window without Next, Delete or Cancel reports
    ''' Cancel to Run. When an existing node with a usable type is passed in, that type is
    ''' preselected and GoNext jumps straight past the selection page.
    ''' </summary>
    Private Sub WADfrmCommandWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.DialogResultCommand = WADdlgCommandSequence.EnumCommandEditResult.Cancel
        ' Init Select
        ctlSelectCommand.tpgList.Text = "   " + WADR3Text.WADText("104", "Favourite Commands") + "   "
        ctlSelectCommand.tpgTree.Text = "   " + WADR3Text.WADText("105", "All Commands") + "   "

        ctlSelectCommand.pctObjectLogo.Visible = False

        ctlSelectCommand.RegKey = "WAD_CMD"
        ctlSelectCommand.FirstColHeader = WADR3Text.WADText("074", "Command")
        ctlSelectCommand.SecondColHeader = "CMD"
        ctlSelectCommand.ThirdColHeader = WADR3Text.WADText("073", "Description")
        ctlSelectCommand.DefaultView = View.SmallIcon

        ctlSelectCommand.LoadLeafImages = False


        Dim nReturn As Integer
        ' Fills the selection control from the root element of the command configuration document.
        nReturn = ctlSelectCommand.Init(Nothing, wadconst.Resources.DialogConfigCommandXDoc.DocumentElement)

        Me.Text = WADR3Text.WADText("A01", "Edit Command")

        btnBack.Text = WADR3Text.cBACK
        btnDelete.Text = WADR3Text.cDELETE
        btnCancel.Text = WADR3Text.cCANCEL
        btnNextCommand.Text = WADR3Text.WADText("910", "Next Command")

        ' mStepNo is still 0 here, so the selection page is shown first and Next stays disabled.
        Me.SetWizardPageVisibility()
        ctlSelectCommand.txtObjectInfo.Text = WADR3Text.WADText("816", "Please select a command...")
        Dim strLongText As String = ""
        strLongText = WADR3Text.WADText("822", "Select one of your favourites commands or one from all available commands.") + "  " + WADR3Text.WADText("829", "Use the checkboxes in the tree to select the commands you want to have displayed in your favourite list.") + "  " + WADR3Text.WADText("A30", "You can switch views in the favourites list via the context menu or use of 'F2'.")
        ctlSelectCommand.txtObjectLongText.Text = strLongText

        If mCommandNode IsNot Nothing Then
            ctlSelectCommand.SelectedTypeName = mCommandNode.GetAttribute("type")
            ' The type "??" is treated as no selection, which keeps the wizard on the selection
            ' page with nothing chosen.
            If ctlSelectCommand.SelectedTypeName = "??" Then
                ctlSelectCommand.SelectedTypeName = Nothing
            Else
                ' Because the preselected type equals the node's own type,
                ' CreateNewCommandNodeIfDifferent keeps the existing node, so its target and
                ' parameters survive into the next page.
                GoNext()
            End If
        End If

    End Sub


#Region "Members"


    Protected WithEvents oMyTemplate As WebTemplate
    Protected Property MyTemplate() As WebTemplate
        Get
            Return Me.oMyTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            If Value IsNot Me.oMyTemplate Then
                Me.oMyTemplate = Value
            End If
            Me.oMyTemplate = Value
        End Set
    End Property

    ''' <summary>
    ''' The element being edited. In Run it is a deep clone of the caller's node, so edits reach the
    ''' document only when Run commits them; the setter checks that the element's local name is
    ''' "command".
    ''' </summary>
    Private mCommandNode As System.Xml.XmlElement
    Private Property CommandNode() As System.Xml.XmlElement
        Get
            Return mCommandNode
        End Get
        Set(ByVal Value As System.Xml.XmlElement)
            If Value IsNot Nothing Then
                Log.Trace.Assert(Value.LocalName = "command", _
                            "No information provided")
            End If
            mCommandNode = Value
        End Set
    End Property

    ''' <summary>
    ''' Controls whether the Next Command button appears on the parameters page; Run and RunWithDoc
    ''' set it from their callers.
    ''' </summary>
    Private mAllowNextCommand As Boolean = True
    Private Property AllowNextCommand() As Boolean
        Get
            Return mAllowNextCommand
        End Get
        Set(ByVal Value As Boolean)
            mAllowNextCommand = Value
        End Set
    End Property

    ''' <summary>
    ''' Together with a non-null command node, decides whether Delete is shown on the target and
    ''' parameters pages.
    ''' </summary>
    Private mAllowDeleteCommand As Boolean = True
    Private Property AllowDeleteCommand() As Boolean
        Get
            Return mAllowDeleteCommand
        End Get
        Set(ByVal Value As Boolean)
            mAllowDeleteCommand = Value
        End Set
    End Property

#End Region

#Region "Command Wizard Pages"

    ''' <summary>
    ''' Shows the controls for the page given by mStepNo. Step 3 has no case, so finishing leaves
    ''' the last page's layout untouched. Each visit first unbinds the target and parameter controls
    ''' and then binds them to the current node.
    ''' </summary>
    Private Sub SetWizardPageVisibility()

        Const cPAGE_SELECT_COMMAND As Integer = 0
        Const cPAGE_TARGET As Integer = 1
        Const cPAGE_PARAMETERS As Integer = 2

        Select Case mStepNo
            Case cPAGE_SELECT_COMMAND
                ctlSelectCommand.Visible = True
                pnlObjectInfo.Visible = False
                pnlContent.Visible = False
                btnBack.Visible = False
                ' Next stays disabled until the selection control reports a selected entry through
                ' SelectedEntry.
                btnNext.Enabled = False
                btnNext.Text = WADR3Text.cNEXT
                btnNextCommand.Visible = False
                btnDelete.Visible = False
                txtTopName.Text = WADR3Text.WADText("953", "Select a Command")
                txtTopDescription.Text = WADR3Text.WADText("830", "Select a command from your favorites list or from a list of commands by marking the appropriate command.") & " " & _
                                         WADR3Text.WADText("826", "Once you have selected a command from the list of all commands by selecting the checkbox,") & " " & _
                                         WADR3Text.WADText("819", "the command appears in the favorites list.")
                Me.AccessibleName = txtTopName.Text & "." & txtTopDescription.Text
                ' Both controls are unbound on the selection page, since choosing another type
                ' there replaces mCommandNode with a new element.
                ctlCommandTarget.MDItemNode = Nothing
                ctlCommandParameter.MDItemNode = Nothing

            Case cPAGE_TARGET
                ctlSelectCommand.Visible = False
                pnlObjectInfo.Visible = True
                pnlContent.Visible = True
                ctlCommandTarget.Visible = True
                ctlCommandParameter.Visible = False


                btnBack.Visible = True
                btnNext.Enabled = True
                btnNext.Text = WADR3Text.cNEXT
                btnNextCommand.Visible = False
                ' Delete is offered only when there is a node to delete and the caller allows
                ' deleting.
                btnDelete.Visible = mCommandNode IsNot Nothing AndAlso AllowDeleteCommand


                txtTopName.Text = WADR3Text.WADText("831", "Determine the Command Target (Data Provider or Web Item)")
                txtTopDescription.Text = WADR3Text.WADText("832", "Determine the Data Provider or Web Item to Which the Command Refers.")

                Me.AccessibleName = txtTopName.Text & "." & txtTopDescription.Text

                ctlCommandTarget.MDItemNode = Nothing
                ctlCommandTarget.MDItemNode = mCommandNode
                ctlCommandParameter.MDItemNode = Nothing

            Case cPAGE_PARAMETERS
                ctlSelectCommand.Visible = False
                pnlObjectInfo.Visible = True
                pnlContent.Visible = True
                ctlCommandTarget.Visible = False
                ctlCommandParameter.Visible = True
                btnBack.Visible = True
                btnNext.Enabled = True
                btnNext.Text = WADR3Text.cOK
                btnDelete.Visible = mCommandNode IsNot Nothing AndAlso AllowDeleteCommand
                ' Next Command appears only on the last page, because it finishes the wizard with
                ' FinishedContinue.
                btnNextCommand.Visible = AllowNextCommand
                txtTopName.Text = WADR3Text.WADText("818", "Determine the Paramaters for the Command")
                ' The '&1' placeholder receives the Next Command caption, so the instruction names
                ' the actual button.
                txtTopDescription.Text = WADR3Text.WADText("820", "Assign the required values to the parameters. ") & " " & _
                                         WADR3Text.WADText("828", "To copy the default value, leave the entry as it is.") & " " & _
                                         WADR3Text.WADText("827", "To Create a Command Sequence, Choose '&1'.", btnNextCommand.Text)

                Me.AccessibleName = txtTopName.Text & "." & txtTopDescription.Text
                ctlCommandTarget.MDItemNode = Nothing
                ctlCommandTarget.MDItemNode = mCommandNode


                ctlCommandParameter.MDItemNode = Nothing
                ctlCommandParameter.MDItemNode = mCommandNode
        End Select
    End Sub

#End Region

#Region "Internal Working State"


    ''' <summary>
    ''' Current wizard step, from 0 to 3. GoOnEditSecond is set only when the wizard finishes
    ''' through Next Command, and Run asserts that it matches the returned result.
    ''' </summary>
    Private mStepNo As Integer
    Private GoOnEditSecond As Boolean = False
    Public DialogResultCommand As WADdlgCommandSequence.EnumCommandEditResult = _
                                    WADdlgCommandSequence.EnumCommandEditResult.Cancel

#End Region

#Region "Widget State Navigation"

    ''' <summary>
    ''' Works in two passes: the first commits the current step and advances mStepNo, and the second
    ''' either shows the new page or finishes. Example: an untargeted command at step 0 goes 0+2=2
    ''' and opens the parameters page; from step 2 it goes to 3 and finishes. Setting DialogResult
    ''' ends the modal loop, and Hide keeps the form alive so Run can still read CommandNode.
    ''' </summary>
    Private Sub GoNext(Optional ByVal iGoOnEditSecond As Boolean = False)
        Me.SuspendLayout()
        GoOnEditSecond = False
        'Commit
        Select Case mStepNo
            Case 0
                ' With no type selected the wizard stays on the selection page.
                If Not CreateNewCommandNodeIfDifferent() Then
                    Me.ResumeLayout()
                    Return
                End If
                ' A targeted command stops at the target page; the return skips the second pass.
                If IsTargetedCommand(mCommandNode) Then
                    mStepNo = 1
                    SetWizardPageVisibility()
                    Me.ResumeLayout()
                    Return
                Else
                    mStepNo += 2
                End If
            Case 1
                ' The target control is hidden and unbound before its parameters are cleaned up
                ' and the step advances.
                ctlCommandTarget.Visible = False
                ctlCommandTarget.MDItemNode = Nothing
                'Remove spurious parameters in target
                RemoveSpuriousParametersOfCommandNodeForSetMItemParameterCommands()
                mStepNo += 1
            Case 2
                ctlCommandParameter.Visible = False
                ctlCommandParameter.MDItemNode = Nothing
                mStepNo += 1
        End Select

        Select Case mStepNo
            Case 0
                SetWizardPageVisibility()
                Me.ResumeLayout()
                Return
            Case 1
                SetWizardPageVisibility()
                Me.ResumeLayout()
                Return
            Case 2
                SetWizardPageVisibility()
                Me.ResumeLayout()
                Return
            ' Step 3 is reached only from the parameters page; only then does the button that was
            ' pressed decide between Finished and FinishedContinue.
            Case 3
                GoOnEditSecond = iGoOnEditSecond
        End Select
        If GoOnEditSecond Then
            Me.DialogResultCommand = WADdlgCommandSequence.EnumCommandEditResult.FinishedContinue
        Else
            Me.DialogResultCommand = WADdlgCommandSequence.EnumCommandEditResult.Finished
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ResumeLayout()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Steps back one page. The target page is skipped for untargeted commands, because it was
    ''' never shown: from 2 the step goes to 1 and then to 0. At step 0 there is no earlier page, so
    ''' the Back button is hidden.
    ''' </summary>
    Private Sub GoBack()
        If mStepNo > 0 Then
            mStepNo -= 1
            If mStepNo = 1 AndAlso Not IsTargetedCommand(mCommandNode) Then mStepNo = 0
            SetWizardPageVisibility()
        Else
            Log.Debug.Assert(False, "Attempt to go back past 0 ", "")
            btnBack.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when no type is selected. Otherwise it fills the header from the type's
    ''' metadata, or clears it when the metadata is unknown. A node of the same type is kept with
    ''' all its content. A node of a different type is detached from its parent, if it has one, and
    ''' replaced by a fresh element that carries only the type attribute. In Run the node is an
    ''' unparented clone, so the detach affects only nodes handed in directly, as in RunWithDoc.
    ''' </summary>
    Private Function CreateNewCommandNodeIfDifferent() As Boolean

        If ctlSelectCommand.SelectedTypeName Is Nothing Then Return False

        Dim oMitem As WADcMetadata.MItemEntry = WADcMetadata.getMItem(ctlSelectCommand.SelectedTypeName)
        If oMitem IsNot Nothing Then
            txtObjectInfo.Text = oMitem.Caption + " [" + oMitem.MItemName + "]"
            txtObjectLongText.Text = oMitem.Description
            Try
                ' If the icon cannot be loaded, the header shows no image instead of failing.
                pctObjectLogo.Image = com.sap.bi.et.common.BExSharedImageList.SmallImageList.Images(wadconst.Resources.WADImages.IconIndex_bicommand)
            Catch ex As Exception
                pctObjectLogo.Image = Nothing
            End Try


        Else
            txtObjectInfo.Text = ""
            txtObjectLongText.Text = ""
            pctObjectLogo.Image = Nothing
        End If

        If mCommandNode IsNot Nothing AndAlso _
            mCommandNode.GetAttribute("type") = ctlSelectCommand.SelectedTypeName Then
            Return True
        End If
        If mCommandNode IsNot Nothing AndAlso _
           mCommandNode.ParentNode IsNot Nothing Then
            mCommandNode.ParentNode.RemoveChild(mCommandNode)
        End If
        mCommandNode = mXDoc.CreateElement("bi", _
            "command", "http://xml.sap.com/2005/01/bi/wad/bisp")
        mCommandNode.SetAttribute("type", ctlSelectCommand.SelectedTypeName)

        Return True
    End Function

    ''' <summary>
    ''' Runs after the target page. It acts only on commands that set an item parameter and have a
    ''' parameter node, and leaves the cleanup of that node's child parameters to WADsBIXDoc.
    ''' </summary>
    Private Sub RemoveSpuriousParametersOfCommandNodeForSetMItemParameterCommands()
        ' This procedure is for securety... but the Target has to have been set

        If mCommandNode Is Nothing Then Exit Sub
        If Not WADcCommand.IsSetMItemParameterCommand(mCommandNode) Then Exit Sub
        Dim lParameterNode As System.Xml.XmlElement = WADcCommand.getMItemParameterNode(mCommandNode)
        If lParameterNode Is Nothing Then Exit Sub
        WADsBIXDoc.RemoveSpuriosBIParamChildNodes(lParameterNode)
    End Sub

    ''' <summary>
    ''' Merges the edited copy into the original in place by aligning attributes and children, so
    ''' existing references to the original element stay valid. Nothing happens when the serialized
    ''' XML is identical. When there is no original, nothing is merged.
    ''' </summary>
    Public Shared Sub CommitNode(ByVal iOrigCommandNode As System.Xml.XmlElement, ByVal iCommandNode As System.Xml.XmlElement)
        'Falls nichts gesetzt ist, muß der Knoten bereits vorher existiert haben
        If iOrigCommandNode Is Nothing OrElse _
            iCommandNode.OuterXml <> iOrigCommandNode.OuterXml Then

            If iOrigCommandNode Is Nothing Then
                Log.Debug.Fail("NEVER", "")
                iOrigCommandNode = iCommandNode
                Exit Sub
            End If
            BExXMLShared.AlignElementAttributes(iOrigCommandNode, iCommandNode)
            BExXMLShared.AlignChildren(iOrigCommandNode, iCommandNode)
            RaiseAfterChangeEvent(iOrigCommandNode)
        End If
    End Sub

    ''' <summary>
    ''' Raises the change notification only when the owner document is a BExXMLDoc; for a plain
    ''' XmlDocument it does nothing.
    ''' </summary>
    Public Shared Sub RaiseAfterChangeEvent(ByVal iNode As Xml.XmlNode)
        If TypeOf iNode.OwnerDocument Is BExXMLDoc Then
            CType(iNode.OwnerDocument, BExXMLDoc).RaiseAfterChange()
        End If
    End Sub


#End Region

#Region "Form Eventhandler"

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Message.MsgBox("No help for the wicked", MsgBoxStyle.OkOnly, Nothing)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        GoNext(False)
    End Sub

    ''' <summary>
    ''' Finishes like Next, but reports FinishedContinue so the caller can go on to another command.
    ''' </summary>
    Private Sub btnNextCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextCommand.Click
        GoNext(True)
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResultCommand = WADdlgCommandSequence.EnumCommandEditResult.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Back stays enabled after each step back; on the first page the button itself is hidden.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GoBack()
        btnBack.Enabled = True
    End Sub



#End Region

#Region "User interaction Eventhandler"
    ''' <summary>
    ''' Key presses go to the selection control only while the selection page is visible.
    ''' </summary>
    Private Sub WADdlgBICommandWizard_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If ctlSelectCommand IsNot Nothing AndAlso ctlSelectCommand.Visible Then
            ctlSelectCommand.F2KeyDown(e)
        End If
    End Sub

    ''' <summary>
    ''' Creating or selecting an entry in the selection control advances at once, just as Next does.
    ''' </summary>
    Private Sub Handle_Command_Selected() Handles ctlSelectCommand.CreatedOrSelectedEntry
        GoNext()
    End Sub
    ''' <summary>
    ''' Enables Next only while the selection control reports a selected entry.
    ''' </summary>
    Private Sub SelectLayout_SelectedEntry(ByVal iTrue As Boolean) Handles ctlSelectCommand.SelectedEntry
        btnNext.Enabled = iTrue
    End Sub

#End Region

#Region "Calling Pattern"


    ''' <summary>
    ''' Edits cNode directly in cDoc without cloning. On OK, cNode receives the dialog's node, which
    ''' is a new unattached element if the type was changed. Cancel and Delete return False, since
    ''' neither sets DialogResult to OK.
    ''' </summary>
    Public Overloads Shared Function RunWithDoc(ByVal cDoc As Xml.XmlDocument, ByRef cNode As Xml.XmlElement, ByVal iAllowNextCommand As Boolean, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim oDlg As New WADdlgBICommandWizard
        Log.Debug.Assert(cDoc IsNot Nothing, "No information provided", "")
        oDlg.mXDoc = cDoc
        oDlg.AllowNextCommand = iAllowNextCommand
        oDlg.CommandNode = cNode
        oDlg.mXDoc = cDoc


        If WADconst.WADDialogStarter.ShowDialog(oDlg, iParentForm, Nothing, Nothing) = Windows.Forms.DialogResult.OK Then
            cNode = oDlg.CommandNode
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Edits a clone so that Cancel leaves the document unchanged. On finish, an existing node is
    ''' merged back and cNode points to the original again. A new node is appended when iIndex is -1
    ''' or larger than the command count, and otherwise inserted before the command child at iIndex.
    ''' Example: with 3 command children and iIndex 5, the node is appended.
    ''' </summary>
    Public Overloads Shared Function Run(ByRef cNode As Xml.XmlElement, ByVal iParentNode As Xml.XmlElement, _
                                    ByVal iAllowNextCommand As Boolean, ByVal iAllowDelete As Boolean, _
                                    ByVal iParentForm As System.Windows.Forms.Form, ByVal iSize() As Integer, Optional ByVal iIndex As Integer = -1) As WADdlgCommandSequence.EnumCommandEditResult
        Log.Debug.Assert(iParentNode IsNot Nothing, "No information provided", "")
        Log.Trace.Assert(cNode Is Nothing OrElse cNode.ParentNode Is iParentNode, _
                            "No information provided")
        Log.Debug.Assert(cNode Is Nothing OrElse cNode.OwnerDocument Is iParentNode.OwnerDocument, _
                            "No information provided", "")
        Dim oDlg As WADdlgBICommandWizard
        Dim lOrigCommandNode As System.Xml.XmlElement = cNode
        ' If the command child at iIndex is not cNode, the index is dropped (set to -1) and cNode
        ' is used as it stands.
        If Not cNode Is Nothing And iIndex >= 0 Then
            If WADsBIXDoc.getNthCommandChild(iParentNode, iIndex) IsNot cNode Then
                Log.Trace.Assert(BExTrace.TrcApp.TraceVerbose, "Mismatch in position and index =  " & iIndex.ToString & " Parent=" & iParentNode.OuterXml & " cNode = " & cNode.OuterXml)
                iIndex = -1
            End If
        End If
        If cNode IsNot Nothing Then
            ' The deep clone has no parent but stays in the same owner document, so it can later
            ' be inserted into iParentNode.
            cNode = CType(cNode.CloneNode(True), System.Xml.XmlElement)
        End If
        oDlg = New WADdlgBICommandWizard
        oDlg.CommandNode = cNode
        oDlg.AllowNextCommand = iAllowNextCommand
        oDlg.AllowDeleteCommand = iAllowDelete

        Log.Debug.Assert(cNode Is Nothing OrElse cNode.OwnerDocument Is iParentNode.OwnerDocument, "No information provided", "")
        oDlg.mXDoc = iParentNode.OwnerDocument

        WADconst.WADDialogStarter.ShowDialog(oDlg, iParentForm, Nothing, Nothing)
        Select Case oDlg.DialogResultCommand
            Case WADdlgCommandSequence.EnumCommandEditResult.Finished, WADdlgCommandSequence.EnumCommandEditResult.FinishedContinue
                Dim lCommandNode As System.Xml.XmlElement = oDlg.CommandNode
                Log.Trace.Assert(lCommandNode IsNot Nothing, "No information provided")
                Log.Debug.Assert(WADsBIXDoc.isCommandNode(lCommandNode), "No information provided", "")
                Log.Debug.Assert(BExXMLShared.isDistinctSubtreeNodes(iParentNode, lCommandNode), "No information provided", "")
                If lOrigCommandNode IsNot Nothing Then
                    Log.Debug.Assert(lOrigCommandNode IsNot lCommandNode, "No information provided", "")
                    CommitNode(lOrigCommandNode, lCommandNode)
                    cNode = lOrigCommandNode
                Else
                    If iIndex = -1 Or iIndex > WADsBIXDoc.countCommandChildren(iParentNode) Then
                        cNode = CType(iParentNode.InsertBefore(lCommandNode, Nothing), System.Xml.XmlElement)
                    Else
                        cNode = CType(iParentNode.InsertBefore(lCommandNode, WADsBIXDoc.getNthCommandChild(iParentNode, iIndex)), System.Xml.XmlElement)
                    End If
                    'delete the "old" value of the "Stand-alone command box" from the parent's command node
                    If iParentNode.HasAttribute("value") AndAlso iParentNode.GetAttribute("value") = "%NV%" Then iParentNode.RemoveAttribute("value")

                End If
                ' The parent's "%NV%" value is removed after both a merge and an insert, and the
                ' change event then fires for the parent.
                If iParentNode.HasAttribute("value") AndAlso iParentNode.GetAttribute("value") = "%NV%" Then iParentNode.RemoveAttribute("value")
                RaiseAfterChangeEvent(iParentNode)
                Log.Debug.Assert(cNode.ParentNode Is iParentNode, "No information provided", "")
                If oDlg.DialogResultCommand = WADdlgCommandSequence.EnumCommandEditResult.FinishedContinue Then
                    Log.Debug.Assert(oDlg.GoOnEditSecond, "No information provided", "")
                    Return WADdlgCommandSequence.EnumCommandEditResult.FinishedContinue
                Else
                    Log.Debug.Assert(Not oDlg.GoOnEditSecond, "No information provided", "")
                    Return WADdlgCommandSequence.EnumCommandEditResult.Finished
                End If
            ' cNode is the clone here and normally has no parent, so the original is removed only
            ' if it is still a child of iParentNode.
            Case WADdlgCommandSequence.EnumCommandEditResult.Deleted

                If cNode IsNot Nothing AndAlso cNode.ParentNode Is iParentNode Then
                    iParentNode.RemoveChild(cNode)
                End If
                If lOrigCommandNode IsNot Nothing AndAlso _
                  lOrigCommandNode.ParentNode Is iParentNode Then iParentNode.RemoveChild(lOrigCommandNode)
                Return WADdlgCommandSequence.EnumCommandEditResult.Deleted
            Case WADdlgCommandSequence.EnumCommandEditResult.Cancel
                Return WADdlgCommandSequence.EnumCommandEditResult.Cancel

            ' Any other result ends at the final Return and is reported as Cancel.
            Case Else
                Log.Trace.Fail("NEVER", "")
        End Select
        Return WADdlgCommandSequence.EnumCommandEditResult.Cancel

    End Function

#End Region

#Region "Helper"

    ''' <summary>
    ''' Decides by the type attribute alone. Callers pass mCommandNode only after it is known to
    ''' exist: after CreateNewCommandNodeIfDifferent returns True, or when stepping back from a
    ''' later page.
    ''' </summary>
    Private Function IsTargetedCommand(ByVal iXMLElement As Xml.XmlElement) As Boolean
        Dim sType As String = iXMLElement.GetAttribute("type")
        Return WADsMDItemMetaDataParameter.isTargetedCommand(sType)
    End Function

#End Region

#Region "Form Closing"
    ''' <summary>
    ''' Both the target and parameter controls get a Terminate call, whichever page was last shown.
    ''' </summary>
    Private Sub WADdlgBICommandWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If Me.ctlCommandParameter IsNot Nothing Then
            Me.ctlCommandParameter.Terminate()
        End If
        If Me.ctlCommandTarget IsNot Nothing Then
            Me.ctlCommandTarget.Terminate()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reports Deleted with DialogResult Abort. Run then removes the original from its parent, and
    ''' RunWithDoc returns False.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Me.DialogResultCommand = WADdlgCommandSequence.EnumCommandEditResult.Deleted
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Hide()
    End Sub

End Class
