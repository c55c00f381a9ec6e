' Shows a modal picker that lets the user take a value from a value-help list, type a manual
' value, or choose the default for a parameter instance. On load, the value set comes either from
' PredefinedResultSet or from the server for Node, the "%NV%" and "%NM%" marker entries are
' removed, and a radio option is preselected from the current value. The Close events of both
' embedded controls go into AssignValueAndPostProcess. That method writes the choice to
' OutputValue in predefined mode and to Node otherwise, then sets DialogResult and hides the form.
' PredefinedResultSet must be assigned before UsePredefinedResultSet.
#Region " Imports "
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.WADServices

#End Region
Public Class WADdlgValueHelpSelect

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Typing switches the choice to manual input, so AssignValueAndPostProcess reads the text box
    ''' instead of the list.
    ''' </summary>
    Private Sub txtCustomValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomValue.TextChanged
        Me.rdbtnCustom.Checked = True
    End Sub

    ''' <summary>
    ''' Merely entering the text box also marks manual input as the active choice.
    ''' </summary>
    Private Sub txtCustomValue_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomValue.Enter
        Me.rdbtnCustom.Checked = True
    End Sub

    ''' <summary>
    ''' Any selection in the list makes the listed-value option the active choice.
    ''' </summary>
    Private Sub ctlValueHelp_SelectionChanged() Handles ctlValueHelp.SelectionChanged
        Me.rdbtnValuehelp.Checked = True
    End Sub


    ''' <summary>
    ''' The list control reports OK as True and Cancel as False, and both outcomes share the
    ''' post-processing with the unavailable control.
    ''' </summary>
    Private Sub ctlValueHelp_Close(ByVal iResult As Boolean) Handles ctlValueHelp.Close
        Me.AssignValueAndPostProcess(iResult)
    End Sub

    '*
    '*<function name="dlgValueHelpSelect.AssignValueAndPostProcess" >
    '*         <input>
    '*             <param name="iResult"> edition result re value help content input</param>
    '*         </input>
    '*</function>
    Private Sub AssignValueAndPostProcess(ByVal iResult As Boolean)
        ' In predefined mode only mOutputValue is written and Node is left alone; otherwise Node
        ' receives the result as a key plus display text.
        If iResult Then
            Dim ok As Boolean = False
            If UsePredefinedResultSet Then
                If Me.rdbtnValuehelp.Checked Then
                    If Not Me.ctlValueHelp.SelectedValue Is Nothing Then
                        mOutputValue = Me.ctlValueHelp.SelectedValue.getKey
                        ok = True
                    Else
                        ' ok stays False here, so the dialog remains open and the user can pick
                        ' again.
                        Call Message.MsgBox(WADR3Text.WADText("983", "Nothing is selected"), MsgBoxStyle.OkOnly, Nothing)
                    End If
                ElseIf Me.rdbtnCustom.Checked Then
                    mOutputValue = Me.txtCustomValue.Text
                    ok = True
                ElseIf Me.rdbtnDefault.Checked Then
                    ' In predefined mode the default choice yields an empty string rather than a
                    ' marker key.
                    mOutputValue = ""
                    ok = True
                Else
                    Log.Trace.Fail("this must not happen", "")
                End If
            Else
                If Me.rdbtnValuehelp.Checked Then
                    If Not Me.ctlValueHelp.SelectedValue Is Nothing Then
                        ' Key and display text of the selected entry are stored separately.
                        Me.Node.setValue(Me.ctlValueHelp.SelectedValue.getKey, Me.ctlValueHelp.SelectedValue.getText)
                        ok = True
                    Else
                        Call Message.MsgBox(WADR3Text.WADText("983", "Nothing is selected"), MsgBoxStyle.OkOnly, Nothing)
                    End If
                ElseIf Me.rdbtnCustom.Checked Then
                    ' A manual value has no separate text, so the typed string serves as both key
                    ' and text.
                    Me.Node.setValue(Me.txtCustomValue.Text, Me.txtCustomValue.Text)
                    ok = True
                ElseIf Me.rdbtnDefault.Checked Then
                    ' The default choice stores "%NM%" when the parameter metadata is mandatory
                    ' and "%NV%" otherwise, each with its fixed display text.
                    If Me.Node.MDParam.MANDATORY Then
                        Me.Node.setValue("%NM%", GlobalConst.cMANDATORYFixText)
                    Else
                        Me.Node.setValue("%NV%", GlobalConst.cNOVALUEFixText)
                    End If
                    ok = True
                Else
                    Log.Trace.Fail("this must not happen", "")
                End If
            End If
            If ok Then
                ' Hiding ends ShowDialog with this result while the instance stays available to
                ' the caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Hide()
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the dialog ends with OK; any other result leaves the Select without a
    ''' Return, so the function yields False. UsePredefinedResultSet is never set here, so the
    ''' result is always written to lps.
    ''' </summary>
    Friend Shared Function PickValueHelp(ByVal lps As WADcParameterInstance) As Boolean
        Dim diag As WADdlgValueHelpSelect = New WADdlgValueHelpSelect
        diag.Node = lps
        Select Case WADDialogStarter.ShowDialog(diag, Nothing, Nothing, Nothing)
            Case System.Windows.Forms.DialogResult.OK
                Return True
            Case System.Windows.Forms.DialogResult.Cancel
                Return False
        End Select
    End Function
    '*[ZUBEHOER]************************************************************************************************************

    Public Property UsePredefinedResultSet() As Boolean
        Get
            Return mUsePredefinedResultSet
        End Get
        Set(ByVal value As Boolean)
            ' The assertion requires PredefinedResultSet to be set already, so callers must assign
            ' it first.
            mUsePredefinedResultSet = value
            Log.Trace.Assert(Not mPredefinedResultSet Is Nothing, "No information provided")
        End Set
    End Property

    'input ...
    Private mPredefinedResultSet As WADKeyValueSet
    Public Property PredefinedResultSet() As WADKeyValueSet
        Get
            Return mPredefinedResultSet
        End Get
        Set(ByVal value As WADKeyValueSet)
            mPredefinedResultSet = value
        End Set
    End Property
    'class intern
    Private Node As WADcParameterInstance
    'output ...
    Private mUsePredefinedResultSet As Boolean
    ''' <summary>
    ''' Filled only in predefined mode after OK; otherwise it stays Nothing.
    ''' </summary>
    Private mOutputValue As String
    Public ReadOnly Property OutputValue() As String
        Get
            Return mOutputValue
        End Get
    End Property
    ''' <summary>
    ''' The OK and Cancel buttons of the control shown when no value help exists lead to the same
    ''' result handling.
    ''' </summary>
    Private Sub ctlUnavailable_Close(ByVal iResult As Boolean) Handles ctlResUnavail.Close
        Me.AssignValueAndPostProcess(iResult)
    End Sub

    ''' <summary>
    ''' Set in Load when the fetched set consists solely of the "%NM%" entry.
    ''' </summary>
    Private pMandatory As Boolean
    ''' <summary>
    ''' Set in Load when the fetched set consists solely of the "%NV%" entry.
    ''' </summary>
    Private pNull As Boolean

    Private Sub dlgValueHelpSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.rdbtnValuehelp.Text = WADR3Text.WADText("H07", "Listed Value")
            Me.rdbtnCustom.Text = WADR3Text.WADText("H08", "Manual Input")
            Me.rdbtnDefault.Text = WADR3Text.WADText("H09", "Default Value")
            Me.txtTopDescription.Text = WADR3Text.WADText("H19", "Select a value from the Value Help list, enter a manual one, or select the default value.")
            Me.txtTopName.Text = WADR3Text.WADText("915", "Valuehelp Selector")

            Dim cset As WADKeyValueSet
            Dim defValue As String = String.Empty
            cset = Nothing
            ' In predefined mode defValue stays empty and is later turned into "%NV%", so the
            ' default option is preselected.
            If Me.UsePredefinedResultSet Then
                cset = Me.PredefinedResultSet
            Else
                ' Builds the set from the server using the parameter name and metadata, then takes
                ' the node's current value for preselection.
                cset = New WADKeyValueSet(Me.Node.ParamName)
                cset = WADF4HelpProvider.ConstructF4SetServerNew(Me.Node, Me.Node.MDParam, cset)
                defValue = Me.Node.Value
            End If

            Log.Trace.Assert(Not cset Is Nothing, "No information provided")
            Me.Text = WADR3Text.WADText("915", "Valuehelp Selector")

            pNull = False
            pMandatory = False

            ' Markers are removed so that only real values appear in the list. For example, a set
            ' holding only "%NV%" sets pNull and ends with Count 0, which leads to the unavailable
            ' panel.
            If cset.Count = 1 Then
                If cset.GetFirstEntry.getKey.Equals("%NV%") Then
                    pNull = True
                    cset.RemoveAt(0)
                ElseIf cset.GetFirstEntry.getKey.Equals("%NM%") Then
                    pMandatory = True
                    cset.RemoveAt(0)
                End If
            Else
                Dim idx As Int32 = -1
                idx = cset.getValueKeyIndex("%NV%")
                If Not idx = -1 Then cset.RemoveAt(idx)
                idx = cset.getValueKeyIndex("%NM%")
                If Not idx = -1 Then cset.RemoveAt(idx)
            End If

            ' An empty current value counts as "%NV%", which selects the default option below.
            If defValue.Equals(String.Empty) Then
                defValue = "%NV%"
            End If

            If cset.Count > 0 Then
                Me.ctlResUnavail.Visible = False
                Me.ctlValueHelp.Visible = True
                Me.ctlValueHelp.Dock = DockStyle.Fill

                Me.ctlValueHelp.SetData(cset)
                If (Not defValue Is Nothing) AndAlso (Not defValue.Equals(String.Empty)) Then
                    ' Either marker stands for the default choice, so the default radio button is
                    ' selected instead of a list entry.
                    If defValue.Equals("%NM%") OrElse defValue.Equals("%NV%") Then
                        Me.rdbtnDefault.Select()
                        Me.rdbtnDefault.Select()
                    Else

                        ' A value found in the list is selected by index; for example, key "B" at
                        ' index 1 selects row 1. A value missing from the list is shown as manual
                        ' input.
                        Dim i As Integer = cset.getValueKeyIndex(defValue)
                        If i > -1 Then
                            Me.rdbtnValuehelp.Select()
                            Try
                                ' A failure while setting the index is only logged, and the radio
                                ' choice remains on the listed value.
                                Me.ctlValueHelp.SelectedIndex = i
                            Catch ex As Exception
                                Log.Debug.Exception(ex, Nothing)
                            End Try
                        Else
                            Me.txtCustomValue.Text = defValue
                            Me.rdbtnCustom.Select()
                            Me.txtCustomValue.Focus()
                        End If
                    End If
                Else
                    Me.rdbtnValuehelp.Select()
                    Me.ctlValueHelp.Focus()
                End If
                '** Dialog is working only with OK-/Cancel-Button
                '** COntrol Started -  Simulate Enter with btnOK
                Me.AcceptButton = Me.ctlValueHelp.btnOK
                '** COntrol Started -  Simulate Escape with btnCancel
                Me.CancelButton = Me.ctlValueHelp.btnCancel
            Else
                'dem Anwender mitteilen, dass noch keein Valuehelp erstellt
                'werden kann.
                Me.ctlValueHelp.Visible = False
                ' With nothing to list, only manual input or the default can be chosen.
                Me.rdbtnValuehelp.Enabled = False
                Me.ctlResUnavail.Visible = True
                Me.ctlResUnavail.Dock = DockStyle.Fill
                'warum er einen CustomValue eintragen kann, wird ihn aber
                'nicht weiter stören
                If (Not defValue Is Nothing) AndAlso (Not defValue.Equals(String.Empty)) Then
                    ' A marker value preselects the default option; any other current value is
                    ' placed in the text box as manual input.
                    If defValue.Equals("%NM%") OrElse defValue.Equals("%NV%") Then
                        Me.rdbtnDefault.Select()
                        Me.rdbtnDefault.Focus()
                    Else
                        Me.txtCustomValue.Text = defValue
                        Me.rdbtnCustom.Select()
                        Me.txtCustomValue.Focus()
                    End If
                End If

                '** Dialog is working only with OK-/Cancel-Button
                '** Control Started -  Simulate Enter with btnOK
                Me.AcceptButton = Me.ctlResUnavail.btnOK
                '** Control Started -  Simulate Escape with btnCancel
                Me.CancelButton = Me.ctlResUnavail.btnCancel
            End If
        Catch ex As Exception
            ' Any failure during loading is logged and swallowed, so the dialog opens with
            ' whatever state was set up to that point.
            Log.Trace.Exception(ex, Nothing)
        End Try
    End Sub
End Class
