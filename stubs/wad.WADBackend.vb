' Stand-in for com.sap.bi.et.wad.WADBackend (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.WADBackend
    Public Class WADBackendServices
        Public Shared Sub LaunchBIDocu(iObjectName As String, iType As Global.com.sap.bi.et.wad.WADBackend.WADBackendServices.EnumHelpServiceType)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function CheckWhetherIsCharacteristicOrStructure(iQueryName As String, iInfoObject As String) As String
            Throw New NotImplementedException()
        End Function
        Public Shared Sub CheckQueryProperties(iQueryName As String, iArg2 As Object, iFlag3 As Boolean, iFlag4 As Boolean, iFlag5 As Boolean, ByRef eInfoprovWoView As String, ByRef eBusinessArea As String, ByRef eHasRefs As Boolean, ByRef eVariables As String, ByRef eStructures As String, ByRef eVarNo As String, ByRef eParametersCount As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function GetQueryFromView(iViewName As String) As String
            Throw New NotImplementedException()
        End Function
        Public Enum EnumHelpServiceType
            SingleObjectDescriptionForObject
        End Enum
    End Class
    Public Class WADBackendTemplateServices
        Public Shared Function CreateTemplateAsCopy(iTechName As String, iCaption As String) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Throw New NotImplementedException()
        End Function
        Public Shared Function LoadTemplateBW(iTechName As String, iArg2 As String, iFactory As Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory, iPath As String, iFlag5 As Boolean, iFlag6 As Boolean) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Throw New NotImplementedException()
        End Function
        Public Shared Sub MergeTNTState(iTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function UploadTemplate(iFileName As String, iContext As Global.com.sap.bi.et.wad.WADBackend.WADObjectSaveContext) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Sub LoadWebLibItem(iTechName As String, iArg2 As String, iFlag As Boolean)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class WADObjectSaveContext
        Public ReadOnly Property TechName As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class WADOSDialogues
        Public Shared Function OpenSimpleObject(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType, ByRef aTechName As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function OpenSimpleObject(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType, ByRef aTechName As String, ByRef aText As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function String2ObjType(iType As String) As Global.com.sap.bi.et.common.BExObjects.BExObjectType
            Throw New NotImplementedException()
        End Function
        Public Shared Sub InitRfcConnection(iFlag As Boolean)
            Throw New NotImplementedException()
        End Sub
        Public Shared Function CallSaveDialogForTemplate(iTechName As String, iArg2 As Object, iOwner As Global.System.Windows.Forms.Form, iFlag As Boolean) As Global.com.sap.bi.et.wad.WADBackend.WADObjectSaveContext
            Throw New NotImplementedException()
        End Function
        Public Shared Function OpenQuery(ByRef aQueryName As String, ByRef aCubeName As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function OpenView(ByRef aViewName As String, ByRef aViewCaption As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function OpenTemplate(ByRef aTechName As String, ByRef aMessage As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function OpenObject(iOwner As Global.System.Windows.Forms.Form, iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType) As Global.com.sap.bi.et.common.BExOpenSaveServices.OSOpenResult
            Throw New NotImplementedException()
        End Function
        Public Shared Function OpenObjects(iOwner As Global.System.Windows.Forms.Form, iTypes As Global.com.sap.bi.et.common.BExObjects.BExObjectType(), iPreselected As Global.com.sap.bi.et.common.BExObjects.BExObjectType) As Global.com.sap.bi.et.common.BExOpenSaveServices.OSOpenResult
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
