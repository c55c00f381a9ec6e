' Stand-in for com.sap.bi.et.selector.api (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.selector.api
    Public Class Inferred_SelSelectionObject
        Public ReadOnly Property TechName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public WriteOnly Property ValueMultiplicity As Global.com.sap.bi.et.selector.api.SELTMultiplicity
            Set(value As Global.com.sap.bi.et.selector.api.SELTMultiplicity)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property RangeMultiplicity As Global.com.sap.bi.et.selector.api.SELTMultiplicity
            Set(value As Global.com.sap.bi.et.selector.api.SELTMultiplicity)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property HierMultiplicity As Global.com.sap.bi.et.selector.api.SELTMultiplicity
            Set(value As Global.com.sap.bi.et.selector.api.SELTMultiplicity)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property UseConcatenatedValue As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property AllowHierarchies As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property AllowHistory As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property AllowFavourites As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property AllowValueHelp As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property AllowValues As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
    End Class
    Public Interface ISelContext
    End Interface
    Public Interface ISelFullSelectedValue
        WriteOnly Property InfoObjectName As String
        Property ValueLowInt As String
        WriteOnly Property ValueLowText As String
        ReadOnly Property ValueLowIntNC As String
        WriteOnly Property LowFlag As Global.com.sap.bi.et.selector.api.SELTLowHighFlag
        WriteOnly Property ValueSign As String
        Property ValueOperator As String
    End Interface
    Public Interface ISelFullSelectedValues
        ReadOnly Property Count As Integer
        ReadOnly Default Property Item(iIndex As Integer) As Global.com.sap.bi.et.selector.api.ISelFullSelectedValue
        Function CreateSelectedValue() As Global.com.sap.bi.et.selector.api.ISelFullSelectedValue
        Sub Add(iValue As Global.com.sap.bi.et.selector.api.ISelFullSelectedValue)
        Sub Clear()
    End Interface
    Public Class SelContext
        Implements Global.com.sap.bi.et.selector.api.ISelContext
        Public ReadOnly Property SelectionObject As Global.com.sap.bi.et.selector.api.Inferred_SelSelectionObject
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property Selections As Global.com.sap.bi.et.selector.api.ISelFullSelectedValues
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public WriteOnly Property SelectorType As Global.com.sap.bi.et.selector.api.SELTSelectorType
            Set(value As Global.com.sap.bi.et.selector.api.SELTSelectorType)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property ExecutionMode As Global.com.sap.bi.et.selector.api.SELTExecutionMode
            Set(value As Global.com.sap.bi.et.selector.api.SELTExecutionMode)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property DisplayFormat As Global.com.sap.bi.et.selector.api.SELTPresentation
            Set(value As Global.com.sap.bi.et.selector.api.SELTPresentation)
                Throw New NotImplementedException()
            End Set
        End Property
        Public WriteOnly Property AllowExpandCollapse As Boolean
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
    End Class
    Public Class SELContextFactory
        Public Shared Function GetDefaultContext(iCaller As Global.com.sap.bi.et.selector.api.SELTCaller, iInfoObject As String) As Global.com.sap.bi.et.selector.api.SelContext
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetDefaultContext(iCaller As Global.com.sap.bi.et.selector.api.SELTCaller, iInfoObject As String, iInfoProvider As String) As Global.com.sap.bi.et.selector.api.SelContext
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class SelOperator
        Public Shared Function GetSelOptOperatorType(iType As Global.com.sap.bi.et.selector.api.SELTOperatorType) As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Enum SELTCaller
        WebTemplate
    End Enum
    Public Enum SELTExecutionMode
        ModeSingleValueReq
    End Enum
    Public Enum SELTLowHighFlag
        ValLow
    End Enum
    Public Enum SELTMultiplicity
        SingleValue
        MultiSingleValue
    End Enum
    Public Enum SELTOperatorType
        NotSpecified
    End Enum
    Public Enum SELTPresentation
        Key
    End Enum
    Public Enum SELTSelectorType
        Regular
    End Enum
End Namespace
