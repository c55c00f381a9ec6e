' Stand-in for com.sap.bi.et.common.BExControls (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.common.BExControls
    Public Class BExBCHighLight
        Public Shared Sub HighLightChildren(iParent As Global.System.Windows.Forms.Control, iName As String, iFlag As Boolean)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExBCTwoColumnDD
        Public Interface IBExCBItemKeyText
            Function getKey() As String
            Function getText() As String
        End Interface
    End Class
    Public Class BExControlsConst
        Public Enum EnumRegMode
            None
            [ReadOnly]
        End Enum
    End Class
    Public Class BExWindowController
        Public Shared ReadOnly Property MainForm As Global.System.Windows.Forms.Form
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Interface IBExBCRestriction
        Enum BExBCRestrictionMode
            NONE
            NoRestriction
        End Enum
    End Interface
End Namespace
