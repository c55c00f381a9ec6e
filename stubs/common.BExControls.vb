' Stand-in for the designer's shared controls (com.sap.bi.et.common.BExControls): highlighting, item interface, registry settings, the main window.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Collections.Generic

Namespace com.sap.bi.et.common.BExControls
    Public Class BExBCHighLight
        Private Shared ReadOnly smColor As Color = Color.MistyRose
        ''' <summary>Original back colours of the controls highlighted now.</summary>
        Private Shared ReadOnly smMarked As New Dictionary(Of Global.System.Windows.Forms.Control, Color)

        ''' <summary>Marks the child control of that name (any depth when iRecursive) and clears the mark of every other child; "" clears all.</summary>
        Public Shared Sub HighLightChildren(iParent As Global.System.Windows.Forms.Control, iName As String, iRecursive As Boolean)
            If iParent Is Nothing Then Return
            For Each lChild As Global.System.Windows.Forms.Control In iParent.Controls
                If Not String.IsNullOrEmpty(iName) AndAlso String.Equals(lChild.Name, iName, StringComparison.OrdinalIgnoreCase) Then
                    If Not smMarked.ContainsKey(lChild) Then
                        smMarked.Add(lChild, lChild.BackColor)
                        AddHandler lChild.Disposed, AddressOf Forget
                    End If
                    lChild.BackColor = smColor
                    lChild.Focus()
                ElseIf smMarked.ContainsKey(lChild) Then
                    lChild.BackColor = smMarked(lChild)
                    Forget(lChild, EventArgs.Empty)
                End If
                If iRecursive Then HighLightChildren(lChild, iName, iRecursive)
            Next
        End Sub
        Private Shared Sub Forget(sender As Object, e As EventArgs)
            Dim lControl As Global.System.Windows.Forms.Control = CType(sender, Global.System.Windows.Forms.Control)
            smMarked.Remove(lControl)
            RemoveHandler lControl.Disposed, AddressOf Forget
        End Sub
    End Class
    Public Class BExBCTwoColumnDD
        Public Interface IBExCBItemKeyText
            Function getKey() As String
            Function getText() As String
        End Interface
    End Class
    Public Class BExControlsConst
        Public Enum EnumRegMode
            None
            [ReadOnly]
        End Enum
    End Class
    Public Class BExWindowController
        ''' <summary>The application's main window: the first open form (Nothing before any is open).</summary>
        Public Shared ReadOnly Property MainForm As Global.System.Windows.Forms.Form
            Get
                If Global.System.Windows.Forms.Application.OpenForms.Count = 0 Then Return Nothing
                Return Global.System.Windows.Forms.Application.OpenForms(0)
            End Get
        End Property
    End Class
    Public Interface IBExBCRestriction
        Enum BExBCRestrictionMode
            NONE
            NoRestriction
        End Enum
    End Interface
End Namespace
