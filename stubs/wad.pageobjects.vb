' Stand-in for com.sap.bi.et.wad.pageobjects (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.pageobjects
    Public Interface IWADctlView
        Sub Init(iTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate)
        Sub Init()
        Property MyTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
        Sub RefreshView()
        Function ActivateBlockingView() As Integer
        Function DeActivateBlockingView() As Integer
        Sub Close()
    End Interface
    Public Class WebLibItem
        Public ReadOnly Property ItemTexts As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTDataTable
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property Type As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class WebLibItemFactory
        Public Shared Event EventItemTagUpdated(iItemTag As XmlElement)
        Public Shared Sub RaiseEventItemTagUpdated(iItemNode As XmlElement)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function getMergedPreviousNode(iNode As XmlElement) As XmlElement
            Throw New NotImplementedException()
        End Function
        Public Shared Function FindWebLibItemByTechName(iTechName As String) As Global.com.sap.bi.et.wad.pageobjects.WebLibItem
            Throw New NotImplementedException()
        End Function
        Public Shared Function GetReusableWebItem(iName As String) As Global.com.sap.bi.et.wad.pageobjects.WebLibItem
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class WebTemplate
        Implements Global.com.sap.bi.et.wad.wadconst.IWebTemplate
        Public Event TemplateChanged(iWebTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate, iArgs As Global.com.sap.bi.et.wad.pageobjects.WebTemplate.TemplateChangedEventArgs)
        Public ReadOnly Property XML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property CurrentBIXML As Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property CWTypeName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property IsNew As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Property TechName As String
            Get
                Throw New NotImplementedException()
            End Get
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public ReadOnly Property TxtLG As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property ValidDocumentText As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public WriteOnly Property TemplateType As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType
            Set(value As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Property ObtainRepresentationCallBackAT As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback
            Get
                Throw New NotImplementedException()
            End Get
            Set(value As Global.com.sap.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback)
                Throw New NotImplementedException()
            End Set
        End Property
        Public ReadOnly Property TemplateTexts As Global.com.sap.bi.et.wad.wadconst.WADTmplLocalTexts.LOCALTEXTDataTable
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Function isInitialPattern() As Boolean
            Throw New NotImplementedException()
        End Function
        Public Sub ResetIncludeTemplateSourcesChache()
            Throw New NotImplementedException()
        End Sub
        Public Sub StoreStep(iSnapshot As Global.com.sap.bi.et.wad.WADSnapShots.Inferred_UDSnapshot)
            Throw New NotImplementedException()
        End Sub
        Public Sub RaiseEventTemplateChanged()
            Throw New NotImplementedException()
        End Sub
        Public Sub RaiseEventItemTagUpdated(iItemNode As XmlElement)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetXMLFromStringDirect(iXML As String)
            Throw New NotImplementedException()
        End Sub
        Public Function FindDataProvByName(iName As String) As Global.com.sap.bi.et.wad.wadconst.IWebDataProvider
            Throw New NotImplementedException()
        End Function
        Public Class TemplateChangedEventArgs
        End Class
    End Class
    Public Class WebTemplateFactory
        Public Sub New(iController As Global.com.sap.bi.et.wad.WADSnapShots.UDController)
        End Sub
        Public Shared ReadOnly Property DefInstance As Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property CurTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function FindTemplateByOwnerDocument(iNode As XmlNode) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Throw New NotImplementedException()
        End Function
        Public Function CreateNewTemplate(iFlag As Boolean, iArg2 As String, iArg3 As String) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Throw New NotImplementedException()
        End Function
        Public Function CreateNewPatternTMPLTemplate(iTypeName As String, iVersion As String, iArg3 As String, iArg4 As String) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
