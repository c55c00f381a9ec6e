' Shows a modal dialog for choosing a resource identifier as a direct URL, a MIME repository path
' or a command, and reads and writes that choice on a WAD XML element. Callers use a Shared Run
' overload, which creates the form, calls SetParentNode before the dialog is shown, and returns
' True only when OK was pressed. SetParentNode sets the radio buttons and text boxes from the
' element's "value" attribute or its first bi:command descendant. On OK, CommitNode writes the
' chosen option back to the same element. The string overload wraps the text in a temporary
' bi:param element so that it can reuse the element-based flow.
Imports System.Xml
Imports com.sap.bi.et.wad.ui.Controls
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExFileServices
Imports com.sap.bi.et.common.BExSharedImageList
Imports com.sap.bi.et.wad.WADStyleSheetServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.Resources
Imports com.sap.bi.et.wad.info

Public Class WADdlgBIURN

    ''' <summary>
    ''' The element being edited. SetParentNode sets it, the command editor changes its children
    ''' directly, and CommitNode writes the "value" attribute back to it.
    ''' </summary>
    Private mParentNode As XmlElement

    ''' <summary>
    ''' Load runs during ShowDialog, after Run has already called SetParentNode, so this handler
    ''' must not reset choices that SetParentNode made.
    ''' </summary>
    Private Sub WADdlgBIURN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Translation stuff
        Me.Text = WADR3Text.WADText("A13", "Uniform Resource Identifier Selector")
        Me.txtTopName.Text = WADR3Text.WADText("A14", "Select Uniform Resource Identifier (URI)")
        Me.txtTopDescription.Text = WADR3Text.WADText("A15", "Type the Uniform Resource Identifier for the resource.") + " " + WADR3Text.WADText("A16", "You can choose between Uniform Resource Locator (URL) and Mime Repository Resource.")
        Me.grpType.Text = WADR3Text.WADText("A31", "Identifier Type")
        Me.rbnURL.Text = WADR3Text.WADText("A17", "Uniform Resource Locator (URL)")
        Me.rbnMime.Text = WADR3Text.WADText("A18", "Mime Repository Resource")
        rbnCommand.Text = WADR3Text.WADText("035", "Command")
        btnEditCommand.ImageList = SmallImageList
        btnEditCommand.ImageIndex = WADImages.IconIndex_bicommand
        btnEditCommand.Text = ""
        If Not rbnCommand.Checked Then txtCommand.Text = "" ' SetParentNode ran before: keep the command it shows

        ' On backends below SP12 the browse button is hidden, but a MIME path can still be typed
        ' by hand.
        If Backend.isMinimumSP12 = False Then
            btnMimeSelect.Visible = False
        End If

    End Sub

    Public Sub SetParentNode(ByVal iParentNode As XmlElement)
        mParentNode = iParentNode
        Dim cl As XmlNodeList = mParentNode.SelectNodes(".//bi:command", BINamespaceManager.xmlnsmgr)
        Dim tmpbool As Boolean
        ' More than one bi:command descendant trips the debug assert; only the first one is read
        ' below.
        If (Not (cl Is Nothing)) AndAlso (cl.Count > 1) Then
            tmpbool = False
        Else
            tmpbool = True
        End If
        Log.Debug.Assert(tmpbool, "No information provided")

        If ((cl Is Nothing) OrElse (cl.Count = 0)) Then
            If (mParentNode.GetAttribute("value") <> String.Empty) AndAlso (mParentNode.GetAttribute("value") <> "%NV%") Then
                Dim lValue As String = mParentNode.GetAttribute("value")
                If lValue.ToLower.StartsWith("bwmimerep:") Then
                    rbnMime.Checked = True
                    ' Because StartsWith has just matched, IndexOf returns 0, so the whole value
                    ' is kept, including its original casing.
                    Me.txtMime.Text = lValue.Substring(lValue.ToLower.IndexOf("bwmimerep:"))
                Else
                    rbnURL.Checked = True
                    txtURLDirect.Text = lValue
                End If

            Else
                rbnURL.Checked = True
                txtURLDirect.Text = ""
                txtMime.Text = ""

            End If
        Else
            ' If the command has no "type" attribute, no radio button is checked here.
            Dim cc As XmlElement = cl.Item(0)
            If cc.HasAttribute("type") Then
                rbnCommand.Checked = True
                txtCommand.Text = cc.GetAttribute("type")
            End If
        End If
    End Sub

    Private Property ParentNode() As XmlElement
        Get
            Return mParentNode
        End Get
        Set(ByVal iValue As XmlElement)
            If Not iValue Is Nothing Then
                Log.Trace.Assert(iValue.LocalName = "command", "No information provided")
            End If
            mParentNode = iValue
        End Set
    End Property

    ''' <summary>
    ''' The node is committed before Hide so the caller sees the updated element as soon as
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub GoNext()
        CommitNode()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Enum BIURNType
        DIRECT = 1
        CMD = 2
        MIME = 3
    End Enum
    ''' <summary>
    ''' Derives the mode from whichever radio button is checked. The assert branch is reached only
    ''' if none is checked.
    ''' </summary>
    Private ReadOnly Property mType() As BIURNType
        Get
            If rbnURL.Checked Then
                Return BIURNType.DIRECT
            ElseIf rbnMime.Checked Then
                Return BIURNType.MIME
            ElseIf rbnCommand.Checked Then
                Return BIURNType.CMD
            Else
                Log.Trace.Assert(False, "Never")
                Return BIURNType.DIRECT
            End If
        End Get
    End Property

    ''' <summary>
    ''' For URL and MIME, all child elements are removed, which drops any command sequence. For the
    ''' command option the children are kept and the value becomes the "%NV%" marker.
    ''' </summary>
    Private Sub CommitNode()
        Select Case mType
            Case BIURNType.DIRECT
                mParentNode.SetAttribute("value", txtURLDirect.Text)
                removeAllChildren(mParentNode)
            Case BIURNType.MIME
                mParentNode.SetAttribute("value", txtMime.Text)
                removeAllChildren(mParentNode)
            Case BIURNType.CMD
                mParentNode.SetAttribute("value", "%NV%")
            Case Else
                Log.Trace.Assert(False, "UNKNOWN URN TYPE!")

        End Select
    End Sub


