' Base control for pages that edit a WebTemplate. Subclasses override Init, which receives the
' template and an XML node, and ValidateInput; the base versions return 0 and True. Setting
' WorksetPage stores the template and then calls the overridable SetWorksetPage hook. Status text
' reaches listeners through the SetMessage event, whose CWControlEventArgs carries the text and a
' state.
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports com.sap.bi.et.wad.pageobjects

Partial Public Class WADCWControlBase
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    ' for communication with parent ==============================================
#Region "Communication with parent"
    Public Event SetMessage(ByVal iSender As WADCWControlBase, ByVal iArgs As CWControlEventArgs)

    Protected Sub RaiseSetMessage(ByVal iStr As String)
        RaiseEvent SetMessage(Me, New CWControlEventArgs(iStr))
    End Sub

    Protected Sub RaiseSetMessage(ByVal iState As com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState, ByVal iStr As String)
        RaiseEvent SetMessage(Me, New CWControlEventArgs(iStr, iState))
    End Sub
#End Region

    ' My worksetPage. 
    Protected mWorksetPage As com.sap.bi.et.wad.pageobjects.WebTemplate = Nothing
    Protected Friend Property WorksetPage() As com.sap.bi.et.wad.pageobjects.WebTemplate
        Get
            WorksetPage = mWorksetPage
        End Get
        Set(ByVal Value As com.sap.bi.et.wad.pageobjects.WebTemplate)
            mWorksetPage = Value
            ' The field is assigned before the hook runs, so an override of SetWorksetPage can
            ' already read WorksetPage.
            SetWorksetPage(Value)
        End Set
    End Property
    Protected Overridable Sub SetWorksetPage(ByVal Value As com.sap.bi.et.wad.pageobjects.WebTemplate)
    End Sub

    ''' <summary>
    ''' Returns oName as is, which stays Nothing until a subclass or friend code assigns it.
    ''' </summary>
    Public ReadOnly Property DialogName() As String
        Get
            Return oName
        End Get
    End Property
    Public Overridable Function Init(ByVal iData As com.sap.bi.et.wad.pageobjects.WebTemplate, ByVal iNode As System.Xml.XmlNode) As Integer

    End Function

    Protected oName As String

    ''' <summary>
    ''' Default accepts any input; subclasses override it to reject entries.
    ''' </summary>
    Public Overridable Function ValidateInput() As Boolean
        ValidateInput = True
    End Function

End Class
Public Class CWControlEventArgs
    Public text As String
    Public State As common.BExSB.BExSBMsg.EnumBEXSBState

    Public Sub New(ByVal iStr As String)
        text = iStr
        ' The one-argument form defaults the state to BEXSB_MESSAGE.
        State = common.BExSB.BExSBMsg.EnumBEXSBState.BEXSB_MESSAGE
    End Sub

    Public Sub New(ByVal iStr As String, ByVal iState As common.BExSB.BExSBMsg.EnumBEXSBState)
        text = iStr
        State = iState
    End Sub
End Class
