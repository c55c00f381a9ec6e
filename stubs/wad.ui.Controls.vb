' Plain stand-in for the designer's controls (com.sap.bi.et.wad.ui.Controls): bound combo, registry text box, combo, configurable pattern pane.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.ui.Controls
    ''' <summary>
    ''' Provides four Windows Forms controls: a bound combo box selected by key, a text box that
    ''' holds its settings and writes its text to the registry, a combo box that draws each item's
    ''' text, and a pane of labelled text boxes tied to an XML element by XPath. The pane needs
    ''' CreateControls before InitData. CreateControls builds one box and path for each field
    ''' element. InitData binds the element and fills the boxes. After that, each edit and each
    ''' ValidateInput call writes text back, creating missing path steps on the way.
    ''' </summary>
    Public Class BExBCDataBoundComboBox
        Inherits Global.System.Windows.Forms.ComboBox
        ' The key is the ValueMember of the rows of the DataSource.
        Public Property SelectedKey As String
            Get
                Dim lKey As String = TryCast(SelectedValue, String)
                If lKey Is Nothing Then Return String.Empty
                Return lKey
            End Get
            Set(value As String)
                For i As Integer = 0 To Items.Count - 1
                    If Convert.ToString(FilterItemOnProperty(Items(i), ValueMember)) = value Then
                        SelectedIndex = i
                        Exit Property
                    End If
                Next
                ' An unknown key clears the selection (a bound list needs -1 twice to let go).
                If Items.Count > 0 Then SelectedIndex = -1 : SelectedIndex = -1
            End Set
        End Property
    End Class
    Public Class BExBCTextBox
        Inherits Global.System.Windows.Forms.TextBox
        ' Registry and input settings as the designer sets them; RegSetValue stores the text under
        ' RegKeyAppKey / RegKeyValueKey.
        Private mCharlist As String
        Private mInitReg As String
        Private mRegKeyAppKey As String = String.Empty
        Private mRegKeyValueKey As String = String.Empty
        Private mRegMode As Global.com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode
        Private mRestrictionMode As Global.com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode
        Private mUseNativeCasing As Boolean
        Public WriteOnly Property Charlist As String
            Set(value As String)
                mCharlist = value
            End Set
        End Property
        Public WriteOnly Property InitReg As String
            Set(value As String)
                mInitReg = value
            End Set
        End Property
        Public WriteOnly Property RegKeyAppKey As String
            Set(value As String)
                mRegKeyAppKey = value
            End Set
        End Property
        Public WriteOnly Property RegKeyValueKey As String
            Set(value As String)
                mRegKeyValueKey = value
            End Set
        End Property
        Public WriteOnly Property RegMode As Global.com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode
            Set(value As Global.com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode)
                mRegMode = value
            End Set
        End Property
        Public WriteOnly Property RestrictionMode As Global.com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode
            Set(value As Global.com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode)
                mRestrictionMode = value
            End Set
        End Property
        Public WriteOnly Property UseNativeCasing As Boolean
            Set(value As Boolean)
                mUseNativeCasing = value
            End Set
        End Property
        Public Sub RegSetValue()
            If mRegKeyValueKey = String.Empty Then Exit Sub
            Global.com.sap.bi.et.common.BExRegistryServices.RegistrySet(mRegKeyAppKey, mRegKeyValueKey, Text)
        End Sub
    End Class
    Public Class BExComboBox
        Inherits Global.System.Windows.Forms.ComboBox
        ' The BExControls2.BExComboItem entries are the combo's own items, shown by their text.
        Public ReadOnly Property xComboItems As IList
            Get
                Return Items
            End Get
        End Property
        Public Sub Clear()
            Items.Clear()
        End Sub
        Protected Overrides Sub OnDrawItem(e As Global.System.Windows.Forms.DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                Using lBrush As New Global.System.Drawing.SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(GetItemText(Items(e.Index)), e.Font, lBrush, e.Bounds.X + 2, e.Bounds.Y + 1)
                End Using
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class
    ''' <summary>
    ''' A pane of labelled text boxes, one a field of the tw:pane element it is built from, e.g.
    ''' &lt;tw:field name="TITLE" caption="Title" xpath="bi:param[@name='TITLE']/@value"/&gt;
    ''' name: the text box's Name (the inputfieldname a validation error gives); caption: the label
    ''' (the name when missing); xpath: the target below the bi:pattern / bi:initialpattern element
    ''' (default bi:param[@name='NAME']/@value). Missing steps of the form prefix:name[@a='v'] and
    ''' a last @attribute are created on write; an element target takes the text. A box's text is
    ''' written as the user changes it (like a binding), and all of them again by ValidateInput.
    ''' </summary>
    Public Class BExConfigurableControl
        Inherits Global.System.Windows.Forms.UserControl
        Private mBoxes As New Generic.List(Of Global.System.Windows.Forms.TextBox)
        Private mXPaths As New Generic.List(Of String)
        Private mElement As XmlElement
        Private mNsMgr As XmlNamespaceManager
        Private mLoading As Boolean

        Public Sub CreateControls(iPaneNode As XmlElement, iProcVars As Hashtable, iArg3 As Object)
            Controls.Clear()
            mBoxes.Clear()
            mXPaths.Clear()
            AutoScroll = True
            Dim lTop As Integer = 8
            For Each lNode As XmlNode In iPaneNode.ChildNodes
                Dim lField As XmlElement = TryCast(lNode, XmlElement)
                If lField Is Nothing OrElse lField.LocalName <> "field" Then Continue For
                Dim lName As String = lField.GetAttribute("name")
                Dim lCaption As String = lField.GetAttribute("caption")
                If lCaption = String.Empty Then lCaption = lName
                Dim lXPath As String = lField.GetAttribute("xpath")
                If lXPath = String.Empty Then lXPath = "bi:param[@name='" & lName & "']/@value"
                Dim lLabel As New Global.System.Windows.Forms.Label()
                lLabel.Text = lCaption
                lLabel.AutoEllipsis = True
                lLabel.SetBounds(8, lTop + 3, 150, 20)
                Dim lBox As New Global.System.Windows.Forms.TextBox()
                lBox.Name = lName
                lBox.SetBounds(165, lTop, Math.Max(100, ClientSize.Width - 175), 20)
                lBox.Anchor = Global.System.Windows.Forms.AnchorStyles.Top Or Global.System.Windows.Forms.AnchorStyles.Left Or Global.System.Windows.Forms.AnchorStyles.Right
                Controls.Add(lLabel)
                Controls.Add(lBox)
                AddHandler lBox.TextChanged, AddressOf BoxChanged
                mBoxes.Add(lBox)
                mXPaths.Add(lXPath)
                lTop += 28
            Next
        End Sub

        Public Sub InitData(iNode As XmlElement, iNsMgr As XmlNamespaceManager, iFlag As Boolean)
            mElement = iNode
            mNsMgr = iNsMgr
            mLoading = True
            For i As Integer = 0 To mBoxes.Count - 1
                Dim lTarget As XmlNode = iNode.SelectSingleNode(mXPaths(i), iNsMgr)
                If lTarget Is Nothing Then
                    mBoxes(i).Text = String.Empty
                ElseIf TypeOf lTarget Is XmlElement Then
                    mBoxes(i).Text = lTarget.InnerText
                Else
                    mBoxes(i).Text = lTarget.Value
                End If
            Next
            mLoading = False
        End Sub

        Private Sub BoxChanged(sender As Object, e As EventArgs)
            If mLoading OrElse mElement Is Nothing Then Exit Sub
            WriteBox(mBoxes.IndexOf(CType(sender, Global.System.Windows.Forms.TextBox)))
        End Sub

        Public Sub ValidateInput()
            If mElement Is Nothing Then Exit Sub
            For i As Integer = 0 To mBoxes.Count - 1
                WriteBox(i)
            Next
        End Sub

        Private Sub WriteBox(i As Integer)
            Dim lTarget As XmlNode = mElement.SelectSingleNode(mXPaths(i), mNsMgr)
            If lTarget Is Nothing Then lTarget = CreatePath(mElement, mXPaths(i))
            If TypeOf lTarget Is XmlElement Then
                lTarget.InnerText = mBoxes(i).Text
            Else
                lTarget.Value = mBoxes(i).Text
            End If
        End Sub

        ' Creates the missing steps of a simple path (prefix:name[@a='v']... then @attr) below iNode.
        Private Function CreatePath(iNode As XmlElement, iXPath As String) As XmlNode
            Dim lCur As XmlElement = iNode
            For Each lStep As String In iXPath.Split("/"c)
                If lStep = String.Empty OrElse lStep = "." Then Continue For
                If lStep.StartsWith("@") Then
                    Dim lAttr As String = lStep.Substring(1)
                    If Not lCur.HasAttribute(lAttr) Then lCur.SetAttribute(lAttr, String.Empty)
                    Return lCur.GetAttributeNode(lAttr)
                End If
                Dim lNext As XmlElement = TryCast(lCur.SelectSingleNode(lStep, mNsMgr), XmlElement)
                If lNext Is Nothing Then
                    Dim lQName As String = lStep.Split("["c)(0)
                    Dim lPrefix As String = String.Empty
                    If lQName.Contains(":") Then lPrefix = lQName.Substring(0, lQName.IndexOf(":"c))
                    lNext = lCur.OwnerDocument.CreateElement(lQName, mNsMgr.LookupNamespace(lPrefix))
                    For Each lMatch As Global.System.Text.RegularExpressions.Match In Global.System.Text.RegularExpressions.Regex.Matches(lStep, "\[@([\w:.-]+)\s*=\s*['""]([^'""]*)['""]\]")
                        lNext.SetAttribute(lMatch.Groups(1).Value, lMatch.Groups(2).Value)
                    Next
                    lCur.AppendChild(lNext)
                End If
                lCur = lNext
            Next
            Return lCur
        End Function
    End Class
End Namespace
