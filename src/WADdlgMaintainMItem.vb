' Shows a modal dialog for editing the parameters of an XML web item element, then writes the
' edits back into that same element. The shared entry points MaintainItem, MaintainLibItem and Run
' create the dialog, set the element through MDItemNode (which stores it in mOrigMDItemNode) and
' show the dialog. On Load the form deep-clones that element into mMDItemNode and hands the clone
' to the parameter control, so the user's edits touch only the copy. On OK, CommitNode merges the
' copy back into the original unless nothing differs, and the entry points then return the
' original through cNode.
#Region "Option & Imports"
Option Explicit On 
Option Strict On

Imports System.Xml
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.common.binterface
Imports com.sap.bi.et.wad.services.rdl
Imports com.sap.bi.et.wad.backend.services
Imports com.sap.bi.et.wad.zcl
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.ui.Forms
#End Region

Partial Public Class WADdlgMaintainMItem
    Inherits UI.Forms.Form

    ''' <summary>
    ''' Assigned only in Run, from the owner document of the parent element.
    ''' </summary>
    Friend WithEvents mXDOc As XmlDocument

    ''' <summary>
    ''' The caller's element; it changes only when CommitNode runs after OK.
    ''' </summary>
    Private mOrigMDItemNode As XmlElement

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Init"

    Private Sub InitTexts()
        btnOK.Text = WADR3Text.cOK
        btnCancel.Text = WADR3Text.cCANCEL
        txtTopName.Text = WADR3Text.WADText("926", "Determine the Parameters for the Web Item")
    End Sub

    Private Sub WADdlgMDItem_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        InitTexts()
        btnOK.Enabled = False
        btnBack.Visible = False
        Log.Trace.Assert(mOrigMDItemNode IsNot Nothing, "No information provided")
        ' A deep clone is made so that Cancel leaves the caller's element and its children
        ' untouched; the parameter control edits only this copy.
        mMDItemNode = CType(mOrigMDItemNode.CloneNode(True), XmlElement)
        Log.Debug.Assert((MDItemNode.ParentNode Is Nothing _
                            OrElse MDItemNode.ParentNode.NodeType = XmlNodeType.Document _
                            OrElse MDItemNode.ParentNode.NodeType = XmlNodeType.Element), "No information provided")
        ' MDItemNode reads mOrigMDItemNode, so the layout depends on the original element's name,
        ' not on the working copy.
        Select Case MDItemNode.LocalName
            Case "command"
                Log.Trace.Fail("This dialog is only for Items")
                txtItemDescription.Visible = True
                Me.Text = WADR3Text.WADText("070", "Maintain Command &1 ", MDItemNode.GetAttribute("type"))
                btnBack.Visible = True
            Case "item"
                txtItemDescription.Visible = True
                btnBack.Visible = False
                ' Having the islibitem attribute, whatever its value, switches to reusable mode,
                ' where the description comes from the "text" attribute and btnOK_Click requires
                ' it to be non-empty.
                If MDItemNode.HasAttribute("islibitem") Then
                    Me.Text = WADR3Text.WADText("096", "Edit Reusable Web Item")
                    txtItemDescription.Text = MDItemNode.GetAttribute("text")
                    txtTopDescription.Text = WADR3Text.WADText("820", "Assign the required values to the parameters.") & " " & _
                        WADR3Text.WADText("828", "To copy the default value, leave the entry as it is.") & " " & _
                        WADR3Text.WADText("927", "All changes will affect the Web Templates that contain Web Items based on this Reusable Web Item.")
                Else
                    Me.Text = WADR3Text.WADText("097", "Edit Web Item")
                    txtItemDescription.Visible = False
                    lblItemDescription.Visible = False
                    ' The hidden description row's space goes to the parameter control while its
                    ' bottom edge stays fixed: top 100 and height 200 become top 69 and height
                    ' 231, and the bottom stays at 300.
                    ctlMDItemParameter.Height += 31
                    ctlMDItemParameter.Top -= 31
                    txtTopDescription.Text = WADR3Text.WADText("820", "Assign the required values to the parameters.") & " " & _
                        WADR3Text.WADText("828", "To copy the default value, leave the entry as it is.")
                End If
                txtItemName.Text = MDItemNode.GetAttribute("name")
                txtItemType.Text = MDItemNode.GetAttribute("type")
            Case "data_provider"
                Log.Trace.Fail("This dialog is only for Items")
                txtItemDescription.Visible = True
                btnBack.Visible = False
                Me.Text = WADR3Text.WADText("072", "Maintain Dataprovider &1 (&2) ", _
                    MDItemNode.GetAttribute("name"), _
                    MDItemNode.GetAttribute("type"))
            Case Else
                txtItemDescription.Visible = True
                btnBack.Visible = True
                Log.Trace.Fail("Fail : unknown object type : " & MDItemNode.OuterXml)
                Me.Text = "??? Shall not happen: " & MDItemNode.LocalName
        End Select
        ' set node to ParamsUI for prompting
        ctlMDItemParameter.MDItemNode = mMDItemNode
        ctlMDItemParameter.Visible = True
        btnOK.Enabled = True

        ' Load raises the step from 0 to 1, so a later GoBack takes its reset branch.
        mStepNO = mStepNO + 1
    End Sub

