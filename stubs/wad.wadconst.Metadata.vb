' Stand-in for com.sap.bi.et.wad.wadconst (outside code that is not part of this project): metadata, configuration resources and folders.
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.wadconst
    Public Class Resources
        Public Shared ReadOnly Property DialogConfigCommandXDoc As XmlDocument
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property DialogConfigNewXDoc As XmlDocument
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared ReadOnly Property DialogConfigNewFile As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Class WADImages
            Public Shared ReadOnly Property IconIndex_bicommand As Integer
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
    End Class
    Public Class WADcMetadata
        Public Shared ReadOnly Property hshMItems As Hashtable
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function hasAllMItem(iTypeName As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function getAllMItem(iTypeName As String) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry
            Throw New NotImplementedException()
        End Function
        Public Shared Function hasNonMItem(iTypeName As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function getNonMItem(iTypeName As String) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry
            Throw New NotImplementedException()
        End Function
        Public Shared Function getMItem(iTypeName As String) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry
            Throw New NotImplementedException()
        End Function
        Public Shared Function getItemData(iTypeName As String, iDataType As String, iIndex As Integer) As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MITEMDataEntry
            Throw New NotImplementedException()
        End Function
        Public Class MItemEntry
            Public ReadOnly Property ItemClass As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public ReadOnly Property ItemAlias As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public ReadOnly Property Caption As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public ReadOnly Property Description As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public ReadOnly Property MItemName As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
            Public ReadOnly Property Groupname As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
        Public Class MITEMDataEntry
            Public ReadOnly Property Data As String
                Get
                    Throw New NotImplementedException()
                End Get
            End Property
        End Class
    End Class
    Public Class WADDirectories
        Public Shared ReadOnly Property WADMDLANGMDITEM As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Shared Function WADMDLANGMIMEToURN(iPath As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
