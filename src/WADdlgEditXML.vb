Imports System.Xml
Imports com.sap.bi.et.wad.wadconst

''' <summary>
''' Edits a piece of XML as text; OK takes only well-formed XML.
''' </summary>
Public Class WADdlgEditXML

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "PUBLIC METHODS"
    ''' <summary>
    ''' The property reads and writes the text box directly, so the text the user typed is what OK
    ''' checks and what EditXML returns.
    ''' </summary>
    Public Property TheText() As String
        Get
            Return txtXML.Text
        End Get
        Set(ByVal Value As String)
            txtXML.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Edits cXML; an empty text starts from iSampleXML. cXML changes only on OK.
    ''' </summary>
    Public Shared Function EditXML(ByRef cXML As String, ByVal iPrefix As String, ByVal iNamespaceURI As String, _
                                   ByVal iXSDSource As String, ByVal iSampleXML As String) As DialogResult
        Dim lDialog As New WADdlgEditXML
        lDialog.mPrefix = iPrefix
        lDialog.mNamespaceURI = iNamespaceURI
        ' Text that is Nothing, empty or only whitespace counts as empty, so the sample is shown
        ' instead.
        If cXML Is Nothing OrElse cXML.Trim.Length = 0 Then
            lDialog.TheText = iSampleXML
        Else
            lDialog.TheText = cXML
        End If
        Dim lResult As DialogResult = WADDialogStarter.ShowDialog(lDialog)
        ' On Cancel, cXML is not assigned, so the caller's string stays as it was.
        If lResult = DialogResult.OK Then cXML = lDialog.TheText
        Return lResult
    End Function

    ''' <summary>
    ''' Nothing when iText is well-formed XML (the prefix bound to its namespace), else the parser's message.
    ''' </summary>
    Public Function CheckXML(ByVal iText As String) As String
        Dim lNT As New NameTable
        Dim lNsMgr As New XmlNamespaceManager(lNT)
        ' The prefix is bound only when both the prefix and the namespace are given. The text can
        ' then use the prefix without its own xmlns declaration. Without that binding, an
        ' undeclared prefix raises an XmlException.
        If Not String.IsNullOrEmpty(mPrefix) AndAlso Not String.IsNullOrEmpty(mNamespaceURI) Then
            lNsMgr.AddNamespace(mPrefix, mNamespaceURI)
        End If
        Try
            ' Fragment conformance accepts several top-level nodes, so "<a/><b/>" passes even
            ' though it has no single root.
            Dim lReader As XmlReader = XmlReader.Create(New IO.StringReader(iText), _
                New XmlReaderSettings With {.ConformanceLevel = ConformanceLevel.Fragment}, _
                New XmlParserContext(lNT, lNsMgr, Nothing, XmlSpace.None))
            ' Reading to the end is what checks the text. Errors show up as an XmlException raised
            ' by Read.
            While lReader.Read()
            End While
            Return Nothing
        Catch ex As XmlException
            Return ex.Message
        End Try
    End Function
#End Region

#Region "FIELDS"
    Private mPrefix As String
    Private mNamespaceURI As String
#End Region

#Region "EVENT HANDLERS"
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lError As String = CheckXML(TheText)
        ' Returning without setting DialogResult keeps the dialog open, so the user can correct
        ' the text after reading the message.
        If lError IsNot Nothing Then
            Message.MsgBox(lError, MsgBoxStyle.OkOnly, Nothing)
            Return
        End If
        ' Setting DialogResult is what closes the modal dialog and lets EditXML copy the text.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub WADdlgEditXML_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The button captions come from WADR3Text when the form loads, not from the designer.
        Me.btnOK.Text = WADR3Text.cOK
        Me.btnCancel.Text = WADR3Text.cCANCEL
    End Sub
#End Region
End Class
