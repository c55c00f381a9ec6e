' Stand-in for com.sap.bi.et.common.F4Service (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.F4Service
    Public Class F4DefaultServiceProvider
        Public Shared WriteOnly Property DefInstance As Global.com.sap.bi.et.common.F4Service.IF_F4ServiceProviderFactory
            Set(value As Global.com.sap.bi.et.common.F4Service.IF_F4ServiceProviderFactory)
                Throw New NotImplementedException()
            End Set
        End Property
    End Class
    Public Interface IF_F4ServiceProviderFactory
        Function ObtainF4Service(iArgs As Object, Optional iType As Type = Nothing) As Object
    End Interface
    Public Class IF_F4StandardInterfaces
        Public Class F4DialogReturnValueService
            Public Sub New(iDialog As Global.com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces.Inferred_F4DialogReturnValueDelegate)
            End Sub
        End Class
        Public Class F4DialogReturnValuesService
            Public Sub New(iDialog As Global.com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces.Inferred_F4DialogReturnValuesDelegate)
            End Sub
        End Class
        Public Delegate Function Inferred_F4DialogReturnValueDelegate(iOldValue As String, iDlg As Global.System.Windows.Forms.Form) As String
        Public Delegate Function Inferred_F4DialogReturnValuesDelegate(iOld As Object(), iDlg As Global.System.Windows.Forms.Form) As Object()
    End Class
End Namespace
