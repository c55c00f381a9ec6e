' Edits the target of a command's parameter set on a wizard page. A combo box chooses the web item
' or data provider type written into the command's parameter node, a check box writes the
' changetype flag, and the embedded cmdTargetControl edits the rest of the target. Assigning
' MDItemNode drives the whole control: it fills the combo from metadata, lays out the controls,
' selects the stored or default type and subscribes to the node's owner document. When that
' document changes and the TARGET_ITEM_REF parameter differs from what was last seen, the combo is
' re-selected to match the referenced item's type. The shared flag mUpdateByMe marks programmatic
' updates so the combo handler does not write them back into the XML. Terminate releases the child
' control and unhooks the document events.
Option Strict On
Option Explicit On 

Imports System.Xml
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wadconst

Partial Friend Class WADctlCMDItemParameterTarget
    Inherits wad.ui.Forms.UserControl
#Region "Declare Events"
    Public Event UpdateParameterset(ByVal iNewParameterset As common.BExXMLServices.BExXMLDoc)
#End Region
#Region "Data Members"

    ''' <summary>
    ''' Command node being edited. It is set only through the MDItemNode setter and is read by every
    ''' handler that writes parameter attributes.
    ''' </summary>
    Protected oMDItemNode As XmlElement

#End Region
#Region "Events"

    Sub New()
        'This is a windows form
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Labels are filled from WADR3Text with an inline default text as fallback.
    ''' </summary>
    Private Sub ctlCMDItemParameterTarget_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '##DESCRIPTION  Init from read in resource and descriptor.
        lblWebItemType.Text = WADR3Text.WADText("807", "Web Item Type")
        chkChangeWebItemType.Text = WADR3Text.WADText("X30", "Change Object Type (default)")
    End Sub
#End Region
#Region "Property Procedures"

    ''' <summary>
    ''' Setting this property re-initialises the whole control for a new command node. Nothing may
    ''' be passed, which hides the type row and detaches from any document.
    ''' </summary>
    Public Overridable Property MDItemNode() As XmlElement
        Get
            Return oMDItemNode
        End Get
        Set(ByVal Value As XmlElement)
            ' Assigning the same node again does nothing, so the combo is not refilled and the
            ' selection is not reset.
            If oMDItemNode Is Value Then Exit Property
            ' The combo is filled before oMDItemNode changes, because SetMItemType below selects
            ' an entry from the list built here.
            If Value IsNot Nothing Then
                FillCombobox(Value)
            End If
            oMDItemNode = Value

            ' Records the current TARGET_ITEM_REF markup as the baseline. Later document events
            ' then react only when the reference really changes.
            If Not oMDItemNode Is Nothing Then
                Dim lTargetItemRefNode As XmlElement = WADsBIXDoc.Simple.getParameterNode(oMDItemNode, "TARGET_ITEM_REF")
                If Not lTargetItemRefNode Is Nothing Then
                    mLastXML = lTargetItemRefNode.OuterXml
                Else
                    mLastXML = ""
                End If
            End If

            ' The type row is shown only for commands that carry an item or data provider
            ' parameter set.
            If WADcCommand.IsSetMItemParameterCommand(Value) Then
                cmbMItemType.Visible = True
                lblWebItemType.Visible = True
                ' The changetype check box appears only when IsSetMItemOnlyParameterCommand is
                ' true and info.Backend.isMinimumSP13 is true.
                If WADcCommand.IsSetMItemOnlyParameterCommand(Value) Then
                    If info.Backend.isMinimumSP13 Then
                        chkChangeWebItemType.Visible = True
                    Else
                        chkChangeWebItemType.Visible = False
                    End If
                Else
                    chkChangeWebItemType.Visible = False
                End If
                ' The type row takes the top 32 pixels, so the target control is moved down and
                ' shortened by the same amount. In the other branch it fills the whole height
                ' again.
                cmdTargetControl.Top = 32
                cmdTargetControl.Height = Height - 32

                ' This runs only after oMDItemNode is assigned, because SetMItemTypewithDefault
                ' can create the parameter node on oMDItemNode.
                SetMItemType(Value)
            Else
                cmbMItemType.Visible = False
                lblWebItemType.Visible = False
                chkChangeWebItemType.Visible = False
                cmdTargetControl.Top = 0
                cmdTargetControl.Height = Height
            End If

            UpdateButtonState()

            ' The child editor receives the same node, including Nothing, so both controls always
            ' edit the same command.
            cmdTargetControl.MDItemNode = Value
            ' Assigning the WithEvents field hooks NodeChanged and NodeInserted on the node's
            ' owner document. Assigning Nothing unhooks them.
            If Not Value Is Nothing Then
                mItemNodeDoc = Value.OwnerDocument
            Else
                mItemNodeDoc = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Picks the default type by command kind: item commands use ANALYSIS_ITEM and data provider
    ''' commands use QUERY_VIEW_DATA_PROVIDER.
    ''' </summary>
    Private Sub SetMItemType(ByVal iValue As XmlElement)
        If WADcCommand.IsSetItemParameterCommand(iValue) Then
            SetMItemTypewithDefault(iValue, "ANALYSIS_ITEM")
        ElseIf WADcCommand.IsSetDPParameterCommand(iValue) Then
            SetMItemTypewithDefault(iValue, "QUERY_VIEW_DATA_PROVIDER")
        Else
            common.appl.Log.Debug.Assert(CBool("strange Command"), "No information provided", "")
        End If
    End Sub

    ''' <summary>
    ''' Selects the stored type, or the given default, and sets the check box from changetype. Where
    ''' the default stands in for a missing value, the selection runs under mUpdateByMe, so it is
    ''' not written back by the combo handler.
    ''' </summary>
    Private Sub SetMItemTypewithDefault(ByVal iValue As XmlElement, ByVal iDefaultType As String)
        If iValue Is Nothing Then
            Dim lOldUpdateByMe As Boolean = mUpdateByMe  'save old state
            mUpdateByMe = True
            SetComboTypeName(iDefaultType)
            mUpdateByMe = lOldUpdateByMe
            Exit Sub
        End If

        ' With no parameter node yet, one is created with the default type. That also makes
        ' UpdateButtonState enable Next.
        Dim lParameterNode As XmlElement = WADcCommand.getMItemParameterNode(iValue)
        If lParameterNode Is Nothing Then
            'create a ParameterNode
            Dim lOldUpdateByMe As Boolean = mUpdateByMe  'save old state
            mUpdateByMe = True
            SetComboTypeName(iDefaultType)
            WADcCommand.AlignMItemParameterNodeCreating(oMDItemNode, iDefaultType)
            mUpdateByMe = lOldUpdateByMe
            Exit Sub
        End If

        ' A non-empty stored type is selected without the guard. The combo handler then aligns the
        ' node to the same key unless the caller already set mUpdateByMe.
        Dim lValue As String = lParameterNode.GetAttribute("type")
        If lValue <> String.Empty Then
            SetComboTypeName(lValue)
        Else
            Dim lOldUpdateByMe As Boolean = mUpdateByMe  'save old state
            mUpdateByMe = True
            SetComboTypeName(iDefaultType)
            mUpdateByMe = lOldUpdateByMe
        End If

        ' A missing changetype counts as true. A value Boolean.Parse rejects keeps lBool at True,
        ' so "abc" checks the box and "False" clears it.
        lValue = lParameterNode.GetAttribute("changetype")
        If lValue <> String.Empty Then
            Dim lBool As Boolean = True
            Try
                lBool = Boolean.Parse(lValue)
            Catch lEx As Exception
            End Try
            If lBool Then
                chkChangeWebItemType.Checked = True
            Else
                chkChangeWebItemType.Checked = False
            End If
        Else
            ' Setting Checked raises CheckedChanged only when the value changes, which then writes
            ' changetype back to the node.
            chkChangeWebItemType.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Linear search by item Key; the first match becomes the selection.
    ''' </summary>
    Private Sub SetComboTypeName(ByVal iTypeNAme As String)
        Dim lCMDItem As common.BExControls2.BExComboItem
        For Each lCMDItem In cmbMItemType.xComboItems
            If lCMDItem.Key = iTypeNAme Then
                cmbMItemType.SelectedItem = lCMDItem
                Exit Sub
            End If
        Next
        ' No matching key leaves the current selection unchanged and only logs a debug failure.
        common.appl.Log.Debug.Fail("Unknown type? " & iTypeNAme, "")
    End Sub

#End Region
#Region "Members"

    ''' <summary>
    ''' Outer XML of TARGET_ITEM_REF when last seen; an empty string means there was no reference
    ''' node.
    ''' </summary>
    Private mLastXML As String = ""

    ''' <summary>
    ''' Re-entrancy guard. While it is true, combo selection changes are not written to the node,
    ''' and document events are ignored.
    ''' </summary>
    Private mUpdateByMe As Boolean

#End Region
#Region "ComboBox"

    ''' <summary>
    ''' Rebuilds the combo from metadata. FilterElement commands list items whose ItemClass is DP,
    ''' ItemElement commands list items whose ItemClass is ITE, and None leaves the combo empty.
    ''' </summary>
    Private Sub FillCombobox(ByVal iValue As XmlElement)
        common.appl.Log.Trace.Assert(iValue IsNot Nothing, "No information provided")
        Dim lCMDItem As common.BExControls2.BExComboItem
        Dim lCMDItemName As String
        Dim lItemType As WADcCommand.EnumSetMItemCommandType = WADcCommand.GetSetMItemType(iValue)
        If lItemType = WADcCommand.EnumSetMItemCommandType.None Then
            cmbMItemType.Clear()
            Exit Sub
        Else
            common.appl.Log.Trace.Assert(lItemType <> WADcCommand.EnumSetMItemCommandType.None, " Illegal ItemType")
        End If
        ' Keys are collected first so they can be sorted before the combo is filled.
        Dim lMDItemArrayList As ArrayList = New ArrayList(WADcMetadata.hshMItems.Keys.Count)
        For Each lCMDItemName In WADcMetadata.hshMItems.Keys
            If lItemType = WADcCommand.EnumSetMItemCommandType.FilterElement Then
                If WADcMetadata.getMItem(lCMDItemName).ItemClass = "DP" Then
                    lMDItemArrayList.Add(lCMDItemName)
                End If
            ElseIf lItemType = WADcCommand.EnumSetMItemCommandType.ItemElement Then
                If WADcMetadata.getMItem(lCMDItemName).ItemClass = "ITE" Then
                    lMDItemArrayList.Add(lCMDItemName)
                End If
            Else
                common.appl.Log.Debug.Fail("Should not get here", "")
            End If
        Next
        ' ArrayList.Sort orders the string keys with the default comparer, so entries appear by
        ' key rather than by caption.
        lMDItemArrayList.Sort()
        cmbMItemType.Clear()
        For Each lCMDItemName In lMDItemArrayList
            ' Items in the IGR_HIDDEN_ITEMS group are skipped unless the UnhideHidden setting is
            ' on.
            If PubSettings.AppSettings.UnhideHidden OrElse WADcMetadata.getMItem(lCMDItemName).Groupname <> "IGR_HIDDEN_ITEMS" Then
                Dim lImageIndex As Integer = WADsMDItemMetaDataParameter.MDITEMIconIndex(lCMDItemName)
                Dim lObject As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(lCMDItemName)
                lCMDItem = New common.BExControls2.BExComboItem()
                Dim lBmpImage As Bitmap = CType(WADsMDItemMetaDataParameter.MDITEMIcon(lCMDItemName), Bitmap)
                Dim lText As String = WADcMetadata.getMItem(lCMDItemName).Caption
                ' An empty caption falls back to the metadata key.
                If lText = String.Empty Then
                    lText = lCMDItemName
                End If
                ' The same bitmap serves as both images of the entry, and the key is what later
                ' code compares against type attributes.
                lCMDItem = New common.BExControls2.BExComboItem(lCMDItemName, lText, DirectCast(lBmpImage, System.Drawing.Image), DirectCast(lBmpImage, System.Drawing.Image), 0)
                cmbMItemType.xComboItems.Add(lCMDItem)
            End If
        Next
    End Sub

#End Region
#Region "MItemType Combo Change"

    ''' <summary>
    ''' A user selection writes the chosen key into the command's parameter node, creating the node
    ''' if needed, and then refreshes the Next button.
    ''' </summary>
    Private Sub cmbMItemType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMItemType.SelectedIndexChanged
        Dim lSelect As common.BExControls2.BExComboItem = DirectCast(cmbMItemType.SelectedItem, common.BExControls2.BExComboItem)
        ' Programmatic selections made under the guard are not written back.
        If mUpdateByMe Then Exit Sub
        If lSelect Is Nothing Then
            UpdateButtonState()
            Exit Sub
        End If
        WADcCommand.AlignMItemParameterNodeCreating(oMDItemNode, lSelect.Key)
        UpdateButtonState()
    End Sub

    ''' <summary>
    ''' Writes "true" or "false" into the changetype attribute of the parameter node.
    ''' </summary>
    Private Sub chkChangeWebItemType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChangeWebItemType.CheckedChanged
        If Me.oMDItemNode Is Nothing Then Exit Sub
        Dim lValue As String
        If chkChangeWebItemType.Checked Then lValue = "true" Else lValue = "false"
        WADcCommand.AlignMItemParameterNodeCreating(Me.oMDItemNode, "changetype", lValue)
    End Sub

    ''' <summary>
    ''' Returns the key of the selected entry, or an empty string when nothing is selected.
    ''' </summary>
    Private Function getcmbItemTypeSelectedType() As String
        Dim lSelect As common.BExControls2.BExComboItem = DirectCast(cmbMItemType.SelectedItem, common.BExControls2.BExComboItem)
        If lSelect Is Nothing Then Return String.Empty
        getcmbItemTypeSelectedType = lSelect.Key
    End Function

    ''' <summary>
    ''' Writes the type into the node first, under the guard, then selects the matching entry from
    ''' cmbMItemType.Items. If the type is already selected, nothing happens.
    ''' </summary>
    Private Sub setcmbItemTypeSelectedType(ByVal iType As String)
        Dim lSelect As common.BExControls2.BExComboItem = DirectCast(cmbMItemType.SelectedItem, common.BExControls2.BExComboItem)
        If lSelect IsNot Nothing AndAlso lSelect.Key = iType Then Exit Sub
        Dim lOldState As Boolean = mUpdateByMe
        mUpdateByMe = True
        WADcCommand.AlignMItemParameterNodeCreating(oMDItemNode, iType)
        mUpdateByMe = lOldState
        ' With no entry matching iType, the node keeps the new type while the combo keeps its old
        ' selection; the button state is still refreshed.
        For Each lSelect In cmbMItemType.Items
            If lSelect.Key = iType Then
                cmbMItemType.SelectedItem = lSelect
                UpdateButtonState()
                mUpdateByMe = lOldState
                Exit Sub
            End If
        Next
        mUpdateByMe = lOldState
        UpdateButtonState()
    End Sub

#End Region
#Region "TargetItemReference Change"
    ''' <summary>
    ''' Owner document of the edited node. It is kept so that changes made anywhere in the document
    ''' reach this control.
    ''' </summary>
    Private WithEvents mItemNodeDoc As XmlDocument
    Private Sub mItemNodeDoc_NodeChanged(ByVal sender As Object, ByVal e As XmlNodeChangedEventArgs) Handles mItemNodeDoc.NodeChanged
        UpdateItemTypeFromNode(e.Node)
    End Sub
    Private Sub mItemNodeDoc_NodeInserted(ByVal sender As Object, ByVal e As XmlNodeChangedEventArgs) Handles mItemNodeDoc.NodeInserted
        UpdateItemTypeFromNode(e.Node)
    End Sub
    ''' <summary>
    ''' Reacts to document edits by re-selecting the combo to the type of the item that
    ''' TARGET_ITEM_REF points to.
    ''' </summary>
    Private Sub UpdateItemTypeFromNode(ByVal iNode As XmlNode)
        ' Hidden pages and a hidden type row ignore document events.
        If Not Me.Visible Then Exit Sub
        ' Changes this control makes itself, under mUpdateByMe, are ignored so they do not loop
        ' back here.
        If mUpdateByMe OrElse Not cmbMItemType.Visible _
            OrElse Not (WADcCommand.IsSetItemParameterCommand(oMDItemNode) OrElse WADcCommand.IsSetDPParameterCommand(oMDItemNode)) Then
            Exit Sub
        End If
        mUpdateByMe = True
        Dim lTargetItemNode As XmlElement = WADsBIXDoc.Simple.getParameterNode(oMDItemNode, "TARGET_ITEM_REF")
        ' Only a changed reference counts. For example, a NodeChanged from writing the type
        ' attribute leaves TARGET_ITEM_REF equal to mLastXML and is skipped.
        If lTargetItemNode IsNot Nothing AndAlso lTargetItemNode.OuterXml <> mLastXML Then
            mLastXML = lTargetItemNode.OuterXml
            ' The reference is resolved to the item node it names; an unresolved reference leaves
            ' the combo unchanged.
            lTargetItemNode = WADsBIXDoc.dereferenceItemRefToItemNode(lTargetItemNode)
            If lTargetItemNode IsNot Nothing Then
                Dim lValue As String = lTargetItemNode.GetAttribute("type")
                ' The guard is cleared before this early exit, because it was set above.
                If lValue = String.Empty Then
                    mUpdateByMe = False
                    Exit Sub
                End If
                If lValue <> getcmbItemTypeSelectedType() Then
                    setcmbItemTypeSelectedType(lValue)
                End If
            End If
        End If
        mUpdateByMe = False
    End Sub
#End Region
#Region "Enable/Disable NextButton"

    ''' <summary>
    ''' When the type row is hidden, Next is always enabled. Otherwise Next needs an existing
    ''' parameter node. The control must be hosted in a WADdlgBICommandWizard for the cast to work.
    ''' </summary>
    Private Sub UpdateButtonState()
        If Not cmbMItemType.Visible Then
            CType(Me.ParentForm, WADdlgBICommandWizard).btnNext.Enabled = True
        Else
            AlertMisMatchItemType()
            ' Next does not depend on whether the types match; a mismatch only produces a
            ' status-bar warning.
            CType(Me.ParentForm, WADdlgBICommandWizard).btnNext.Enabled = (WADcCommand.getMItemParameterNode(oMDItemNode) IsNot Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Compares the type stored in the parameter node with the type of the item or data provider
    ''' that the sibling reference resolves to. It warns on a mismatch, or when the reference cannot
    ''' be resolved.
    ''' </summary>
    Private Sub AlertMisMatchItemType()
        Dim lParameterNode As XmlElement = WADcCommand.getMItemParameterNode(oMDItemNode)
        If lParameterNode Is Nothing Then Exit Sub

        ' The element name of the parameter node decides which reference parameter is checked.
        Select Case lParameterNode.LocalName
            Case "cmd_item_parameters"
                'Check Item Node
                Dim lMDType As String = lParameterNode.GetAttribute("type")
                Dim lParentNode As XmlElement = CType(lParameterNode.ParentNode, XmlElement)
                common.appl.Log.Debug.Assert(lParentNode IsNot Nothing, "No information provided", "")
                Dim lItemrefNode As XmlElement = WADsBIXDoc.Simple.getParameterNode(lParentNode, "TARGET_ITEM_REF")
                If lItemrefNode IsNot Nothing Then
                    Dim lRefName As String = lItemrefNode.GetAttribute("value")
                    Dim lItemNode As XmlElement = WADsBIXDoc.dereferenceItemRefToItemNode(lItemrefNode)
                    If lItemNode IsNot Nothing Then
                        Dim lItemTYpe As String = lItemNode.GetAttribute("type")
                        ' In the message, &1 is the reference value, &2 the actual item type and
                        ' &3 the parameter type.
                        If lMDType <> lItemTYpe Then
                            common.BExSB.BExSBMgr.SetStatusBarWAD(common.BExSB.BExSBMsg.EnumBEXSBState.Warning, WADR3Text.WADText("C11", "Web item type of web item &1 (&2) does not match command parameter type &3", lRefName, lItemTYpe, lMDType), common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.None)
                        End If
                    Else
                        ' The reference exists but resolves to no item, so only the parameter type
                        ' can be reported.
                        common.BExSB.BExSBMgr.SetStatusBarWAD(common.BExSB.BExSBMsg.EnumBEXSBState.Warning, WADR3Text.WADText("C12", "Web item type of Web item &1 can not be determined (adjust type &2)", lRefName, lMDType), common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.None)
                    End If
                End If
            Case "cmd_data_provider_parameters"
                Dim lMDType As String = lParameterNode.GetAttribute("type")
                Dim lParentNode As XmlElement = CType(lParameterNode.ParentNode, XmlElement)
                common.appl.Log.Debug.Assert(lParentNode IsNot Nothing, "No information provided", "")
                ' Data provider parameter sets check TARGET_DATA_PROVIDER_REF instead of
                ' TARGET_ITEM_REF, using the same resolve-and-compare steps.
                Dim lDPRefNode As XmlElement = WADsBIXDoc.Simple.getParameterNode(lParentNode, "TARGET_DATA_PROVIDER_REF")
                If lDPRefNode IsNot Nothing Then
                    Dim lDPRefName As String = lDPRefNode.GetAttribute("value")
                    Dim lDPNode As XmlElement = WADsBIXDoc.dereferenceItemRefToItemNode(lDPRefNode)
                    If lDPNode IsNot Nothing Then
                        Dim lDPType As String = lDPNode.GetAttribute("type")
                        If lMDType <> lDPType Then
                            common.BExSB.BExSBMgr.SetStatusBarWAD(common.BExSB.BExSBMsg.EnumBEXSBState.Warning, WADR3Text.WADText("650", "Web data provider type of web data provider &1 (&2) does not match command parameter type &3", lDPRefName, lDPType, lMDType), common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.None)
                        End If
                    Else
                        common.BExSB.BExSBMgr.SetStatusBarWAD(common.BExSB.BExSBMsg.EnumBEXSBState.Warning, WADR3Text.WADText("651", "Web data provider type of Web data provider &1 can not be determined (adjust type &2)", lDPRefName, lMDType), common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.None)
                    End If
                End If
            ' Any other element name only logs a trace failure, and no warning is shown.
            Case Else
                common.appl.Log.Trace.Fail("Illegal Parameterset ", "")
        End Select

    End Sub

    ''' <summary>
    ''' Releases the child editor and drops the document reference, which unhooks the NodeChanged
    ''' and NodeInserted handlers.
    ''' </summary>
    Friend Sub Terminate()
        If Not (cmdTargetControl Is Nothing) Then
            cmdTargetControl.Terminate()
        End If
        mItemNodeDoc = Nothing
    End Sub

#End Region

End Class
