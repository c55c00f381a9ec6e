' Stand-in for com.sap.bi.et.common.BExTextsServices (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExTextsServices
    Public Class BExdlgTextpoolMaintenance
        Public Shared ReadOnly Property DTABEXTexts As Global.com.sap.bi.et.common.BExTextsServices.dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function MaintainBExTextpool(iOwner As Global.System.Windows.Forms.Form) As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class dtsBExTextPoolTexts
        Inherits Global.System.Data.DataSet
        Public Class DTABEXTEXTPOOLDataTable
            Inherits Global.System.Data.DataTable
        End Class
        Public Class DTABEXTEXTPOOLRow
            Inherits Global.System.Data.DataRow
            Friend Sub New(rb As Global.System.Data.DataRowBuilder)
                MyBase.New(rb)
            End Sub
            Public ReadOnly Property TEXT As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
    End Class
End Namespace
