' Stand-in for com.sap.bi.et.selector.BExSelectorDialog (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.selector.BExSelectorDialog
    Public Class SelUIDialog
        Public Property Selections As Global.com.sap.bi.et.selector.api.ISelFullSelectedValues
            Get
                Throw New NotImplementedException()
            End Get
            Set(value As Global.com.sap.bi.et.selector.api.ISelFullSelectedValues)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property SelectorContext As Global.com.sap.bi.et.selector.api.SelContext
            Set(value As Global.com.sap.bi.et.selector.api.SelContext)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Function ShowSelector() As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
