' Stand-in for the designer's constants and services (com.sap.bi.et.wad.wadconst): texts, dialog starter, namespaces, fonts, shortcuts, settings, text tables.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Windows.Forms

Namespace com.sap.bi.et.wad.wadconst
    ''' <summary>The page namespaces: bi (the page's own elements), h (HTML, the pages' default namespace), tw (the wizard configuration).</summary>
    Public Class BINamespaceManager
        Friend Const cBI As String = "http://xml.sap.com/2005/01/bi/wad/bisp"
        Friend Const cH As String = "http://www.w3.org/TR/REC-html40"
        Friend Const cTW As String = "http://xml.sap.com/2005/01/bi/wad/templatewizard"
        Private Shared smMgr As XmlNamespaceManager

        Public Shared ReadOnly Property xmlnsmgr As XmlNamespaceManager
            Get
                If smMgr Is Nothing Then
                    Dim lMgr As New XmlNamespaceManager(New NameTable())
                    lMgr.AddNamespace("bi", cBI)
                    lMgr.AddNamespace("h", cH)
                    lMgr.AddNamespace("tw", cTW)
                    smMgr = lMgr
                End If
                Return smMgr
            End Get
        End Property
        ''' <summary>The declarations of a page's root element: HTML as default namespace, bi.</summary>
        Public Shared ReadOnly Property standardnmsdeclaration As String
            Get
                Return "xmlns=""" & cH & """ xmlns:bi=""" & cBI & """"
            End Get
        End Property
    End Class
    Public Class GlobalConst
        ''' <summary>Shown for the value "mandatory, no value" (%NM%).</summary>
        Public Shared ReadOnly Property cMANDATORYFixText As String
            Get
                Return WADR3Text.WADText("X31", "<Mandatory: no value>")
            End Get
        End Property
        ''' <summary>Shown for the value "no value" (%NV%).</summary>
        Public Shared ReadOnly Property cNOVALUEFixText As String
            Get
                Return WADR3Text.WADText("X32", "<No value>")
            End Get
        End Property
        Public Enum EnumItemClass
            button
        End Enum
        Public Class Fonts
            Public Shared ReadOnly Property StandardFontFamily As String
                Get
                    Return SystemFonts.DefaultFont.FontFamily.Name
                End Get
            End Property
            Public Shared ReadOnly Property EnhancedFontFamily As String
                Get
                    Return SystemFonts.MessageBoxFont.FontFamily.Name
                End Get
            End Property
        End Class
        ''' <summary>The designer's keyboard short cuts: F1 help, F2 switches the list view.</summary>
        Public Class KeyShortCuts
            Private Shared ReadOnly smHelp As New KeyShortCut(Keys.F1, Keys.None)
            Private Shared ReadOnly smListView As New KeyShortCut(Keys.F2, Keys.None)
            Public Shared ReadOnly Property cHelpGlobal As Global.com.sap.bi.et.wad.wadconst.KeyShortCut
                Get
                    Return smHelp
                End Get
            End Property
            Public Shared ReadOnly Property cChangeListViewLayout As Global.com.sap.bi.et.wad.wadconst.KeyShortCut
                Get
                    Return smListView
                End Get
            End Property
        End Class
    End Class
    ''' <summary>A key with its modifiers.</summary>
    Public Class KeyShortCut
        Private ReadOnly mKey As Keys
        Private ReadOnly mModifiers As Keys
        Friend Sub New(iKey As Keys, iModifiers As Keys)
            mKey = iKey
            mModifiers = iModifiers
        End Sub
        ''' <summary>True when the event is this key with exactly these modifiers.</summary>
        Public Function isKey(e As Global.System.Windows.Forms.KeyEventArgs) As Boolean
            If e Is Nothing Then Return False
            Return e.KeyCode = mKey AndAlso e.Modifiers = mModifiers
        End Function
    End Class
    Public Interface IWebDataProvider
        ReadOnly Property TechnicalName As String
        ReadOnly Property InitialStateType As Global.com.sap.bi.et.wad.wadconst.IWebDataProvider.EnumDataDPInitialStateType
        Enum EnumDataDPInitialStateType
            Query
            Broadcast_Template
            ViewOrStatic
            InfoProvider
            VarScreen
            QuerydependentViews
            QuerydependentVarScreens
            Variables
        End Enum
    End Interface
    Public Interface IWebTemplate
        Enum EnumTemplateType
            Patternbased
        End Enum
        Delegate Function DelegObtainRepresentationCallback(iObtainAcceptedValidXML As Boolean) As Boolean
    End Interface
    ''' <summary>The designer's settings; plain values the designer (or the example) sets.</summary>
    Public Class PubSettings
        Public Class AppSettings
            Private Shared smUnhideHidden As Boolean = False
            Private Shared smSkipNewDialog As Boolean = False
            Private Shared smTypeName As String = ""

            ''' <summary>Shows hidden items and groups too.</summary>
            Public Shared Property UnhideHidden As Boolean
                Get
                    Return smUnhideHidden
                End Get
                Set(value As Boolean)
                    smUnhideHidden = value
                End Set
            End Property
            ''' <summary>A new template of NewTemplateTypeName without the new-template dialog.</summary>
            Public Shared Property NewTemplateSkipNewDialog As Boolean
                Get
                    Return smSkipNewDialog
                End Get
                Set(value As Boolean)
                    smSkipNewDialog = value
                End Set
            End Property
            Public Shared Property NewTemplateTypeName As String
                Get
                    Return smTypeName
                End Get
                Set(value As String)
                    smTypeName = If(value, "")
                End Set
            End Property
        End Class
    End Class
    Public Class WADDialogStarter
        ''' <summary>Shows the form modally over the owner (no owner when Nothing); its DialogResult.</summary>
        Public Shared Function ShowDialog(iForm As Global.System.Windows.Forms.Form, Optional iOwner As Global.System.Windows.Forms.Form = Nothing, Optional iArg3 As Object = Nothing, Optional iArg4 As Object = Nothing) As Global.System.Windows.Forms.DialogResult
            If iOwner Is Nothing OrElse iOwner Is iForm Then Return iForm.ShowDialog()
            Return iForm.ShowDialog(iOwner)
        End Function
    End Class
    Public Class WADHTMLEntities
        ''' <summary>Line breaks and tabs become spaces, runs of spaces one space.</summary>
        Public Shared Function ReplaceLineBreaksWithSpacesAndCleanseDoubleSpaces(iText As String) As String
            If iText Is Nothing Then Return ""
            Dim lText As String = iText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
            While lText.Contains("  ")
                lText = lText.Replace("  ", " ")
            End While
            Return lText
        End Function
    End Class
    ''' <summary>The designer's texts: the default text with &amp;1, &amp;2… replaced by the arguments.</summary>
    Public Class WADR3Text
        Public Shared Function WADText(iKey As String, iDefault As String, ParamArray iArgs As String()) As String
            Dim lText As String = If(iDefault, "")
            If iArgs IsNot Nothing Then
                ' from the highest number down, so &1 does not eat the start of &10
                For i As Integer = iArgs.Length To 1 Step -1
                    lText = lText.Replace("&" & i.ToString(), If(iArgs(i - 1), ""))
                Next
            End If
            Return lText
        End Function
        Public Shared ReadOnly Property cOK As String
            Get
                Return "OK"
            End Get
        End Property
        Public Shared ReadOnly Property cCANCEL As String
            Get
                Return "Cancel"
            End Get
        End Property
        Public Shared ReadOnly Property cHELP As String
            Get
                Return "Help"
            End Get
        End Property
        Public Shared ReadOnly Property cBACK As String
            Get
                Return "Back"
            End Get
        End Property
        Public Shared ReadOnly Property cNEXT As String
            Get
                Return "Next"
            End Get
        End Property
        Public Shared ReadOnly Property cDELETE As String
            Get
                Return "Delete"
            End Get
        End Property
        Public Shared ReadOnly Property cSAVE As String
            Get
                Return "Save"
            End Get
        End Property
        Public Shared ReadOnly Property cSAVEAsDDD As String
            Get
                Return "Save As..."
            End Get
        End Property
        Public Shared ReadOnly Property cIMPOSSIBLENOTCON As String
            Get
                Return "Not possible: no connection to the backend"
            End Get
        End Property
    End Class
    Public Class WADStatics
        ''' <summary>The designer's language (two-letter ISO code).</summary>
        Public Shared ReadOnly Property CurrentISOLang As String
            Get
                Return "EN"
            End Get
        End Property
        Public Shared Function New_TMPLTEXTTABLE() As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTDataTable
            Return New WADTmplLocalTexts.LOCALTEXTDataTable()
        End Function
    End Class
    ''' <summary>Typed DataSet of a template's local texts: table LOCALTEXT (KEY, LANG one-letter key, _TEXT, KEY_N_TEXT).</summary>
    Public Class WADTmplLocalTexts
        Inherits Global.System.Data.DataSet
        Public Sub New()
            DataSetName = "WADTmplLocalTexts"
            Tables.Add(New LOCALTEXTDataTable())
        End Sub
        Public Class LOCALTEXTDataTable
            Inherits Global.System.Data.DataTable
            Implements IEnumerable
            Public Sub New()
                MyBase.New("LOCALTEXT")
                Columns.Add("KEY", GetType(String))
                Columns.Add("LANG", GetType(String))
                Columns.Add("_TEXT", GetType(String))
                Columns.Add("KEY_N_TEXT", GetType(String))
            End Sub
            Public Function AddLOCALTEXTRow(KEY As String, LANG As String, _TEXT As String, KEY_N_TEXT As String) As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTRow
                Dim lRow As LOCALTEXTRow = CType(NewRow(), LOCALTEXTRow)
                lRow("KEY") = KEY
                lRow("LANG") = LANG
                lRow("_TEXT") = _TEXT
                lRow("KEY_N_TEXT") = KEY_N_TEXT
                Rows.Add(lRow)
                Return lRow
            End Function
            ''' <summary>The rows (typed).</summary>
            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return Rows.GetEnumerator()
            End Function
            Protected Overrides Function NewRowFromBuilder(builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
                Return New LOCALTEXTRow(builder)
            End Function
            Protected Overrides Function GetRowType() As Type
                Return GetType(LOCALTEXTRow)
            End Function
            Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
                Return New LOCALTEXTDataTable()
            End Function
        End Class
        Public Class LOCALTEXTRow
            Inherits Global.System.Data.DataRow
            Friend Sub New(rb As Global.System.Data.DataRowBuilder)
                MyBase.New(rb)
            End Sub
            Public ReadOnly Property KEY As String
                Get
                    Return ColumnText("KEY")
                End Get
            End Property
            Public ReadOnly Property LANG As String
                Get
                    Return ColumnText("LANG")
                End Get
            End Property
            Public Property _TEXT As String
                Get
                    Return ColumnText("_TEXT")
                End Get
                Set(value As String)
                    Me("_TEXT") = value
                End Set
            End Property
            Public Property KEY_N_TEXT As String
                Get
                    Return ColumnText("KEY_N_TEXT")
                End Get
                Set(value As String)
                    Me("KEY_N_TEXT") = value
                End Set
            End Property
            Private Function ColumnText(iColumn As String) As String
                If IsNull(iColumn) Then Return ""
                Return CStr(Me(iColumn))
            End Function
        End Class
    End Class
End Namespace
