' Shows a notice that value help is unavailable and lets the user expand or collapse the details
' area. OK commits any dropdown value and raises Close with True, while Cancel raises Close with
' False.
Partial Class WADctlF4ServerHelpUnavailable

    Private Sub btnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        ' Any height at or below 250 counts as collapsed, so a 250 panel grows to 400 and anything
        ' taller returns to 250.
        If Me.Height <= 250 Then
            Me.Height = 400
        Else
            Me.Height = 250
        End If

    End Sub

    Private Sub dlgF4ServerHelpUnavailable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblVHNotAvailable.Text = WADconst.WADR3Text.WADText("898", "Valuehelp is not available for this object.")
    End Sub

    Friend Sub SetResult(ByVal iNode As WADServices.WADcParameterInstance, _
                         ByVal iResDTV As WADServices.WADKeyValueSet)
    End Sub

    Friend Event Close(ByVal iResult As Boolean)

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The value is committed before Close is raised, so handlers of the event already see it.
        If Not Me.ctlDropdown Is Nothing Then Me.ctlDropdown.CommitValue()
        RaiseEvent Close(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent Close(False)
    End Sub
End Class
