' Plain stand-in for the selector dialog (com.sap.bi.et.selector.BExSelectorDialog): lists a characteristic's values from the backend replacement.
' Plain selector dialog: lists the characteristic's values from the backend replacement, preselects the
' context's selections and returns the chosen value(s); a value may also be typed.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Windows.Forms
Imports com.sap.bi.et.selector.api

Namespace com.sap.bi.et.selector.BExSelectorDialog
    Public Class SelUIDialog
        Private mSelections As ISelFullSelectedValues
        Private mContext As SelContext

        ''' <summary>Before ShowSelector: the values to preselect; after OK: the chosen values.</summary>
        Public Property Selections As Global.com.sap.bi.et.selector.api.ISelFullSelectedValues
            Get
                Return mSelections
            End Get
            Set(value As Global.com.sap.bi.et.selector.api.ISelFullSelectedValues)
                mSelections = value
            End Set
        End Property
        Public WriteOnly Property SelectorContext As Global.com.sap.bi.et.selector.api.SelContext
            Set(value As Global.com.sap.bi.et.selector.api.SelContext)
                mContext = value
            End Set
        End Property

        ''' <summary>Shows the values of the context's characteristic; True on OK (Selections then holds
        ''' the chosen values), False on Cancel.</summary>
        Public Function ShowSelector() As Boolean
            Dim lInfoObject As String = mContext.SelectionObject.TechName
            Dim lMulti As Boolean = mContext.SelectionObject.Multiplicity = SELTMultiplicity.MultiSingleValue
            Dim lDef As XmlElement = BackendData.FindCharacteristic(lInfoObject)
            Using lForm As New Form
                lForm.Text = "Select Values for " & If(lDef Is Nothing, lInfoObject, lDef.GetAttribute("text") & " (" & lInfoObject & ")")
                lForm.ClientSize = New Drawing.Size(420, 400)
                lForm.StartPosition = FormStartPosition.CenterParent
                lForm.MinimizeBox = False
                lForm.MaximizeBox = False
                lForm.ShowInTaskbar = False
                Dim lsvValues As New ListView With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = lMulti}
                lsvValues.SetBounds(10, 10, 400, 300)
                lsvValues.Columns.Add("Key", 150)
                lsvValues.Columns.Add("Text", 230)
                Dim lblValue As New Label With {.Text = "Value:", .AutoSize = True, .Location = New Drawing.Point(10, 325)}
                Dim txtValue As New TextBox
                txtValue.SetBounds(60, 322, 350, 21)
                Dim btnOK As New Button With {.Text = "OK"}
                btnOK.SetBounds(230, 362, 85, 26)
                Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
                btnCancel.SetBounds(325, 362, 85, 26)
                lForm.Controls.AddRange(New Control() {lsvValues, lblValue, txtValue, btnOK, btnCancel})
                lForm.AcceptButton = btnOK
                lForm.CancelButton = btnCancel

                Dim lPreselected As New Generic.List(Of String)
                If mSelections IsNot Nothing Then
                    For i As Integer = 0 To mSelections.Count - 1
                        lPreselected.Add(mSelections(i).ValueLowInt)
                    Next
                End If
                For Each lValue As String() In BackendData.CharacteristicValues(lInfoObject)
                    Dim lItem As ListViewItem = lsvValues.Items.Add(lValue(0))
                    lItem.SubItems.Add(lValue(1))
                    If lPreselected.Exists(Function(p) p = lValue(0) OrElse lValue(0).EndsWith("/" & p)) Then lItem.Selected = True : lItem.EnsureVisible()
                Next
                If lsvValues.SelectedItems.Count > 0 Then
                    Dim lKeys As New Generic.List(Of String)
                    For Each lSel As ListViewItem In lsvValues.SelectedItems
                        lKeys.Add(lSel.Text)
                    Next
                    txtValue.Text = String.Join(";", lKeys.ToArray())
                Else
                    txtValue.Text = String.Join(";", lPreselected.ToArray())
                End If
                AddHandler lsvValues.SelectedIndexChanged, Sub()
                                                               Dim lKeys As New Generic.List(Of String)
                                                               For Each lSel As ListViewItem In lsvValues.SelectedItems
                                                                   lKeys.Add(lSel.Text)
                                                               Next
                                                               txtValue.Text = String.Join(";", lKeys.ToArray())
                                                           End Sub
                AddHandler lsvValues.DoubleClick, Sub() btnOK.PerformClick()
                AddHandler btnOK.Click, Sub()
                                            If txtValue.Text.Trim() <> "" Then lForm.DialogResult = DialogResult.OK
                                        End Sub

                If Global.com.sap.bi.et.wad.wadconst.WADDialogStarter.ShowDialog(lForm, Form.ActiveForm) <> DialogResult.OK Then Return False

                Dim lResult As New SelFullSelectedValues
                For Each lKey As String In txtValue.Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                    lKey = lKey.Trim()
                    If lKey = "" Then Continue For
                    Dim lValue As ISelFullSelectedValue = lResult.CreateSelectedValue()
                    lValue.InfoObjectName = lInfoObject
                    lValue.ValueLowInt = lKey
                    Dim lText As String = lKey
                    For Each lItem As ListViewItem In lsvValues.Items
                        If lItem.Text = lKey Then lText = lItem.SubItems(1).Text
                    Next
                    lValue.ValueLowText = lText
                    lValue.LowFlag = SELTLowHighFlag.ValLow
                    lValue.ValueSign = "I"
                    ' a single value, not a selection option: no operator
                    lValue.ValueOperator = SelOperator.GetSelOptOperatorType(SELTOperatorType.NotSpecified)
                    lResult.Add(lValue)
                    If Not lMulti Then Exit For
                Next
                mSelections = lResult
                Return True
            End Using
        End Function
    End Class
End Namespace
