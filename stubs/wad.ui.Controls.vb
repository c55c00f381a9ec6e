' Stand-in for com.sap.bi.et.wad.ui.Controls (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.ui.Controls
    Public Class BExBCDataBoundComboBox
        Inherits Global.System.Windows.Forms.ComboBox
        Public Property SelectedKey As String
            Get
                Throw New NotImplementedException()
            End Get
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
    End Class
    Public Class BExBCTextBox
        Inherits Global.System.Windows.Forms.TextBox
        Public WriteOnly Property Charlist As String
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property InitReg As String
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property RegKeyAppKey As String
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property RegKeyValueKey As String
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property RegMode As Global.com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode
            Set(value As Global.com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property RestrictionMode As Global.com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode
            Set(value As Global.com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property UseNativeCasing As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Sub RegSetValue()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExComboBox
        Inherits Global.System.Windows.Forms.ComboBox
        Public ReadOnly Property xComboItems As IList
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Sub Clear()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class BExConfigurableControl
        Inherits Global.System.Windows.Forms.UserControl
        Public Sub CreateControls(iPaneNode As XmlElement, iProcVars As Hashtable, iArg3 As Object)
            Throw New NotImplementedException()
        End Sub
        Public Sub InitData(iNode As XmlElement, iNsMgr As XmlNamespaceManager, iFlag As Boolean)
            Throw New NotImplementedException()
        End Sub
        Public Sub ValidateInput()
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
