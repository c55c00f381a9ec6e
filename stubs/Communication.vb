' Stand-in for the backend connection layer (com.sap.bi.et.Communication): connected while the backend replacement's catalog is present; RFC structures as plain data holders.
' The connection is the backend replacement (stubs/data/backend); the RFC structures are plain data holders.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.Communication
    Public Class BExSAPConnection
    End Class
    Public Class CommunicationFactory
        Private Shared sRSWAD As New Global.com.sap.bi.et.Communication.RSWAD
        ''' <summary>True while the backend replacement's catalog is present.</summary>
        Public Shared ReadOnly Property Connected As Boolean
            Get
                Return BackendData.IsConnected()
            End Get
        End Property
        Public Shared ReadOnly Property RSWAD As Global.com.sap.bi.et.Communication.RSWAD
            Get
                Return sRSWAD
            End Get
        End Property
        ''' <summary>Prepares the function groups ahead of use: here the catalog is read once.</summary>
        Public Shared Sub Prepare(iGroups As Global.com.sap.bi.et.Communication.CommunicationFactory.EnumFuncGroup(), iPriority As Global.System.Threading.ThreadPriority)
            If Connected Then BackendData.Catalog()
        End Sub
        Public Enum EnumFuncGroup
            LL
            SelUI
        End Enum
    End Class
    Public Class RRXWS
        ''' <summary>A table of parameter rows.</summary>
        Public Class RSWEBPUB_T_PARAMETER
            Inherits Generic.List(Of Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER)
            Public Function CreateNewRow() As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER
                Return New RSWEBPUB_S_PARAMETER
            End Function
            Public Shadows Sub Add(iRow As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER)
                MyBase.Add(iRow)
            End Sub
        End Class
        Public Class RSWEBPUB_S_PARAMETER
            Public PARAMETER As String
            Public VALUE As String
        End Class
        Public Class RSWEBPUB_T_ATR_F4
        End Class
        Public Class RSZWMD_X_ITEMPARAM
            Public MDITEMNAME As String
            Public GROUPNAME As String
            Public NAMESPACEPREFIX As String
            Public PARAMNAME As String
            Public PARAMTYPE As String
            Public PARAMCAT As String
            Public F4TYPE As String
        End Class
    End Class
    Public Class RSWAD
        ''' <summary>Value help of planning functions: the backend replacement offers none and says so.</summary>
        Public Sub RSWAD_PF_WEBPUBGETVH(ATR_WEBTEMPLATE As String, CONTEXT As String, ITEMPARAMS As Global.com.sap.bi.et.Communication.RSWAD.RSZWMD_X_ITEMPARAM, TARGETTREE As String, VALUE_REQUEST_TYPE As String, TEMPLATENAME As String, ByRef DATA As String, ByRef ERRORTEXT As String, ByRef ATR_TREE_DATA As String, ByRef RETURNCODE As Integer, PARAM As Global.com.sap.bi.et.Communication.RSWAD.RSWEBPUB_T_PARAMETER, ATR_F4 As Global.com.sap.bi.et.Communication.RSWAD.RSWEBPUB_T_ATR_F4, DATA_SEL_HTML As Global.com.sap.bi.et.Communication.RSWAD.RRXW3THTML, MSG_TAB As Global.com.sap.bi.et.Communication.RSWAD.BICS_PROV_T_MESSAGE)
            DATA = ""
            ATR_TREE_DATA = ""
            ERRORTEXT = "No value help for parameter " & If(ITEMPARAMS Is Nothing, "", ITEMPARAMS.PARAMNAME) & " of planning functions on this backend."
            RETURNCODE = 4
        End Sub
        Public Class RSWEBPUB_T_PARAMETER
        End Class
        Public Class RSWEBPUB_T_ATR_F4
        End Class
        Public Class RRXW3THTML
        End Class
        Public Class BICS_PROV_T_MESSAGE
        End Class
        Public Class RSZWMD_X_ITEMPARAM
            Public PARAMNAME As String
            Public PARAMTYPE As String
            Public VALUE As String
            Public MDITEMNAME As String
        End Class
    End Class
End Namespace
