' Shows a modal dialog in which the user picks a function name for a node's "value" attribute. Run
' stores the caller's element and its parent, and WADDialogStarter shows the form. On load, the
' dropdown is filled with every name declared as "function name(" in the SCRIPT params of the
' document's SCRIPT_ITEM items, and the node's current value is put in the box. OK writes the box
' text back into the same element and makes Run return True. Cancel leaves the element untouched
' and Run returns False.
Imports System.Xml
Imports System.Text.RegularExpressions
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.system
Imports com.sap.bi.et.common.exceptions
Imports com.sap.bi.et.common

Imports com.sap.bi.et.xml
Imports com.sap.bi.et.common.xml
Imports Syncfusion.Windows.Forms
Imports com.sap.bi.et.wad.wadconst


Public Class WADdlgFunctionName

    Public Sub New()
        InitializeComponent()
    End Sub
    '-----------------------------------------------------------------
#Region "FIELDS"
#End Region
#Region "PUBLIC METHODS"
    ''' <summary>
    ''' The dialog works on cNode itself, not a copy. The chosen name reaches the caller through the
    ''' element's "value" attribute, and the Boolean only tells whether OK was pressed.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As XmlDocument, ByRef cNode As XmlElement, _
                             ByRef iParentNode As XmlElement, ByVal iParentForm As Form) As Boolean
        Dim lDialog As New WADdlgFunctionName
        ' Without a parent node, FillDropdown has no document to search and binds an empty list.
        Log.Debug.Assert(Not iParentNode Is Nothing, "No information provided", "")
        lDialog.ParentNode = iParentNode
        If cNode Is Nothing Then
            Log.Debug.Fail("no node provided, where shall I put the result?!?", "")
        Else
            lDialog.Node = cNode
        End If
        ' Only btnOK_Click sets DialogResult.OK, so True here means the node was committed.
        If WADDialogStarter.ShowDialog(lDialog, iParentForm, Nothing, Nothing) = DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region
#Region "PRIVATE METHODS"
#End Region
#Region "EVENT HANDLERS"
    Private Sub WADdlgFunctionName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnOK.Text = WADR3Text.cOK
        Me.btnHelp.Text = WADR3Text.cHELP
        Me.btnCancel.Text = WADR3Text.cCANCEL
        Me.btnEditScript.Text = WADR3Text.WADText("D02", "Edit Script") ' reenforce R3-like edit script naming 

        Me.grpTextEdit.Text = WADR3Text.WADText("D05", "Function Name")
        Me.txtTopDescription.Text = WADR3Text.WADText("D05", "Select a function name from the list to assign that function.")
        Me.txtTopName.Text = WADR3Text.WADText("D04", "Choose Function")
        Me.Text = WADR3Text.WADText("D04", "Choose Function")
        Me.btnEditScript.Visible = False
        ' The list is bound first, and the node's current value is put into the box afterwards.
        FillDropdown()

        Dim lValue As String = Node.GetAttribute("value")
        If Not lValue Is Nothing Then
            Me.SetInputContent(lValue)
        Else
            ' to be interpreted as '' by BI...
            Node.SetAttribute("value", "")
            Me.SetInputContent(System.String.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Set by Run from cNode. Load reads this element's "value" attribute, and CommitNode writes
    ''' it.
    ''' </summary>
    Private mNode As Xml.XmlElement
    Private Property Node() As Xml.XmlElement
        Get
            If mNode Is Nothing Then
                '*** there should have been one provided
                Log.Debug.Fail("NIY", "")
                '*** go searching for in XML
                Dim lParamNodes As XmlNodeList = ParentNode.GetElementsByTagName("bi:param")
                For Each lParamNode As XmlNode In lParamNodes
                    If TypeOf lParamNode Is XmlElement Then
                        Dim lParamElement As XmlElement
                        lParamElement = lParamNode
                        Dim lParamName As String = lParamElement.GetAttribute("name")
                        If lParamName.ToUpper.Equals("") Then
                        End If
                    End If
                Next lParamNode
            Else
                Return mNode
            End If
        End Get
        Set(ByVal value As Xml.XmlElement)
            mNode = value
        End Set
    End Property
    Private mParentNode As Xml.XmlElement
    Private Property ParentNode() As XmlElement
        Get
            Return mParentNode
        End Get
        Set(ByVal value As XmlElement)
            mParentNode = value
        End Set
    End Property


#Region "RADIO BUTTONS"


#End Region
    Private Sub CommitNode()
        ' Writes the box's current text as the attribute value.
        Node.SetAttribute("value", Me.ddSelectFunction.Text)
    End Sub
    Private Sub FillDropdown()
        'Get list of all Menu items 
        Dim lList As System.Collections.ArrayList = New System.Collections.ArrayList()
        If Not Me.ParentNode Is Nothing Then
            ' The leading "//" searches the whole owner document, not just the parent's subtree.
            ' The bi prefix is resolved through BINamespaceManager.xmlnsmgr.
            Dim lScriptItems As XmlNodeList = ParentNode.OwnerDocument.DocumentElement.SelectNodes("//bi:item[@type=""SCRIPT_ITEM""]", BINamespaceManager.xmlnsmgr)

            If lScriptItems.Count > 0 Then
                ddSelectFunction.Enabled = True
                For Each lNode As XmlNode In lScriptItems
                    If TypeOf lNode Is XmlElement Then
                        Dim lElement As XmlElement = lNode
                        Dim lClippedContent As String = GetUnescapedContentOfScriptItem(lElement)
                        ExtractFunctionNamesAndAddTo(lClippedContent, lList)
                    End If
                Next
            Else
                ' Without script items there is nothing to choose from, so the box is disabled.
                ddSelectFunction.Enabled = False
                ddSelectFunction.SelectedText = ""
            End If
        End If

        Dim i As Integer
        ' For an empty list this makes a zero-length array, so the box is bound to nothing. Names
        ' keep document order, and duplicates across script items stay in the list.
        Dim items() As String = New String((lList.Count - 1)) {}
        For i = 0 To lList.Count - 1

            items(i) = lList(i)
        Next i
        ddSelectFunction.DataSource = items
    End Sub
    Private Sub ExtractFunctionNamesAndAddTo(ByVal iString As String, ByRef iList As System.Collections.ArrayList)
        ' The match is case-insensitive. The name must follow the keyword after whitespace and
        ' run, with no spaces, up to the first "(". So "function foo (" does not match.
        Dim pattern As New Regex("(?i)function\s+(\S+?)\(")
        ' Get the matches of the regular expression in the string.
        Dim lCol As MatchCollection = pattern.Matches(iString)
        ' Iterate through the matches.
        For Each lMatch As Match In lCol
            ' Captures(0) is the whole match, keyword and parenthesis included, hence the trimming
            ' below. For example, "Function doIt(" becomes " doIt(" after Substring(8), then
            ' "doIt(" after TrimStart, then "doIt".
            Dim lFuncName As String = lMatch.Captures(0).Value
            If lFuncName.ToUpper.StartsWith("FUNCTION") Then
                ' 8 is the length of "FUNCTION"; the white space after the keyword goes too.
                lFuncName = lFuncName.Substring(8).TrimStart()
            End If
            If lFuncName.ToUpper.EndsWith("(") Then
                Dim lTrimMe() As Char = {"("}
                lFuncName = lFuncName.TrimEnd(lTrimMe)
            End If
            iList.Add(lFuncName)
        Next
    End Sub
    Private Function GetUnescapedContentOfScriptItem(ByVal iItem As XmlElement) As String
        ' Only direct bi:param children named SCRIPT count. An item without one contributes no
        ' names.
        Dim lParams As XmlNodeList = iItem.SelectNodes("bi:param[@name=""SCRIPT""]", BINamespaceManager.xmlnsmgr)
        If lParams.Count = 0 Then
            Return ""
        End If
        Log.Debug.Assert(lParams.Count = 1, "No information provided", "")
        ' GetAttribute returns the value with XML entities already resolved, so the regex sees
        ' plain script text.
        Return (CType(lParams.Item(0), XmlElement)).GetAttribute("value")
    End Function
    Private Sub SetInputContent(ByVal iString As String)
        Me.ddSelectFunction.Text = iString
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Message.MsgBox("No help for the wicked: WADdlgBIText", MsgBoxStyle.OkOnly, Nothing)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The node is written before the result is set, so Run's caller finds the new value in
        ' place.
        CommitNode()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' CommitNode is skipped, so the node keeps the value it had.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
#End Region
End Class
