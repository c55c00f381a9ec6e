' Stand-in for com.sap.bi.et.wad.hosted (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.hosted
    Public Interface IWADHostedForm
        Function MaintainItem(iItemNode As XmlElement, iPreviousNode As XmlElement, iServices As Global.com.sap.bi.et.wad.hosted.IWADHostServicesProvider) As Global.com.sap.bi.et.wad.hosted.IWADHostedForm.EnumMaintainItemRc
        Enum EnumMaintainItemRc
            ItemModified
        End Enum
    End Interface
    Public Interface IWADHostServicesProvider
    End Interface
End Namespace
