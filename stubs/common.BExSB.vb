' Plain stand-in for the designer's status bar and its messages (com.sap.bi.et.common.BExSB): keeps the last message.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExSB
    ''' <summary>The designer's status bar: keeps the last message (and traces it); busy switches the wait cursor.</summary>
    Public Class BExSBMgr
        Private Shared smLast As BExSBMsg

        ''' <summary>The last message set (Nothing before the first).</summary>
        Public Shared ReadOnly Property LastMessage As BExSBMsg
            Get
                Return smLast
            End Get
        End Property
        Public Shared Sub StartBusy(iPrefix As String)
            Global.System.Windows.Forms.Cursor.Current = Global.System.Windows.Forms.Cursors.WaitCursor
        End Sub
        Public Shared Sub StopBusy(iPrefix As String)
            Global.System.Windows.Forms.Cursor.Current = Global.System.Windows.Forms.Cursors.Default
        End Sub
        Public Shared Sub SetSBMessage(iMsg As Global.com.sap.bi.et.common.BExSB.BExSBMsg)
            smLast = iMsg
            If iMsg IsNot Nothing Then Global.System.Diagnostics.Trace.WriteLine(iMsg.State.ToString() & ": " & iMsg.MsgDisplayText, "StatusBar")
        End Sub
        Public Shared Sub SetStatusBar(iState As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, iText As String)
            SetSBMessage(New BExSBMsg(iState, iText))
        End Sub
        Public Shared Sub SetStatusBarWAD(iState As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, iText As String, iFocus As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour)
            SetSBMessage(New BExSBMsg(iState, iText))
        End Sub
    End Class

    ''' <summary>A status message: state, text, and for backend messages its number and class.</summary>
    Public Class BExSBMsg
        Private ReadOnly mState As EnumBEXSBState
        Private ReadOnly mText As String
        Private ReadOnly mMsgNo As String
        Private ReadOnly mMsgClass As String

        Public Sub New(iState As Global.com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, iText As String)
            Me.New(iState, iText, "", "")
        End Sub
        ''' <summary>A backend message with its number and message class.</summary>
        Friend Sub New(iState As EnumBEXSBState, iText As String, iMsgNo As String, iMsgClass As String)
            mState = iState
            mText = If(iText, "")
            mMsgNo = If(iMsgNo, "")
            mMsgClass = If(iMsgClass, "")
        End Sub
        Friend ReadOnly Property State As EnumBEXSBState
            Get
                Return mState
            End Get
        End Property
        Public ReadOnly Property MsgNo As String
            Get
                Return mMsgNo
            End Get
        End Property
        Public ReadOnly Property MsgClass As String
            Get
                Return mMsgClass
            End Get
        End Property
        ''' <summary>Index of the state's icon in BExSharedImageList.SmallImageList.</summary>
        Public ReadOnly Property MsgIconIndex As Integer
            Get
                Select Case mState
                    Case EnumBEXSBState.BEXSBSUCCESS
                        Return BExSharedImageList.cIconSuccess
                    Case EnumBEXSBState.Warning
                        Return BExSharedImageList.cIconWarning
                    Case EnumBEXSBState.BEXSBERROR, EnumBEXSBState.Error, EnumBEXSBState.EISERROR, EnumBEXSBState.EISFAILED, EnumBEXSBState.BEXSBABORT
                        Return BExSharedImageList.cIconError
                    Case Else
                        Return BExSharedImageList.cIconInfo
                End Select
            End Get
        End Property
        Public ReadOnly Property MsgDisplayText As String
            Get
                Return mText
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return mText
        End Function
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