#Region "Event Handlers"
    ''' <summary>
    ''' Because rbnCommand is outside grpType, checking URL or MIME has to clear it by hand. These
    ''' handlers also enable or disable the matching input box.
    ''' </summary>
    Private Sub rbnDirectText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnURL.CheckedChanged

        If rbnURL.Checked Then
            txtURLDirect.Enabled = True
            rbnCommand.Checked = False
        Else
            txtURLDirect.Enabled = False
        End If
    End Sub
    Private Sub rbnMime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnMime.CheckedChanged

        If rbnMime.Checked Then
            txtMime.Enabled = True
            rbnCommand.Checked = False
        Else
            txtMime.Enabled = False
        End If
    End Sub

    Private Sub rbnCommand_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnCommand.CheckedChanged

        If rbnCommand.Checked Then
            ' rbnCommand is outside grpType: the other choices are cleared here.
            rbnURL.Checked = False
            rbnMime.Checked = False
            txtCommand.Enabled = True
            btnEditCommand.Enabled = True
        Else
            txtCommand.Enabled = False
            btnEditCommand.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The command sequence editor works on mParentNode itself, so its changes are already in the
    ''' element before CommitNode runs.
    ''' </summary>
    Private Sub btnEditCommand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditCommand.Click
        Dim ret As WADdlgCommandSequence.EnumCommandEditResult

        ret = WADdlgCommandSequence.Run(mParentNode, Me, Nothing)

        If (ret = WADdlgCommandSequence.EnumCommandEditResult.FinishedContinue) Then
            Log.Trace.Assert(False, "Strange")
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Call MsgBox("No help for the wicked : WADdlgBIURN")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        GoNext()
    End Sub

    ''' <summary>
    ''' Cancel skips CommitNode, so the radio and text choices are not written to the element.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
#End Region

