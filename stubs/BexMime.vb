' Plain stand-in for the MIME repository browser (BexMime): a small form listing the backend replacement's MIME files.
' Plain MIME browser: a tree of the folders and files the backend replacement holds (stubs/data/backend/mime).
Imports System
Imports System.Xml
Imports System.Collections
Imports System.IO
Imports System.Windows.Forms

Namespace BexMime
    Public Class Browser
        Inherits Global.System.Windows.Forms.Form
        Private ReadOnly tvwMime As New TreeView
        Private ReadOnly btnOK As New Button
        Private ReadOnly btnCancel As New Button
        Private mSelected As BexMime.Services.BExMimeFile

        Public Sub New()
            Text = "MIME Repository"
            ClientSize = New Drawing.Size(420, 420)
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            tvwMime.SetBounds(10, 10, 400, 360)
            tvwMime.HideSelection = False
            btnOK.Text = "OK"
            btnOK.SetBounds(230, 382, 85, 26)
            btnOK.Enabled = False
            btnCancel.Text = "Cancel"
            btnCancel.SetBounds(325, 382, 85, 26)
            btnCancel.DialogResult = DialogResult.Cancel
            Controls.AddRange(New Control() {tvwMime, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
            Dim lRoot As TreeNode = tvwMime.Nodes.Add(BexMime.Services.BExMimeFile.cMimeRoot.TrimEnd("/"c))
            lRoot.Tag = ""
            Dim lDir As String = BackendData.BackendPath("mime")
            If Directory.Exists(lDir) Then AddFolder(lRoot, lDir, "")
            lRoot.Expand()
            AddHandler tvwMime.AfterSelect, AddressOf NodeSelected
            AddHandler tvwMime.NodeMouseDoubleClick, Sub(s, e)
                                                      tvwMime.SelectedNode = e.Node
                                                      Choose()
                                                  End Sub
            AddHandler btnOK.Click, Sub() Choose()
        End Sub

        Private Shared Sub AddFolder(ByVal iNode As TreeNode, ByVal iDir As String, ByVal iRel As String)
            For Each lSub As String In Directory.GetDirectories(iDir)
                Dim lName As String = System.IO.Path.GetFileName(lSub)
                Dim lNode As TreeNode = iNode.Nodes.Add(lName)
                lNode.Tag = iRel & lName & "/"
                AddFolder(lNode, lSub, iRel & lName & "/")
            Next
            For Each lFile As String In Directory.GetFiles(iDir)
                Dim lName As String = System.IO.Path.GetFileName(lFile)
                iNode.Nodes.Add(lName).Tag = iRel & lName
            Next
        End Sub

        Private Shared Function IsFile(ByVal iNode As TreeNode) As Boolean
            Return iNode IsNot Nothing AndAlso Not CStr(iNode.Tag).EndsWith("/") AndAlso CStr(iNode.Tag) <> ""
        End Function

        Private Sub NodeSelected(ByVal sender As Object, ByVal e As TreeViewEventArgs)
            btnOK.Enabled = IsFile(e.Node)
        End Sub

        Private Sub Choose()
            If Not IsFile(tvwMime.SelectedNode) Then Return
            mSelected = New BexMime.Services.BExMimeFile(CStr(tvwMime.SelectedNode.Tag))
            DialogResult = DialogResult.OK
        End Sub

        ''' <summary>The browser path to open at (/sap/bw/FOLDER/.../FILE, with or without Mime): the
        ''' folder or file is selected.</summary>
        Public WriteOnly Property Path As String
            Set(value As String)
                Dim lRel As String = If(value, "").Replace("\"c, "/"c)
                If lRel.StartsWith("/sap/bw/", StringComparison.OrdinalIgnoreCase) Then lRel = lRel.Substring("/sap/bw/".Length) Else lRel = ""
                If lRel.StartsWith("mime/", StringComparison.OrdinalIgnoreCase) Then lRel = lRel.Substring("mime/".Length)
                Dim lNode As TreeNode = tvwMime.Nodes(0)
                For Each lPart As String In lRel.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim lNext As TreeNode = Nothing
                    For Each lChild As TreeNode In lNode.Nodes
                        If String.Equals(lChild.Text, lPart, StringComparison.OrdinalIgnoreCase) Then lNext = lChild : Exit For
                    Next
                    If lNext Is Nothing Then Exit For
                    lNode = lNext
                Next
                lNode.EnsureVisible()
                tvwMime.SelectedNode = lNode
                btnOK.Enabled = IsFile(lNode)
            End Set
        End Property
        ''' <summary>The chosen file, Nothing when none was chosen.</summary>
        Public ReadOnly Property SelectedImage As BexMime.Services.BExMimeFile
            Get
                Return mSelected
            End Get
        End Property
    End Class
End Namespace
