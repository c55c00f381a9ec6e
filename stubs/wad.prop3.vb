' Plain stand-in for the designer's parameter table (com.sap.bi.et.wad.prop3): lists the root instance's parameters and lets the user edit their values.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Windows.Forms
Imports com.sap.bi.et.wad.WADServices

Namespace com.sap.bi.et.wad.prop3
    ''' <summary>
    ''' Plain parameter table: lists the parameters below its root instance (name, value; nested
    ''' ones indented) and lets the user set the selected one's value, which the instance writes
    ''' into the XML (setValue). The group filter applies to the root's own parameters.
    ''' </summary>
    Public Class WADctlPropertiesTable
        Inherits Global.System.Windows.Forms.UserControl
        Private WithEvents mList As New ListView()
        Private WithEvents mValueBox As New ValueBox()
        Private mEditing As WADcParameterInstance
        Private WithEvents mApply As New Global.System.Windows.Forms.Button()
        Private mRoot As WADcParameterInstance
        Private mInclude As String()
        Private mExclude As String()
        Private mSuspended As Boolean

        Public Sub New()
            mList.View = View.Details
            mList.FullRowSelect = True
            mList.HideSelection = False
            mList.MultiSelect = False
            mList.Dock = DockStyle.Fill
            mList.Columns.Add("Parameter", 220)
            mList.Columns.Add("Value", 300)
            Dim lBottom As New Global.System.Windows.Forms.Panel()
            lBottom.Dock = DockStyle.Bottom
            lBottom.Height = 28
            mApply.Text = "Set"
            mApply.SetBounds(lBottom.Width - 64, 3, 60, 22)
            mApply.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            mValueBox.SetBounds(2, 4, lBottom.Width - 70, 20)
            mValueBox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            lBottom.Controls.Add(mValueBox)
            lBottom.Controls.Add(mApply)
            Controls.Add(mList)
            Controls.Add(lBottom)
        End Sub

        Public Sub SetGroupFilter(iInclude As String(), iExclude As String())
            mInclude = iInclude
            mExclude = iExclude
            Rebuild()
        End Sub

        ' True holds the table still while the caller fills it; False shows the rows again.
        Public Sub SetRefresh(iOn As Boolean)
            mSuspended = iOn
            If Not iOn Then Rebuild()
        End Sub

        Public Sub SetRootParameter(iRoot As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance, iArg2 As Integer, iArg3 As Integer)
            mRoot = iRoot
            mEditing = Nothing
            Rebuild()
        End Sub

        Public Sub ClearScreen()
            mRoot = Nothing
            mEditing = Nothing
            mList.Items.Clear()
            mValueBox.Text = String.Empty
        End Sub

        Private Sub Rebuild()
            If mSuspended Then Exit Sub
            Dim lSel As Integer = -1
            If mList.SelectedIndices.Count > 0 Then lSel = mList.SelectedIndices(0)
            mList.BeginUpdate()
            mList.Items.Clear()
            If mRoot IsNot Nothing Then AddRows(mRoot, 0)
            mList.EndUpdate()
            If lSel >= 0 AndAlso lSel < mList.Items.Count Then mList.Items(lSel).Selected = True
        End Sub

        Private Sub AddRows(iParent As WADcParameterInstance, iDepth As Integer)
            For Each lChild As WADcParameterInstance In ChildrenOf(iParent)
                If iDepth = 0 AndAlso Not GroupShown(GroupOf(lChild)) Then Continue For
                Dim lItem As New ListViewItem(New String(" "c, 4 * iDepth) & lChild.ParamName)
                lItem.SubItems.Add(lChild.Value)
                lItem.Tag = lChild
                mList.Items.Add(lItem)
                AddRows(lChild, iDepth + 1)
            Next
        End Sub

        Private Function GroupShown(iGroup As String) As Boolean
            If mExclude IsNot Nothing AndAlso Array.IndexOf(mExclude, iGroup) >= 0 Then Return False
            If mInclude IsNot Nothing AndAlso mInclude.Length > 0 Then Return Array.IndexOf(mInclude, iGroup) >= 0
            Return True
        End Function

        ' The parameter model's child instances (WADcParameterInstance.Children, late bound: the
        ' member belongs to the parameter model).
        Private Shared Function ChildrenOf(iInst As WADcParameterInstance) As IEnumerable
            Dim lChildren As IEnumerable = CType(CObj(iInst).Children, IEnumerable)
            If lChildren Is Nothing Then Return New Object() {}
            Return lChildren
        End Function

        ' The parameter's group from its metadata (WADcMDParam.GROUP, late bound as above).
        Private Shared Function GroupOf(iInst As WADcParameterInstance) As String
            If iInst.MDParam Is Nothing Then Return String.Empty
            Return CStr(CObj(iInst.MDParam).GROUP)
        End Function

        Private Sub mList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles mList.SelectedIndexChanged
            If mList.SelectedItems.Count = 0 Then Exit Sub
            mEditing = CType(mList.SelectedItems(0).Tag, WADcParameterInstance)
            mValueBox.Text = mEditing.Value
        End Sub

        Private Sub mApply_Click(sender As Object, e As EventArgs) Handles mApply.Click
            If mList.SelectedItems.Count = 0 Then Exit Sub
            CType(mList.SelectedItems(0).Tag, WADcParameterInstance).setValue(mValueBox.Text, mValueBox.Text)
            Rebuild()
        End Sub

        ' Leaving the box with a changed text sets it, as a property grid does.
        Private Sub mValueBox_Leave(sender As Object, e As EventArgs) Handles mValueBox.Leave
            If mEditing Is Nothing OrElse mValueBox.Text = mEditing.Value Then Exit Sub
            mEditing.setValue(mValueBox.Text, mValueBox.Text)
            Rebuild()
        End Sub

        ' Enter in the value box sets the value (it does not press the dialog's default button).
        Private Class ValueBox
            Inherits Global.System.Windows.Forms.TextBox
            Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
                Return keyData = Keys.Enter OrElse MyBase.IsInputKey(keyData)
            End Function
        End Class

        Private Sub mValueBox_KeyDown(sender As Object, e As KeyEventArgs) Handles mValueBox.KeyDown
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                mApply_Click(sender, e)
            End If
        End Sub
    End Class
    Public Class WADctlTSDDComboBox
        Inherits Global.System.Windows.Forms.ComboBox
        ' Takes the typed text as the selection when an entry has that text.
        Public Sub CommitValue()
            Dim lIndex As Integer = FindStringExact(Text)
            If lIndex >= 0 Then SelectedIndex = lIndex
        End Sub
    End Class
End Namespace