#Region "Run"
    ''' <summary>
    ''' Returns True only when the dialog closes with OK. Any result goes to the caller through
    ''' iParentNode, which is edited in place.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As System.Xml.XmlDocument, ByRef cNode As XmlElement, ByVal iParentNode As XmlElement, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim lForm As New WADdlgBIURN
        lForm.SetParentNode(iParentNode)

        If WADDialogStarter.ShowDialog(lForm, iParentForm) = DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts either plain URI text or a serialized bi:text element in cURNText, and on OK
    ''' replaces it with the edited result in the same form.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As System.Xml.XmlDocument, ByRef cURNText As String, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Log.Trace.Fail("Not Implemented. Check it.")
        If iDoc Is Nothing Then
            iDoc = New BExXMLDoc
            iDoc.LoadXml("<bi:tmpdoc xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />")
        End If

        'create tmp node
        Dim lParamNode As XmlElement
        Dim lTextNode As XmlElement = Nothing
        Log.Debug.Assert(cURNText = String.Empty OrElse Not (cURNText.StartsWith("<bi:attribute") OrElse cURNText.StartsWith("sapbwpa")), "No information provided")

        ' The temporary bi:param named CAPTION is never appended to iDoc. It only carries the
        ' value through the element-based Run overload.
        lParamNode = iDoc.CreateElement("bi", "param", "http://xml.sap.com/2005/01/bi/wad/bisp")
        lParamNode.SetAttribute("name", "CAPTION")

        If Not cURNText = String.Empty Then
            Dim tmpdoc As New BExXMLDoc
            Try
                tmpdoc.LoadXml(cURNText)
                If Not tmpdoc.DocumentElement Is Nothing Then
                    If (tmpdoc.DocumentElement.LocalName = "text" AndAlso _
                        tmpdoc.DocumentElement.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp") Then
                        lTextNode = tmpdoc.DocumentElement
                    End If
                End If

            Catch ex As System.Exception
                'ok, no valid XML stream
            End Try
        End If


        If Not lTextNode Is Nothing Then
            ' The parsed node belongs to tmpdoc, so it must be imported into lParamNode's document
            ' before appending.
            lParamNode.AppendChild(lParamNode.OwnerDocument.ImportNode(lTextNode, True))
        Else
            lParamNode.SetAttribute("value", cURNText) 'this is wrong, but we need to know all ui
        End If

        Dim lReturnNode As XmlElement = Nothing

        ' If the user cancels, cURNText is left unchanged and False is returned.
        If Run(iDoc, lReturnNode, lParamNode, iParentForm) Then
            'OK, now decide between command and text
            If lParamNode.HasAttribute("value") AndAlso lParamNode.GetAttribute("value") <> String.Empty AndAlso lParamNode.GetAttribute("value") <> "%NV%" Then
                cURNText = lParamNode.GetAttribute("value")
            Else
                ' With no element child, the result is an empty string.
                lTextNode = getFirstElementChildNode(lParamNode)
                If lTextNode Is Nothing Then
                    cURNText = ""
                Else
                    cURNText = lTextNode.OuterXml()
                End If
            End If
        Else
            Return False
        End If

        Return True
    End Function
#End Region

    Private Sub btnMimeSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMimeSelect.Click
        Dim cMimeBrowser As BexMime.Browser
        Dim ret As System.Windows.Forms.DialogResult
        Dim cImg As BexMime.Services.BExMimeFile

        Dim strBrowserPath As String = txtMime.Text

        Dim startPath As String = "bwmimerep:///sap/bw/"

        ' The prefix test ignores case and runs before backslashes are converted, so text
        ' containing backslashes before "sap/bw/" is reset to the start path.
        If Not (strBrowserPath.ToLower).StartsWith(startPath.ToLower()) Then
            strBrowserPath = startPath
        End If
        strBrowserPath = strBrowserPath.Replace("\", "/")
        If strBrowserPath.ToLower.StartsWith("bwmimerep:///sap/bw/mime") Then
            strBrowserPath = "bwmimerep:///sap/bw" + strBrowserPath.Substring("bwmimerep:///sap/bw/mime".Length)
        End If

        If strBrowserPath.ToLower.StartsWith("bwmimerep:///") Then
            strBrowserPath = "/" + strBrowserPath.Substring("bwmimerep:///".Length)
        End If

        cMimeBrowser = New BexMime.Browser
        cMimeBrowser.Path = strBrowserPath
        ret = WADDialogStarter.ShowDialog(cMimeBrowser, Nothing)

        If ret = DialogResult.OK Then
            cImg = cMimeBrowser.SelectedImage
            ' The selected image is written to a "bw/MIME" location under the temp path before its
            ' repository path is copied into the text box.
            cImg.DumpImageToFile(BExFileServices.GetTempPathFN() + "bw/MIME")

            txtMime.Text = "bwmimerep://" + cImg.FullMimePath

        End If


    End Sub
End Class
