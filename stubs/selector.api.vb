' Stand-in for the selector's context API (com.sap.bi.et.selector.api): plain data classes.
' Plain data classes: a selector context (the characteristic to select on, its provider, settings)
' and the selected values.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Collections.Generic

Namespace com.sap.bi.et.selector.api
    ''' <summary>What is selected on: the characteristic (infoobject) and how values may be chosen.</summary>
    Public Class SelSelectionObject
        Private ReadOnly mTechName As String
        Friend Multiplicity As SELTMultiplicity = SELTMultiplicity.SingleValue
        Friend RangeMult As SELTMultiplicity = SELTMultiplicity.SingleValue
        Friend HierMult As SELTMultiplicity = SELTMultiplicity.SingleValue
        Friend ConcatenatedValue As Boolean
        Friend Hierarchies As Boolean
        Friend History As Boolean
        Friend Favourites As Boolean
        Friend ValueHelp As Boolean = True
        Friend Values As Boolean = True

        Friend Sub New(ByVal iTechName As String)
            mTechName = If(iTechName, "")
        End Sub
        Public ReadOnly Property TechName As String
            Get
                Return mTechName
            End Get
        End Property
        Public WriteOnly Property ValueMultiplicity As Global.com.sap.bi.et.selector.api.SELTMultiplicity
            Set(value As Global.com.sap.bi.et.selector.api.SELTMultiplicity)
                Multiplicity = value
            End Set
        End Property
        Public WriteOnly Property RangeMultiplicity As Global.com.sap.bi.et.selector.api.SELTMultiplicity
            Set(value As Global.com.sap.bi.et.selector.api.SELTMultiplicity)
                RangeMult = value
            End Set
        End Property
        Public WriteOnly Property HierMultiplicity As Global.com.sap.bi.et.selector.api.SELTMultiplicity
            Set(value As Global.com.sap.bi.et.selector.api.SELTMultiplicity)
                HierMult = value
            End Set
        End Property
        Public WriteOnly Property UseConcatenatedValue As Boolean
            Set(value As Boolean)
                ConcatenatedValue = value
            End Set
        End Property
        Public WriteOnly Property AllowHierarchies As Boolean
            Set(value As Boolean)
                Hierarchies = value
            End Set
        End Property
        Public WriteOnly Property AllowHistory As Boolean
            Set(value As Boolean)
                History = value
            End Set
        End Property
        Public WriteOnly Property AllowFavourites As Boolean
            Set(value As Boolean)
                Favourites = value
            End Set
        End Property
        Public WriteOnly Property AllowValueHelp As Boolean
            Set(value As Boolean)
                ValueHelp = value
            End Set
        End Property
        Public WriteOnly Property AllowValues As Boolean
            Set(value As Boolean)
                Values = value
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

    ''' <summary>One selected value: internal key (compound keys concatenated "parent/own"), text,
    ''' sign and operator.</summary>
    Friend Class SelFullSelectedValue
        Implements ISelFullSelectedValue
        Friend InfoObject As String = ""
        Friend LowInt As String = ""
        Friend LowText As String = ""
        Friend Flag As SELTLowHighFlag
        Friend Sign As String = "I"
        Friend OperatorString As String = ""

        Public WriteOnly Property InfoObjectName As String Implements ISelFullSelectedValue.InfoObjectName
            Set(value As String)
                InfoObject = value
            End Set
        End Property
        Public Property ValueLowInt As String Implements ISelFullSelectedValue.ValueLowInt
            Get
                Return LowInt
            End Get
            Set(value As String)
                LowInt = value
            End Set
        End Property
        Public WriteOnly Property ValueLowText As String Implements ISelFullSelectedValue.ValueLowText
            Set(value As String)
                LowText = value
            End Set
        End Property
        ''' <summary>The key without its compounding part (for a compounded characteristic the part after
        ''' the last "/"), else the key itself.</summary>
        Public ReadOnly Property ValueLowIntNC As String Implements ISelFullSelectedValue.ValueLowIntNC
            Get
                Dim lDef As XmlElement = BackendData.FindCharacteristic(InfoObject)
                If lDef IsNot Nothing AndAlso lDef.GetAttribute("compound") <> "" AndAlso LowInt.Contains("/") Then
                    Return LowInt.Substring(LowInt.LastIndexOf("/"c) + 1)
                End If
                Return LowInt
            End Get
        End Property
        Public WriteOnly Property LowFlag As SELTLowHighFlag Implements ISelFullSelectedValue.LowFlag
            Set(value As SELTLowHighFlag)
                Flag = value
            End Set
        End Property
        Public WriteOnly Property ValueSign As String Implements ISelFullSelectedValue.ValueSign
            Set(value As String)
                Sign = value
            End Set
        End Property
        Public Property ValueOperator As String Implements ISelFullSelectedValue.ValueOperator
            Get
                Return OperatorString
            End Get
            Set(value As String)
                OperatorString = value
            End Set
        End Property
    End Class

    Friend Class SelFullSelectedValues
        Implements ISelFullSelectedValues
        Private ReadOnly mValues As New List(Of ISelFullSelectedValue)

        Public ReadOnly Property Count As Integer Implements ISelFullSelectedValues.Count
            Get
                Return mValues.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(iIndex As Integer) As ISelFullSelectedValue Implements ISelFullSelectedValues.Item
            Get
                Return mValues(iIndex)
            End Get
        End Property
        Public Function CreateSelectedValue() As ISelFullSelectedValue Implements ISelFullSelectedValues.CreateSelectedValue
            Return New SelFullSelectedValue
        End Function
        Public Sub Add(iValue As ISelFullSelectedValue) Implements ISelFullSelectedValues.Add
            mValues.Add(iValue)
        End Sub
        Public Sub Clear() Implements ISelFullSelectedValues.Clear
            mValues.Clear()
        End Sub
    End Class

    Public Class SelContext
        Implements Global.com.sap.bi.et.selector.api.ISelContext
        Private ReadOnly mSelectionObject As SelSelectionObject
        Private ReadOnly mSelections As New SelFullSelectedValues
        Friend ReadOnly InfoProvider As String
        Friend Caller As SELTCaller
        Friend SelType As SELTSelectorType
        Friend Mode As SELTExecutionMode
        Friend Presentation As SELTPresentation
        Friend ExpandCollapse As Boolean = True

        Friend Sub New(ByVal iCaller As SELTCaller, ByVal iInfoObject As String, ByVal iInfoProvider As String)
            Caller = iCaller
            mSelectionObject = New SelSelectionObject(iInfoObject)
            InfoProvider = If(iInfoProvider, "")
        End Sub
        Public ReadOnly Property SelectionObject As Global.com.sap.bi.et.selector.api.SelSelectionObject
            Get
                Return mSelectionObject
            End Get
        End Property
        ''' <summary>The values selected in this context (preselected when the selector opens).</summary>
        Public ReadOnly Property Selections As Global.com.sap.bi.et.selector.api.ISelFullSelectedValues
            Get
                Return mSelections
            End Get
        End Property
        Public WriteOnly Property SelectorType As Global.com.sap.bi.et.selector.api.SELTSelectorType
            Set(value As Global.com.sap.bi.et.selector.api.SELTSelectorType)
                SelType = value
            End Set
        End Property
        Public WriteOnly Property ExecutionMode As Global.com.sap.bi.et.selector.api.SELTExecutionMode
            Set(value As Global.com.sap.bi.et.selector.api.SELTExecutionMode)
                Mode = value
            End Set
        End Property
        Public WriteOnly Property DisplayFormat As Global.com.sap.bi.et.selector.api.SELTPresentation
            Set(value As Global.com.sap.bi.et.selector.api.SELTPresentation)
                Presentation = value
            End Set
        End Property
        Public WriteOnly Property AllowExpandCollapse As Boolean
            Set(value As Boolean)
                ExpandCollapse = value
            End Set
        End Property
    End Class
    Public Class SELContextFactory
        ''' <summary>A context selecting on the infoobject, with no values selected.</summary>
        Public Shared Function GetDefaultContext(iCaller As Global.com.sap.bi.et.selector.api.SELTCaller, iInfoObject As String) As Global.com.sap.bi.et.selector.api.SelContext
            Return New SelContext(iCaller, iInfoObject, Nothing)
        End Function
        ''' <summary>A context selecting on the infoobject within the given infoprovider.</summary>
        Public Shared Function GetDefaultContext(iCaller As Global.com.sap.bi.et.selector.api.SELTCaller, iInfoObject As String, iInfoProvider As String) As Global.com.sap.bi.et.selector.api.SelContext
            Return New SelContext(iCaller, iInfoObject, iInfoProvider)
        End Function
    End Class
    Public Class SelOperator
        ''' <summary>The select-option operator string of an operator type (not specified: empty).</summary>
        Public Shared Function GetSelOptOperatorType(iType As Global.com.sap.bi.et.selector.api.SELTOperatorType) As String
            Select Case iType
                Case SELTOperatorType.NotSpecified
                    Return String.Empty
            End Select
            Return iType.ToString()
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
