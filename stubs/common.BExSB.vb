' Stand-in for com.sap.bi.et.common.BExSB (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExSB
    Public Class BExSBMgr
        Public Shared Sub StartBusy(iPrefix As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub StopBusy(iPrefix As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub SetSBMessage(iMsg As Global.com.sap.bi.et.common.BExSB.BExSBMsg)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub SetStatusBar(iState As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, iText As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Sub SetStatusBarWAD(iState As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, iText As String, iFocus As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExSBMsg
        Public Sub New(iState As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, iText As String)
        End Sub
        Public ReadOnly Property MsgNo As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property MsgClass As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property MsgIconIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property MsgDisplayText As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Enum EnumBEXSBState
            BEXSB_MESSAGE
            BEXSBSUCCESS
            BEXSBINFO
            BEXSBERROR
            BEXSBABORT
            [Error]
            Warning
            EISERROR
            EISFAILED
        End Enum
        Public Enum EnumBEXSBFocusBehaviour
            None
        End Enum
    End Class
End Namespace
