' Shows a modal editor for the script text held in the "value" attribute of an XML element. Run
' stores the caller's element and its parent, shows the form, and reports whether the user
' confirmed. The Load handler reads the attribute through Unescape into the text box, and OK
' writes the text back through Escape onto the same element. The wizard button runs a
' command-sequence dialog on that element, turns the resulting commands into text with an XML
' transform, inserts that text at the caret, and then removes the command children again.
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.services


Public Class WADdlgEscaped
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    ''' <summary>
    ''' Returns True only when the dialog closes with OK. By then the edit is already written to
    ''' cNode's "value" attribute, because the form changes that element in place.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As System.Xml.XmlDocument, _
            ByRef cNode As System.Xml.XmlElement, _
            ByRef iParentNode As System.Xml.XmlElement, _
            ByVal iParentForm As System.Windows.Forms.Form) As Boolean

        Dim d As WADdlgEscaped = New WADdlgEscaped
        Log.Debug.Assert(iParentNode IsNot Nothing, "No information provided", "")
        d.ParentNode() = iParentNode
        If cNode Is Nothing Then
            Log.Debug.Fail("no node provided, where shall I put the result?!?", "")
        Else
            d.Node() = cNode
        End If

        If com.sap.bi.et.wad.wadconst.WADDialogStarter.ShowDialog(d, iParentForm, Nothing, Nothing) = DialogResult.OK Then
            Return True
        End If
        Return False
    End Function

    Private Sub WADdlgEscaped_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.btnOK.Text = WADR3Text.cOK
        Me.btnHelp.Text = WADR3Text.cHELP
        Me.btnCancel.Text = WADR3Text.cCANCEL
        Me.btnCreateWithWizard.Text = WADR3Text.WADText("037", "Create with Wizard")

        Me.grpTextEdit.Text = WADR3Text.WADText("D00", "Script")
        Me.txtTopDescription.Text = WADR3Text.WADText("D01", _
                "Edit the script text and confirm your changes " + _
                "or cancel. You can also paste code into the control.")
        Me.txtTopName.Text = WADR3Text.WADText("D02", "Edit Script")
        Me.Text = WADR3Text.WADText("D03", "Script Editing")


        ' The stored value goes through Unescape before it is shown, and CommitNode reverses this
        ' with Escape.
        Dim vString As String = Me.Node.GetAttribute("value")
        If vString IsNot Nothing Then
            Me.ContentUnescaped = Unescape(vString)
        Else
            Me.Node.SetAttribute("value", "")
            Me.ContentUnescaped = ""
        End If
        Me.SetInputContent(Me.ContentUnescaped)

    End Sub

#Region "properties"
    Private mContentUnescaped As String
    Private mNode As System.Xml.XmlElement
    Private mParentNode As System.Xml.XmlElement

    ''' <summary>
    ''' Computed from the unescaped text on each read, so it always matches the text last stored by
    ''' Load or CommitNode.
    ''' </summary>
    Private ReadOnly Property ContentEscaped() As String
        Get
            Return Escape(mContentUnescaped)
        End Get
    End Property

    Private Property ContentUnescaped() As String
        Get
            Return Me.mContentUnescaped
        End Get
        Set(ByVal value As String)
            Me.mContentUnescaped = value
        End Set
    End Property

    Private Property Node() As System.Xml.XmlElement
        Get
            If mNode Is Nothing Then
                Log.Debug.Fail("NIY", "")
                Dim vnodes As System.Xml.XmlNodeList = Me.ParentNode.GetElementsByTagName("bi:param")
                Dim vNode As System.Xml.XmlNode
                For Each vNode In vnodes
                    If TypeOf vNode Is System.Xml.XmlElement Then
                        Dim vElem As System.Xml.XmlElement = CType(vNode, System.Xml.XmlElement)
                        Dim vKey As String = vElem.GetAttribute("name")
                        If vKey.ToUpper.Equals("") Then
                        End If
                    End If
                Next
            Else
                Return Me.mNode
            End If
        End Get
        Set(ByVal value As System.Xml.XmlElement)
            Me.mNode = value
        End Set
    End Property

    Private Property ParentNode() As System.Xml.XmlElement
        Get
            Return Me.mParentNode
        End Get
        Set(ByVal value As System.Xml.XmlElement)
            Me.mParentNode = value
        End Set
    End Property




#End Region

#Region "node handling"
    ''' <summary>
    ''' The text box is copied into the unescaped content first, because ContentEscaped is derived
    ''' from that field. Writing the attribute before this step would store the text from Load
    ''' instead of the edited text.
    ''' </summary>
    Private Sub CommitNode()
        Me.ContentUnescaped = Me.txtContent.Text
        Me.Node.SetAttribute("value", Me.ContentEscaped)
    End Sub


    ''' <summary>
    ''' Both helpers return their input unchanged, so the attribute holds the typed text as it is.
    ''' Any encoding added to Escape needs the matching decoding in Unescape so that Load and
    ''' CommitNode round-trip.
    ''' </summary>
    Private Shared Function Escape(ByVal iString As String) As String
        Return iString
    End Function
    Private Shared Function Unescape(ByVal iString As String) As String
        Return iString
    End Function
#End Region

#Region "UI stuff"
    ''' <summary>
    ''' Makes txtOrig editable with a white background and a text cursor, then fills txtContent,
    ''' which is the box CommitNode reads back.
    ''' </summary>
    Private Sub SetInputContent(ByVal iString As String)
        Me.txtOrig.AccessibleName = ""
        Me.txtOrig.BackColor = System.Drawing.Color.White
        Me.txtOrig.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrig.ReadOnly = False
        Me.txtContent.Text = iString
    End Sub


#End Region


#Region "callbacks, buttons"
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Message.MsgBox("No help for the wicked: WADdlgBIText", MsgBoxStyle.OkOnly, Nothing)
    End Sub

    ''' <summary>
    ''' The node is written before DialogResult is set, so Run's caller sees the new value once
    ''' ShowDialog returns OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CommitNode()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnCreateWithWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateWithWizard.Click
        CreateWithWizard()
    End Sub

