' Plain stand-in for the designer's F4 service registry (com.sap.bi.et.common.F4Service).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.F4Service
    ''' <summary>Where the designer finds the value-help (F4) services: the factory registered last.</summary>
    Public Class F4DefaultServiceProvider
        Private Shared smInstance As IF_F4ServiceProviderFactory

        Public Shared WriteOnly Property DefInstance As Global.com.sap.bi.et.common.F4Service.IF_F4ServiceProviderFactory
            Set(value As Global.com.sap.bi.et.common.F4Service.IF_F4ServiceProviderFactory)
                smInstance = value
            End Set
        End Property
        ''' <summary>The registered factory (Nothing before one is set).</summary>
        Public Shared ReadOnly Property Instance As IF_F4ServiceProviderFactory
            Get
                Return smInstance
            End Get
        End Property
    End Class
    Public Interface IF_F4ServiceProviderFactory
        Function ObtainF4Service(iArgs As Object, Optional iType As Type = Nothing) As Object
    End Interface
    Public Class IF_F4StandardInterfaces
        ''' <summary>A service that turns the old value into the new one through its dialog.</summary>
        Public Class F4DialogReturnValueService
            Private ReadOnly mDialog As F4DialogReturnValueDelegate
            Public Sub New(iDialog As Global.com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces.F4DialogReturnValueDelegate)
                mDialog = iDialog
            End Sub
            ''' <summary>Runs the dialog on the old value over the owner form; the new value.</summary>
            Public Function Invoke(iOldValue As String, iDlg As Global.System.Windows.Forms.Form) As String
                Return mDialog(iOldValue, iDlg)
            End Function
        End Class
        ''' <summary>A service that turns the old values into the new ones through its dialog.</summary>
        Public Class F4DialogReturnValuesService
            Private ReadOnly mDialog As F4DialogReturnValuesDelegate
            Public Sub New(iDialog As Global.com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces.F4DialogReturnValuesDelegate)
                mDialog = iDialog
            End Sub
            ''' <summary>Runs the dialog on the old values over the owner form; the new values.</summary>
            Public Function Invoke(iOld As Object(), iDlg As Global.System.Windows.Forms.Form) As Object()
                Return mDialog(iOld, iDlg)
            End Function
        End Class
        Public Delegate Function F4DialogReturnValueDelegate(iOldValue As String, iDlg As Global.System.Windows.Forms.Form) As String
        Public Delegate Function F4DialogReturnValuesDelegate(iOld As Object(), iDlg As Global.System.Windows.Forms.Form) As Object()
    End Class
End Namespace
