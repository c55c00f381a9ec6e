' Stand-in for com.sap.bi.et.wad.wadconst (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.wadconst
    Public Class BINamespaceManager
        Public Shared ReadOnly Property xmlnsmgr As XmlNamespaceManager
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property standardnmsdeclaration As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class GlobalConst
        Public Shared ReadOnly Property cMANDATORYFixText As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cNOVALUEFixText As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Enum EnumItemClass
            button
        End Enum
        Public Class Fonts
            Public Shared ReadOnly Property StandardFontFamily As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public Shared ReadOnly Property EnhancedFontFamily As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
        Public Class KeyShortCuts
            Public Shared ReadOnly Property cHelpGlobal As Global.com.sap.bi.et.wad.wadconst.Inferred_KeyShortCut
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public Shared ReadOnly Property cChangeListViewLayout As Global.com.sap.bi.et.wad.wadconst.Inferred_KeyShortCut
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
    End Class
    Public Class Inferred_KeyShortCut
        Public Function isKey(e As Global.System.Windows.Forms.KeyEventArgs) As Boolean
            Throw New NotImplementedException()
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
    Public Class PubSettings
        Public Class AppSettings
            Public Shared ReadOnly Property UnhideHidden As Boolean
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public Shared ReadOnly Property NewTemplateSkipNewDialog As Boolean
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public Shared ReadOnly Property NewTemplateTypeName As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
    End Class
    Public Class WADDialogStarter
        Public Shared Function ShowDialog(iForm As Global.System.Windows.Forms.Form, Optional iOwner As Global.System.Windows.Forms.Form = Nothing, Optional iArg3 As Object = Nothing, Optional iArg4 As Object = Nothing) As Global.System.Windows.Forms.DialogResult
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADHTMLEntities
        Public Shared Function ReplaceLineBreaksWithSpacesAndCleanseDoubleSpaces(iText As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADR3Text
        Public Shared Function WADText(iKey As String, iDefault As String, ParamArray iArgs As String()) As String
            Throw New NotImplementedException()
        End Function
        Public Shared ReadOnly Property cOK As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cCANCEL As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cHELP As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cBACK As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cNEXT As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cDELETE As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cSAVE As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cSAVEAsDDD As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property cIMPOSSIBLENOTCON As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class WADStatics
        Public Shared ReadOnly Property CurrentISOLang As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function New_TMPLTEXTTABLE() As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTDataTable
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADTmplLocalTexts
        Inherits Global.System.Data.DataSet
        Public Class LOCALTEXTDataTable
            Inherits Global.System.Data.DataTable
            Implements IEnumerable
            Public Function AddLOCALTEXTRow(KEY As String, LANG As String, _TEXT As String, KEY_N_TEXT As String) As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTRow
                Throw New NotImplementedException()
            End Function
            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Throw New NotImplementedException()
            End Function
        End Class
        Public Class LOCALTEXTRow
            Inherits Global.System.Data.DataRow
            Friend Sub New(rb As Global.System.Data.DataRowBuilder)
                MyBase.New(rb)
            End Sub
            Public ReadOnly Property KEY As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public ReadOnly Property LANG As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public Property _TEXT As String
                Get
                    Throw New NotImplementedException()
                End Get
                Set(value As String)
                    Throw New NotImplementedException()
                End Set
            End Property
            Public Property KEY_N_TEXT As String
                Get
                    Throw New NotImplementedException()
                End Get
                Set(value As String)
                    Throw New NotImplementedException()
                End Set
            End Property
        End Class
    End Class
End Namespace