#End Region

#Region "Handlers"

    ''' <summary>
    ''' Raised through WebLibItemFactory.EventItemTagUpdated while MaintainItem's dialog is open. It
    ''' replaces the working copy, so CommitNode then merges this new element into the original.
    ''' </summary>
    Private Sub ItemTagUpdated(ByVal lWebItemTag As Xml.XmlElement)
        mMDItemNode = lWebItemTag
        ctlMDItemParameter.MDItemNode = mMDItemNode
    End Sub

#End Region

#Region "Properties"

    Protected WithEvents oMyTemplate As WebTemplate

    Public Property MyTemplate() As WebTemplate
        Set(ByVal Value As WebTemplate)
            If Not Value Is Me.oMyTemplate Then
                Me.oMyTemplate = Value
            End If
            Me.oMyTemplate = Value
        End Set
        Get
            Return Me.oMyTemplate
        End Get
    End Property

    ''' <summary>
    ''' Despite its name, this property reads and writes mOrigMDItemNode, the caller's element, and
    ''' never the working copy mMDItemNode.
    ''' </summary>
    Private Property MDItemNode() As XmlElement
        Get
            Return mOrigMDItemNode
        End Get
        Set(ByVal Value As XmlElement)
            If Not value Is Nothing Then
                Log.Trace.Assert(value.LocalName = "command" _
                        OrElse value.LocalName = "item" _
                        OrElse value.LocalName = "data_provider", "No information provided")
            End If
            mOrigMDItemNode = value
        End Set
    End Property

#End Region

#Region " Functions "

    Private Sub GoBack()
        ' At step 0 only the Back button is hidden. Above 0 the step returns to 0, the parameters
        ' are hidden and OK is relabelled as the next action.
        If mStepNO = 0 Then
            btnBack.Visible = False
        End If
        If mStepNO > 0 Then
            mStepNO = 0
            ctlMDItemParameter.Visible = False
            btnOK.Text = WADR3Text.WADText(WADR3Text.cNEXT, "NEXT")
            btnBack.Visible = False
        End If
    End Sub

    Private Sub CommitNode()
        If mOrigMDItemNode IsNot Nothing Then
            ' A commit is skipped only when the copy's serialized XML equals the original's and
            ' the description equals the original "text" attribute; both must match.
            If mMDItemNode.OuterXml = mOrigMDItemNode.OuterXml AndAlso mOrigMDItemNode.GetAttribute("text") = txtItemDescription.Text Then
                Return   ' nothing changed
            End If
        End If
        If mOrigMDItemNode Is Nothing Then
            ' Illegal use 
            Log.Debug.Fail("Irrelevant for this szenario!")
            ' With no original element, the working copy itself becomes the result instead of
            ' being merged.
            mOrigMDItemNode = mMDItemNode
            Return
        End If
        ' The original element object is kept and the copy's attributes, then its children, are
        ' handed to these helpers. MaintainItem asserts that cNode is the same object after OK.
        BExXMLShared.AlignElementAttributes(mOrigMDItemNode, mMDItemNode)
        BExXMLShared.AlignChildren(mOrigMDItemNode, mMDItemNode)
        ' An empty description never overwrites "text"; btnOK_Click already blocks an empty
        ' description for reusable items.
        If MDItemNode.HasAttribute("islibitem") AndAlso txtItemDescription.Text.Length > 0 Then
            mOrigMDItemNode.SetAttribute("text", txtItemDescription.Text)
        End If
    End Sub

    Private mStepNO As Int32
    Private IsLibItem As Boolean
    Private mMDItemNode As XmlElement

#End Region

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        Message.MsgBox("No help for the wicked", MsgBoxStyle.OkOnly, Nothing)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Returning here keeps the dialog open, so the user can enter a description and press OK
        ' again.
        If MDItemNode.HasAttribute("islibitem") AndAlso txtItemDescription.Text.Length <= 0 Then
            Message.MsgBox(WADR3Text.WADText("928", "Invalid Description"), MsgBoxStyle.OkOnly, Nothing)
            Return
        End If
        CommitNode()

        Me.DialogResult = DialogResult.OK
        ' Hiding ends ShowDialog with DialogResult OK; the caller then reads MDItemNode from the
        ' still-existing form.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        GoBack()
        btnBack.Enabled = True
    End Sub

