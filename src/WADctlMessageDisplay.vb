' User control that lists BExSBMsg messages in a list view, showing each message's number, class,
' icon and text. It hides itself when given a null list. A shared handler, registered once per
' application, forwards global message changes to the single display stored in
' CurrentMessageDisplay, if one is set. Selection handlers record the selected row index, and OK
' and Cancel buttons raise Close with True or False.
Imports com.sap.bi.et.common.BExControls.BExBCTwoColumn
Imports com.sap.bi.et.common.BExControls.BExBCTwoColumnDD
Imports com.sap.bi.et.common.BExCommon
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common

Imports com.sap.bi.et.wad.enablingcommon
Imports com.sap.bi.et.wad.wadconst

Imports System.ComponentModel

Partial Public Class WADctlMessageDisplay
    Inherits ui.Forms.UserControl


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private m_Initialized As Boolean = False
#End Region

    ''' <summary>
    ''' Kept so that SelectedValue can map a selected row back to its source message.
    ''' </summary>
    Private mList As System.Collections.IList
    ''' <summary>
    ''' Negative means no selection, the value CurrentRowIndex returns when nothing is selected.
    ''' </summary>
    Private mSelectedObjectIndex As Integer = 0


    Private Sub WADctlMessageDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lsvMsg.LargeImageList = BExSharedImageList.SmallImageList
        lsvMsg.SmallImageList = BExSharedImageList.SmallImageList
        lcoMsg.Text = WADR3Text.WADText("740", "No.")
        lcoText.Text = WADR3Text.WADText("741", "Message text")

        ' Starts hidden until a non-null message list arrives.
        Me.FillListView(Nothing)
        m_Initialized = True
        ResumeLayout(True)
    End Sub

    Private Sub FillListView(ByVal il As IList)
        lsvMsg.Items.Clear()
        ' A non-null but empty list leaves visibility unchanged, because Visible is set to True
        ' only inside the loop.
        If il Is Nothing Then
            Me.Visible = False
            Return
        End If

        Dim msg As BExSBMsg
        Dim lvi As MyMsgListViewItem
        ' Every element must be a BExSBMsg, or the loop's cast throws an InvalidCastException.
        For Each msg In il
            lvi = New MyMsgListViewItem(msg)
            lsvMsg.Items.Add(lvi)
            Me.Visible = True
        Next
    End Sub

    Friend Sub SetMessages(ByVal iList As IList)
        mList = iList
        FillListView(iList)
    End Sub

    Friend Sub SetMessages(ByVal iResDTV As WADServices.WADKeyValueSet)
        Dim lxdoc As New BExXMLDoc

        ' The parse only checks that ResultMessages is loadable XML. If it is not, the shown
        ' messages stay unchanged. A fresh document then receives the messages through
        ' AddMessages.
        Try
            lxdoc.LoadXml(iResDTV.ResultMessages)
        Catch ex As Exception
            'no defined messages
            Return
        End Try
        lxdoc = New BExXMLDoc

        WADServices.WADsMessages.AddMessages(lxdoc, iResDTV.ResultMessages, Nothing)
        SetMessages(WADServices.WADsMessages.AsIList(lxdoc))
    End Sub


    Friend ReadOnly Property SelectedValue() As BExControls.BExBCTwoColumnDD.IBExCBItemKeyText
        Get
            If mSelectedObjectIndex < 0 Then
                Return Nothing
            End If
            Dim lrow As KeyValue.DTSKeyValueRow = dtvStyles.Item(mSelectedObjectIndex).Row
            ' The row's NR value is used as the index into mList.
            Return mList.Item(lrow.NR)
        End Get
    End Property

    Private ReadOnly Property SelectedObjectIndex() As Integer
        Get
            Return mSelectedObjectIndex
        End Get
    End Property


    'MARK: current row index
    Private Sub dtgStyles_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)
        mSelectedObjectIndex = Me.CurrentRowIndex()
    End Sub

    'MARK: row index changed
    Private Sub dtgStyles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        mSelectedObjectIndex = Me.CurrentRowIndex()
    End Sub

    'MARK: OK
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent Close(True)
    End Sub

    'MARK: Cancel
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent Close(False)
    End Sub


    Friend Event Close(ByVal iResult As Boolean)

    Private Function CurrentRowIndex() As Integer
        ' Returns the first selected index, or -1 when nothing is selected.
        If lsvMsg.SelectedIndices Is Nothing Then
            Return -1
        End If
        If lsvMsg.SelectedIndices.Count > 0 Then
            Return lsvMsg.SelectedIndices.Item(0)
        End If
        Return -1
    End Function

    Private Sub dtgStyles_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        mSelectedObjectIndex = Me.CurrentRowIndex
    End Sub

''' <summary>
''' At most one display at a time receives the global message updates, and only while this property
''' holds it.
''' </summary>
Public Shared Property CurrentMessageDisplay() As WADctlMessageDisplay
    Get
        Return WADctlMessageDisplay.smCurrentMessageDisplay
    End Get
    Set(ByVal Value As WADctlMessageDisplay)
        WADctlMessageDisplay.smCurrentMessageDisplay = Value
    End Set
End Property

''' <summary>
''' Runs once per application before the type is first used, so the subscription lasts for the whole
''' process.
''' </summary>
Shared Sub New()
    AddHandler WADServices.WADsMessages.CurrentMessagesChanged, AddressOf OnStandardMessagesChanged
End Sub

Private Shared Sub OnStandardMessagesChanged()
    ' Message changes are dropped while no display is registered.
    If WADctlMessageDisplay.smCurrentMessageDisplay Is Nothing Then Exit Sub
    WADctlMessageDisplay.SetCurrentMessages(WADServices.WADsMessages.CurrentMessagesAsIList)
End Sub

Private Shared Sub SetCurrentMessages(ByVal iMsgList As IList)
    If WADctlMessageDisplay.smCurrentMessageDisplay Is Nothing Then Exit Sub
    WADctlMessageDisplay.smCurrentMessageDisplay.SetMessages(iMsgList)
End Sub

'MARK: handlers
Private Sub lvwMsg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMsg.Resize

    ' The text column takes the list width left after the number column, but never less than 20.
    ' For example, a width of 300 with an 80-wide number column gives 220, and a width of 90 gives
    ' 20.
    Me.lcoText.Width = Math.Max(Me.lsvMsg.Width - Me.lcoMsg.Width, 20)
End Sub

'MARK: MyListViewItem Nested Class
Friend Class MyMsgListViewItem
    Inherits System.Windows.Forms.ListViewItem
    Friend Sub New(ByVal imsg As BExSBMsg)
        ' Shows the message number followed by its class in parentheses. The display text goes
        ' into the second column through the sub-item.
        Me.Text = imsg.MsgNo + " (" + imsg.MsgClass + ")"
        Me.ImageIndex = imsg.MsgIconIndex
        Dim lsub As System.Windows.Forms.ListViewItem.ListViewSubItem = New System.Windows.Forms.ListViewItem.ListViewSubItem(Me, imsg.MsgDisplayText)
        Me.SubItems.Add(lsub)
    End Sub
End Class


'MARK: singleton CurrentMessageDisplay
Private Shared smCurrentMessageDisplay As WADctlMessageDisplay
End Class
