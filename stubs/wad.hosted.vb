' Stand-in for the hosted editors' interfaces (com.sap.bi.et.wad.hosted).
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Windows.Forms

Namespace com.sap.bi.et.wad.hosted
    Public Interface IWADHostedForm
        Function MaintainItem(iItemNode As XmlElement, iPreviousNode As XmlElement, iServices As Global.com.sap.bi.et.wad.hosted.IWADHostServicesProvider) As Global.com.sap.bi.et.wad.hosted.IWADHostedForm.EnumMaintainItemRc
        Enum EnumMaintainItemRc
            ItemModified
            Unchanged
        End Enum
    End Interface
    Public Interface IWADHostServicesProvider
    End Interface

    ''' <summary>
    ''' The hosted chart, report and map editors' plain stand-in: a small form that edits the
    ''' value of the item's customizing parameter (a direct bi:param child named iParamName,
    ''' created when missing; shown with the previous node's value when the item has none).
    ''' OK writes it and answers ItemModified, Cancel answers Unchanged.
    ''' </summary>
    Friend Class WADHostedCustomizingEditor
        Implements IWADHostedForm
        Private ReadOnly mParamName As String
        Private ReadOnly mTitle As String

        Friend Sub New(iParamName As String, iTitle As String)
            mParamName = iParamName
            mTitle = iTitle
        End Sub

        Public Function MaintainItem(iItemNode As XmlElement, iPreviousNode As XmlElement, iServices As IWADHostServicesProvider) As IWADHostedForm.EnumMaintainItemRc Implements IWADHostedForm.MaintainItem
            Dim lParam As XmlElement = FindParam(iItemNode)
            Dim lValue As String = String.Empty
            If lParam IsNot Nothing Then
                lValue = lParam.GetAttribute("value")
            ElseIf FindParam(iPreviousNode) IsNot Nothing Then
                lValue = FindParam(iPreviousNode).GetAttribute("value")
            End If

            Using lForm As New Form(), lText As New TextBox(), lOK As New Button(), lCancel As New Button()
                lForm.Text = mTitle & " - " & iItemNode.GetAttribute("name")
                lForm.ClientSize = New Drawing.Size(480, 300)
                lForm.StartPosition = FormStartPosition.CenterParent
                lForm.MinimizeBox = False
                lForm.MaximizeBox = False
                lForm.ShowInTaskbar = False
                Dim lLabel As New Label()
                lLabel.Text = mParamName
                lLabel.SetBounds(8, 8, 460, 18)
                lText.Multiline = True
                lText.ScrollBars = ScrollBars.Both
                lText.AcceptsReturn = True
                lText.Text = lValue
                lText.SetBounds(8, 28, 464, 230)
                lText.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                lOK.Text = "OK"
                lOK.DialogResult = DialogResult.OK
                lOK.SetBounds(316, 266, 75, 24)
                lOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
                lCancel.Text = "Cancel"
                lCancel.DialogResult = DialogResult.Cancel
                lCancel.SetBounds(397, 266, 75, 24)
                lCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
                lForm.Controls.AddRange(New Control() {lLabel, lText, lOK, lCancel})
                lForm.AcceptButton = lOK
                lForm.CancelButton = lCancel
                If lForm.ShowDialog() <> DialogResult.OK Then Return IWADHostedForm.EnumMaintainItemRc.Unchanged
                lValue = lText.Text
            End Using

            If lParam Is Nothing Then
                lParam = iItemNode.OwnerDocument.CreateElement(iItemNode.Prefix, "param", iItemNode.NamespaceURI)
                lParam.SetAttribute("name", mParamName)
                iItemNode.AppendChild(lParam)
            End If
            lParam.SetAttribute("value", lValue)
            Return IWADHostedForm.EnumMaintainItemRc.ItemModified
        End Function

        Private Function FindParam(iNode As XmlElement) As XmlElement
            If iNode Is Nothing Then Return Nothing
            For Each lChild As XmlNode In iNode.ChildNodes
                Dim lEl As XmlElement = TryCast(lChild, XmlElement)
                If lEl IsNot Nothing AndAlso lEl.LocalName = "param" AndAlso lEl.GetAttribute("name") = mParamName Then Return lEl
            Next
            Return Nothing
        End Function
    End Class
End Namespace