#Region " Public Methods "

    ''' <summary>
    ''' Delegates to the two-argument overload and asserts that cNode still refers to the object
    ''' passed in.
    ''' </summary>
    Public Shared Function MaintainItem(ByVal iParentNode As XmlElement, ByRef cNode As XmlElement, ByVal iParentForm As System.Windows.Forms.Form) As Boolean

        Dim lOrigNode As XmlElement
        lOrigNode = cNode
        Log.Debug.Assert(cNode IsNot Nothing, "No information provided")
        MaintainItem = MaintainItem(cNode, iParentForm)
        Log.Debug.Assert(lOrigNode Is cNode, "No information provided")

    End Function


    Public Shared Function MaintainItem(ByRef cNode As XmlElement, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim CopyNode As XmlNode = cNode
        Log.Trace.Assert(cNode IsNot Nothing, "No information provided")
        Dim clTrans As WADdlgMaintainMItem
        clTrans = New WADdlgMaintainMItem()
        clTrans.btnBack.Visible = False
        clTrans.MDItemNode = cNode
        ' The factory event is shared, so the handler is removed on both the OK and Cancel paths;
        ' otherwise later events would still reach this closed dialog.
        AddHandler WebLibItemFactory.EventItemTagUpdated, AddressOf clTrans.ItemTagUpdated
        Dim lResultCode As DialogResult = WADDialogStarter.ShowDialog(clTrans, iParentForm)
        If lResultCode = DialogResult.OK Then
            cNode = clTrans.MDItemNode
            Log.Debug.Assert(CopyNode Is cNode, "No information provided")
            RemoveHandler WebLibItemFactory.EventItemTagUpdated, AddressOf clTrans.ItemTagUpdated
            Return True
        Else
            RemoveHandler WebLibItemFactory.EventItemTagUpdated, AddressOf clTrans.ItemTagUpdated
            Return False
        End If
    End Function

    Public Shared Function MaintainLibItem(ByRef cNode As XmlElement, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim clTrans As New WADdlgMaintainMItem
        ' Unlike MaintainItem, this path does not subscribe to the factory event, so the working
        ' copy can only change through the parameter control.
        clTrans.IsLibItem = True
        clTrans.btnBack.Visible = False
        clTrans.MDItemNode = cNode
        Dim lResultCode As DialogResult = WADDialogStarter.ShowDialog(clTrans, iParentForm)
        If lResultCode = DialogResult.OK Then
            cNode = clTrans.MDItemNode
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function Run(ByVal iDoc As XmlDocument, ByRef cNode As XmlElement, ByVal iParentNode As XmlElement, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim clTrans As New WADdlgMaintainMItem()
        clTrans.MDItemNode = cNode
        clTrans.mOrigMDItemNode = cNode
        ' Fallback for a null cNode: when the parent has exactly one child and it is a "command",
        ' that child is edited instead.
        If clTrans.MDItemNode Is Nothing AndAlso iParentNode IsNot Nothing AndAlso iParentNode.ChildNodes.Count = 1 AndAlso iParentNode.FirstChild.LocalName = "command" Then
            clTrans.mOrigMDItemNode = CType(iParentNode.FirstChild, XmlElement)
            clTrans.MDItemNode = CType(iParentNode.FirstChild, XmlElement)
        End If
        ' Without an element to edit there is nothing to show.
        If clTrans.MDItemNode Is Nothing Then Return False
        If iParentNode IsNot Nothing Then clTrans.mXDOc = iParentNode.OwnerDocument

        ' Unlike the other entry points, no parent form is passed here.
        Dim lResultCode As DialogResult = WADDialogStarter.ShowDialog(clTrans)

        If lResultCode = DialogResult.OK Then

            ' Add result tree to the dom
            cNode = clTrans.MDItemNode
            Log.Debug.Assert(cNode IsNot Nothing, "No information provided")
            If iParentNode IsNot Nothing AndAlso cNode IsNot Nothing Then
                ' A null reference child makes InsertBefore append cNode as the parent's last
                ' child; if cNode is already in the tree, it is moved there.
                iParentNode.InsertBefore(cNode, Nothing)
                If iParentNode.HasAttribute("value") Then
                    ' A parent whose "value" is "%NV%" is switched to "%CHILD%" once a child
                    ' element is attached; any other value is kept.
                    If iParentNode.GetAttribute("value") = "%NV%" Then
                        iParentNode.SetAttribute("value", "%CHILD%")
                    End If
                End If
            End If

            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