#End Region

    Private Sub txtContent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContent.KeyPress
        ' Character code 1 is what a TextBox receives for Ctrl+A. It is turned into select-all and
        ' marked handled so the control does not process the key any further.
        If e.KeyChar = Convert.ToChar(1) Then
            Dim mytextbox As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)

            mytextbox.SelectAll()
            e.Handled = True
        End If
    End Sub

    Public Sub CreateWithWizard()
        ' Example: with text "abc" and the caret at 1, wizard output R gives "aRbc". A caret at 0
        ' is treated as no position and R is appended, giving "abcR", so output is never inserted
        ' at the very start.
        Dim vSelectionStart As Integer = Me.txtContent.SelectionStart
        If vSelectionStart = 0 Then
            vSelectionStart = Me.txtContent.Text.Length()
        End If

        Dim vDoc As New BExXMLDoc
        vDoc.LoadXml("<?xml version=""1.0"" encoding=""UTF-8""?><bi:param name=""INSTRUCTION"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""/>")
        Dim vNode As System.Xml.XmlElement = vDoc.DocumentElement()
        ' The command-sequence dialog runs on this dialog's own node. After a Finished result,
        ' that node's children are converted to text and then removed.
        vNode = Me.Node
        Dim vResult As WADdlgCommandSequence.EnumCommandEditResult = WADdlgCommandSequence.Run(vNode, Me, Nothing)

        If vResult.Equals(WADdlgCommandSequence.EnumCommandEditResult.Finished) Then
            Dim vResultString As String = Me.ProcessCommandList(vNode)
            If Not vResultString.Equals(String.Empty) Then
                vResultString = CleanResultString(vResultString)
            End If

            Dim vText As String = Me.txtContent.Text
            Dim vFront As String = vText.Substring(0, vSelectionStart)
            Dim vBack As String = vText.Substring(vSelectionStart, vText.Length - vSelectionStart)
            Me.txtContent.Text = vFront + vResultString + vBack
            ' The children are copied into a list first, because removing nodes while enumerating
            ' the live ChildNodes list would skip elements. The name test ignores case and matches
            ' any name that begins with bi:command, so the node keeps only its other children and
            ' its value attribute.
            Dim cNodeList As System.Xml.XmlNodeList = Me.Node.ChildNodes
            Dim cNode As System.Xml.XmlNode
            Dim cNodesActual As New ArrayList
            For Each cNode In cNodeList
                cNodesActual.Add(cNode)
            Next
            For Each cNode In cNodesActual
                If TypeOf cNode Is System.Xml.XmlElement Then
                    Dim cElement As System.Xml.XmlElement = CType(cNode, System.Xml.XmlElement)
                    If cElement.Name.ToLower().StartsWith("bi:command") Then
                        cElement.ParentNode.RemoveChild(cElement)
                    End If
                End If
            Next
        ElseIf vResult.Equals(WADdlgCommandSequence.EnumCommandEditResult.Cancel) Then
            ' do nothing
        Else
            ' Any result other than Finished or Cancel leaves the text unchanged and only logs a
            ' debug failure.
            Log.Debug.Fail("what the heck is this result meant to mean? ", "")
        End If
    End Sub


    ''' <summary>
    ''' Strips a leading XML declaration up to its first '&gt;'. For "&lt;?xml
    ''' version="1.0"?&gt;go()" the '&gt;' is at index 20, so the result starts at index 21 and is
    ''' "go()". Other strings pass through unchanged.
    ''' </summary>
    Private Function CleanResultString(ByVal iString As String) As String
        If iString.StartsWith("<?xml version=") Then
            Dim vIndex As Integer = iString.IndexOf(">"c)
            Return iString.Substring(vIndex + 1, iString.Length - (vIndex + 1))
        End If

        Return iString
    End Function

    ''' <summary>
    ''' Loads the element's outer XML into a new document, where it becomes the root element. It
    ''' then applies the Command2Javascript rule to get a text document and returns that document's
    ''' HTML string form.
    ''' </summary>
    Public Function ProcessCommandList(ByRef iXmlElement As Xml.XmlElement) As String
        Dim vDoc As New BExXMLDoc
        vDoc.LoadXml(iXmlElement.OuterXml)

        If vDoc IsNot Nothing Then
            Dim vTextDoc As BExTextDoc = vDoc.TransformByRuleNONXML(rules.Command2Javascript.rule, Nothing)
            Return vTextDoc.ToHTMLString
        End If
        Return ""
    End Function

End Class
