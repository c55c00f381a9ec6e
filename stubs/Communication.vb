' Stand-in for com.sap.bi.et.Communication (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.Communication
    Public Class BExSAPConnection
    End Class
    Public Class CommunicationFactory
        Public Shared ReadOnly Property Connected As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property RSWAD As Global.com.sap.bi.et.Communication.RSWAD
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Sub Prepare(iGroups As Global.com.sap.bi.et.Communication.CommunicationFactory.EnumFuncGroup(), iPriority As Global.System.Threading.ThreadPriority)
            Throw New NotImplementedException()
        End Sub
        Public Enum EnumFuncGroup
            LL
            SelUI
        End Enum
    End Class
    Public Class RRXWS
        Public Class RSWEBPUB_T_PARAMETER
            Public Function CreateNewRow() As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER
                Throw New NotImplementedException()
            End Function
            Public Sub Add(iRow As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETER)
                Throw New NotImplementedException()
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
        Public Sub RSWAD_PF_WEBPUBGETVH(ATR_WEBTEMPLATE As String, CONTEXT As String, ITEMPARAMS As Global.com.sap.bi.et.Communication.RSWAD.RSZWMD_X_ITEMPARAM, TARGETTREE As String, VALUE_REQUEST_TYPE As String, TEMPLATENAME As String, ByRef DATA As String, ByRef ERRORTEXT As String, ByRef ATR_TREE_DATA As String, ByRef RETURNCODE As Integer, PARAM As Global.com.sap.bi.et.Communication.RSWAD.RSWEBPUB_T_PARAMETER, ATR_F4 As Global.com.sap.bi.et.Communication.RSWAD.RSWEBPUB_T_ATR_F4, DATA_SEL_HTML As Global.com.sap.bi.et.Communication.RSWAD.RRXW3THTML, MSG_TAB As Global.com.sap.bi.et.Communication.RSWAD.BICS_PROV_T_MESSAGE)
            Throw New NotImplementedException()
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
