' Stand-in for com.sap.bi.et.wad.WADServices (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADServices
    Public Enum Inferred_ParamType
        TEXT
        URN
        URL
        COMMAND
    End Enum
    Public Class WADcMDParam
        Public Shared Function getMDParam(iNode As XmlElement) As Global.com.sap.bi.et.wad.WADServices.WADcMDParam
            Throw New NotImplementedException()
        End Function
        Public ReadOnly Property F4TYPE As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property ParamType As Global.com.sap.bi.et.wad.WADServices.Inferred_ParamType
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property MANDATORY As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property DEBUGSTRING As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Function IsOpenDialog() As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function OD_Type() As String
            Throw New NotImplementedException()
        End Function
        Public Function XSDSource() As String
            Throw New NotImplementedException()
        End Function
        Public Function SampleXML() As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADcParameterInstance
        Public ReadOnly Property ParamName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property PARAMTYPE As Global.com.sap.bi.et.wad.WADServices.Inferred_ParamType
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property Value As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property ValueXML As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property hasValue As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property MDParam As Global.com.sap.bi.et.wad.WADServices.WADcMDParam
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property ContextNode As XmlElement
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property Node As XmlElement
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Sub setValue(iValue As String, iText As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetValueXML(iXML As String)
            Throw New NotImplementedException()
        End Sub
        Public Function getCompactParamXPathBelowContext() As String
            Throw New NotImplementedException()
        End Function
        Public Function getParamXPathBelowContext() As String
            Throw New NotImplementedException()
        End Function
        Public Sub ReAttachNode()
            Throw New NotImplementedException()
        End Sub
        Public Sub AssureNodeCreated()
            Throw New NotImplementedException()
        End Sub
        Public Sub createNode()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class WADcParameterSet
        Public Shared Function getParameterSet(iNode As XmlElement, iPreviousNode As XmlElement, iTemplate As Global.com.sap.bi.et.wad.wadconst.IWebTemplate) As Global.com.sap.bi.et.wad.WADServices.WADcParameterSet
            Throw New NotImplementedException()
        End Function
        Public Function getParameterInstanceOfChildNode(iNode As XmlElement) As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADF4HelpProvider
        Public Shared Property EnforceStructureCall As Boolean
            Get
                Throw New NotImplementedException()
            End Get
            Set(value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Shared Function GetF4TypeOverwriteIfProvided(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetValueHelps(iParam As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_T_PARAMETER, iMDParam As Global.com.sap.bi.et.Communication.RRXWS.RSZWMD_X_ITEMPARAM, iThisXML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc, iOtherXML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc, iParameterPath As String, iQueryContext As Global.com.sap.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4, iKnownValues As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet) As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet
            Throw New NotImplementedException()
        End Function
        Public Shared Function ConstructF4SetServerNew(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance, iMDParam As Global.com.sap.bi.et.wad.WADServices.WADcMDParam, iSet As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet) As Global.com.sap.bi.et.wad.WADServices.WADKeyValueSet
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADKeyValueSet
        Public Sub New(iParamName As String)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property ResultMessages As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Function GetFirstEntry() As Global.com.sap.bi.et.common.BExControls.BExBCTwoColumnDD.IBExCBItemKeyText
            Throw New NotImplementedException()
        End Function
        Public Sub RemoveAt(iIndex As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Function getValueKeyIndex(iKey As String) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADRFCMessageDisplay
        Public Shared Sub processRFCResult(iMsgTab As Global.com.sap.bi.et.Communication.RSWAD.BICS_PROV_T_MESSAGE, iReturnCode As Integer, iData As String, iFunctionName As String)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function ProcessRFCException(iException As Exception, iReturnCode As Integer, iFunctionName As String) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADSelectorIntegration
        Public Shared Function IsSelectorTriggerParameter(iContextType As String, iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function IsSelectorContextProvided(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetSELSnippetAsXmlDocument(iType As String) As XmlDocument
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetTriggerXmlElementForParam(iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function ConvertPathToXPathAddingBiParamIfNecessary(iPath As String, iParam As Global.com.sap.bi.et.wad.WADServices.WADcParameterInstance) As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WADsMDItemMetaDataParameter
        Public Shared Function GetMDItemDefaultTree(iTypeName As String) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetMDItem(iTypeName As String) As Global.com.sap.bi.et.wad.WADServices.WADsMDItemMetaDataParameter.MDItem
            Throw New NotImplementedException()
        End Function
        Public Shared Function MDITEMIconIndex(iTypeName As String) As Integer
            Throw New NotImplementedException()
        End Function
        Public Shared Function MDITEMIcon(iTypeName As String) As Global.System.Drawing.Image
            Throw New NotImplementedException()
        End Function
        Public Shared Function isTargetedCommand(iTypeName As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Class MDItem
        End Class
    End Class
    Public Class WADsParameterOverride
        Public Shared Sub OverlayParameterSet(iTarget As XmlElement, iOverlay As XmlElement)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class WADsPrepareParameterSet
        Public Shared Sub CleanseParameterSet(iNode As XmlElement)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
