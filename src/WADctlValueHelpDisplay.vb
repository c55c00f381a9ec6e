' A user control that lists key/text items in a grid, lets the user narrow the list by typing a
' key prefix, and reports which item was chosen. SetData copies each item into a key-value table,
' storing its list position in the NR column, and the grid shows that table through a filtered
' view. Grid events record the selected row of the view, and SelectedValue maps that row back
' through NR to the original list item. OK raises Close(True) and Cancel raises Close(False).
Imports com.sap.bi.et.common

Public Class WADctlValueHelpDisplay
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    ''' <summary>
    ''' Until Load finishes, changes to the filter box are ignored, so filtering never runs before
    ''' the view is bound to the table.
    ''' </summary>
    Private m_Initialized As Boolean = False
    ''' <summary>
    ''' Last prefix the view accepted; it is restored into the box when a new prefix fails to
    ''' evaluate.
    ''' </summary>
    Private mLastValidFilter As String = ""
    Private mList As IList
    ''' <summary>
    ''' Row position in the filtered view, not in mList. A negative value makes SelectedValue return
    ''' Nothing.
    ''' </summary>
    Private mSelectedObjectIndex As Int32 = 0

    Private Sub WADctlValueHelpDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillAttributes()
        m_Initialized = True
        Me.ResumeLayout(True)
        ' Sizes the value column again after layout resumes, when the grid has its final width.
        dtgValues_Resize(Nothing, Nothing)
    End Sub
    Private Function FillAttributes()
        dtgValues.BeginInit()
        dtvValues.Table = KeyValue1.DTSKeyValue
        dtgValues.EndInit()

        ' Resize the Grid
        Me.dtgValues_Resize(Nothing, Nothing)
    End Function

    Private Sub dtgValues_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgValues.Resize
        ' The value column takes whatever width the property column leaves, minus 20; e.g. a
        ' 300-wide grid with a 100-wide property column gives 180.
        dcoValue.Width = dtgValues.Width - dcoProperty.Width - 20
    End Sub

    Private Sub dcoProperty_WidthChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcoProperty.WidthChanged
        ' Keeps the filter box as wide as the key column it filters.
        txtPropertyName.Width = dcoProperty.Width
    End Sub

    Private Sub txtPropName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropertyName.TextChanged
        Try
            Dim name As String
            If Not m_Initialized Then Exit Sub
            ' Stars are trimmed before spaces, so "*ab*" becomes "ab" and the pattern below ends
            ' in exactly one star.
            name = txtPropertyName.Text.Trim("*"c)
            name = name.Trim()
            If name = String.Empty Then
                dtvValues.RowFilter = ""
                mLastValidFilter = ""
            Else
                ' Set the view filter to the "like" name
                Const STH_IN_QTES As String = "'"
                Dim filter As String
                ' Builds a prefix match on KEY; e.g. "ab" gives KEY LIKE 'ab*'.
                filter = "KEY LIKE " & STH_IN_QTES & name & "*" & STH_IN_QTES
                Try
                    dtvValues.RowFilter = filter
                    mLastValidFilter = name
                Catch exp As Data.SyntaxErrorException
                    ' On a syntax error the view keeps its previous filter and only a message is
                    ' shown.
                    Message.MsgBox(wadconst.WADR3Text.WADText("929", "This filter expression has incorrect syntax."), MsgBoxStyle.OkOnly, Nothing)
                Catch expEval As Data.EvaluateException
                    ' A null e marks the retry made below; if the last valid prefix fails as well,
                    ' the box is reset to "*" and all rows are shown, which ends the retrying.
                    If e Is Nothing Then
                        txtPropertyName.Text = "*"
                        dtvValues.RowFilter = ""
                        Exit Sub
                    End If
                    ' Puts the last accepted prefix back in the box; the call below then reapplies
                    ' it with a null e.
                    txtPropertyName.Text = mLastValidFilter
                    filter = "KEY LIKE '" & mLastValidFilter & "*'"
                    txtPropName_TextChanged(Nothing, Nothing)
                End Try
            End If
            Me.Refresh()
        Catch exp As System.Exception
            ' Any other failure is only traced, and the view keeps its current filter.
            appl.Log.Trace.Exception(exp, Nothing)
        End Try
    End Sub

    Friend Sub SetData(ByVal iList As IList)
        ' Only a WADKeyValueSet also passes its messages to the message control.
        If TypeOf iList Is WADServices.WADKeyValueSet Then ctlMessages.SetMessages(CType(iList, WADServices.WADKeyValueSet))
        mList = iList
        KeyValue1.DTSKeyValue.Clear()
        Dim i As Int32
        For Each o As Object In iList
            Dim oval As BExControls.BExBCTwoColumnDD.IBExCBItemKeyText = CType(o, BExControls.BExBCTwoColumnDD.IBExCBItemKeyText)
            ' Each item must cast to IBExCBItemKeyText or the loop throws; i, its position in
            ' iList, becomes NR.
            KeyValue1.DTSKeyValue.AddDTSKeyValueRow(i, oval.getKey, oval.getText)
            i = i + 1
        Next
        ' Clears the old filter so the new data shows in full.
        dtvValues.RowFilter = ""
        FillAttributes()
    End Sub

    Friend ReadOnly Property SelectedValue() As BExControls.BExBCTwoColumnDD.IBExCBItemKeyText
        Get
            If mSelectedObjectIndex < 0 Then Return Nothing
            Dim dRow As KeyValue.DTSKeyValueRow = Nothing
            Try
                ' An index past the end of the view, e.g. after the filter shrank it, yields
                ' Nothing.
                dRow = CType(dtvValues.Item(mSelectedObjectIndex).Row, KeyValue.DTSKeyValueRow)
            Catch ioor As IndexOutOfRangeException
                Return Nothing
            End Try
            Return CType(mList.Item(dRow.NR), BExControls.BExBCTwoColumnDD.IBExCBItemKeyText)
        End Get
    End Property

    Friend Property SelectedIndex() As Int32
        Get
            Return dtgValues.CurrentRowIndex
        End Get
        Set(ByVal Value As Int32)
            dtgValues.CurrentRowIndex = Value
        End Set
    End Property

    Private Property SelectedObjectIndex() As Int32
        Get
            Return mSelectedObjectIndex
        End Get
        Set(ByVal Value As Int32)
            ' Only this setter disables or enables OK. The Click, GotFocus and DoubleClick
            ' handlers write the field directly and leave OK as it is.
            If Value < 0 Then
                btnOK.Enabled = False
            Else
                btnOK.Enabled = True
            End If
            mSelectedObjectIndex = Value
        End Set
    End Property

    Private Sub dtgValues_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dtgValues.Navigate
        ' Navigation goes through the property, so OK is enabled or disabled to match the new row.
        SelectedObjectIndex = dtgValues.CurrentRowIndex
        RaiseEvent SelectionChanged()
    End Sub

    Friend Event SelectionChanged()

    Private Sub dtgValues_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgValues.Click
        mSelectedObjectIndex = dtgValues.CurrentRowIndex
        RaiseEvent SelectionChanged()
    End Sub

    Private Sub dtgValues_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgValues.GotFocus
        mSelectedObjectIndex = dtgValues.CurrentRowIndex
        RaiseEvent SelectionChanged()
    End Sub

    Private Sub dtgValues_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtgValues.KeyPress
        SelectedObjectIndex = dtgValues.CurrentRowIndex
        RaiseEvent SelectionChanged()
    End Sub

    Private Sub dtgValues_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgValues.DoubleClick
        mSelectedObjectIndex = dtgValues.CurrentRowIndex
        RaiseEvent SelectionChanged()
        ' A double click confirms at once by raising Close(True).
        btnOK_Click(Nothing, Nothing)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RaiseEvent Close(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent Close(False)
    End Sub

    ''' <summary>
    ''' True for OK, False for Cancel; the chosen item is then read from SelectedValue.
    ''' </summary>
    Friend Event Close(ByVal iResult As Boolean)

    Private Sub dtgValues_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgValues.CurrentCellChanged
        ' A negative current row disables OK.
        SelectedObjectIndex = dtgValues.CurrentRowIndex
    End Sub

End Class
