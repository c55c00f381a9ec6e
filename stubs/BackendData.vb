' Stands in for the backend server: reads and writes its catalog, stored templates, reusable items,
' MIME files and release level under stubs/data/backend (helper module of the stand-ins).
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml
Imports com.sap.bi.et.common.BExObjects

Friend Module BackendData
    Private sCatalog As XmlDocument

    ''' <summary>Path of a file or folder under stubs/data/backend.</summary>
    Friend Function BackendPath(ByVal ParamArray iParts As String()) As String
        Dim lParts As New List(Of String)
        lParts.Add("backend")
        lParts.AddRange(iParts)
        Return StubData.DataPath(lParts.ToArray())
    End Function

    ''' <summary>True while the backend's catalog is present.</summary>
    Friend Function IsConnected() As Boolean
        Return File.Exists(BackendPath("catalog.xml"))
    End Function

    ''' <summary>The catalog document (read once; Reload reads it again). Nothing when absent.</summary>
    Friend Function Catalog() As XmlDocument
        If sCatalog Is Nothing AndAlso IsConnected() Then
            Dim lDoc As New XmlDocument
            lDoc.Load(BackendPath("catalog.xml"))
            sCatalog = lDoc
        End If
        Return sCatalog
    End Function

    Friend Sub Reload()
        sCatalog = Nothing
        Catalog()
    End Sub

    Friend Sub SaveCatalog()
        If sCatalog IsNot Nothing Then sCatalog.Save(BackendPath("catalog.xml"))
    End Sub

    ''' <summary>The backend's release level (support package number), 0 when not connected.</summary>
    Friend Function ReleaseLevel() As Integer
        Dim lDoc As XmlDocument = Catalog()
        If lDoc Is Nothing Then Return 0
        Dim lLevel As Integer
        Integer.TryParse(lDoc.DocumentElement.GetAttribute("release"), lLevel)
        Return lLevel
    End Function

    ''' <summary>Catalog type code of an object type: the code BExObjectConversions writes for it
    ''' (QU, QV, IP, FI, PCQV, WT, IL, PF, PS).</summary>
    Friend Function TypeCode(ByVal iType As BExObjectType) As String
        Return BExObjectConversions.ObjType2ObjTypeString(iType)
    End Function

    ''' <summary>Catalog type code of the ways callers name object types (QU/QUERY, QV/VW/VIEW/QUERY_VIEW,
    ''' IP/INFOPROVIDER, SO filter, HT template, the codes of BExObjectConversions); unknown codes pass through.</summary>
    Friend Function NormalizeTypeCode(ByVal iType As String) As String
        Dim lType As String = If(iType, "").Replace("_", "").ToUpperInvariant()
        Select Case lType
            Case "VW" : Return TypeCode(BExObjectType.QueryView)
            Case "SO" : Return TypeCode(BExObjectType.Filter)
            Case "HT" : Return TypeCode(BExObjectType.WebTemplate)
        End Select
        Try
            Return TypeCode(BExObjectConversions.ObjTypeString2ObjectType(lType))
        Catch ex As ArgumentException
            Return lType
        End Try
    End Function

    ''' <summary>The catalog entry of an object, Nothing when unknown.</summary>
    Friend Function FindObject(ByVal iTypeCode As String, ByVal iName As String) As XmlElement
        Dim lDoc As XmlDocument = Catalog()
        If lDoc Is Nothing OrElse iName Is Nothing Then Return Nothing
        Dim lCode As String = NormalizeTypeCode(iTypeCode)
        For Each lE As XmlElement In lDoc.DocumentElement.SelectNodes("objects/object")
            If lE.GetAttribute("type") = lCode AndAlso String.Equals(lE.GetAttribute("name"), iName, StringComparison.OrdinalIgnoreCase) Then Return lE
        Next
        Return Nothing
    End Function

    ''' <summary>Objects {techName, text} of a type code, in catalog order.</summary>
    Friend Function Objects(ByVal iTypeCode As String) As List(Of String())
        Dim lResult As New List(Of String())
        Dim lDoc As XmlDocument = Catalog()
        If lDoc Is Nothing Then Return lResult
        Dim lCode As String = NormalizeTypeCode(iTypeCode)
        For Each lE As XmlElement In lDoc.DocumentElement.SelectNodes("objects/object")
            If lE.GetAttribute("type") = lCode Then lResult.Add(New String() {lE.GetAttribute("name"), lE.GetAttribute("text")})
        Next
        Return lResult
    End Function

    ''' <summary>Adds or updates a catalog object and writes the catalog back.</summary>
    Friend Function StoreObject(ByVal iTypeCode As String, ByVal iName As String, ByVal iText As String) As XmlElement
        Dim lE As XmlElement = FindObject(iTypeCode, iName)
        If lE Is Nothing Then
            Dim lObjects As XmlElement = CType(Catalog().DocumentElement.SelectSingleNode("objects"), XmlElement)
            lE = Catalog().CreateElement("object")
            lE.SetAttribute("type", NormalizeTypeCode(iTypeCode))
            lE.SetAttribute("name", iName)
            lObjects.AppendChild(lE)
        End If
        lE.SetAttribute("text", iText)
        SaveCatalog()
        Return lE
    End Function

    ''' <summary>The catalog entry of a characteristic or structure, Nothing when unknown.</summary>
    Friend Function FindCharacteristic(ByVal iName As String) As XmlElement
        Dim lDoc As XmlDocument = Catalog()
        If lDoc Is Nothing OrElse iName Is Nothing Then Return Nothing
        For Each lE As XmlElement In lDoc.DocumentElement.SelectNodes("characteristics/characteristic")
            If String.Equals(lE.GetAttribute("name"), iName, StringComparison.OrdinalIgnoreCase) Then Return lE
        Next
        Return Nothing
    End Function

    ''' <summary>Characteristics {techName, text} of a query QU / query view QV / infoprovider IP
    ''' named in a data provider's initial state. A view without its own list takes its query's.</summary>
    Friend Function Characteristics(ByVal iObjectType As String, ByVal iObjectName As String) As List(Of String())
        Dim lResult As New List(Of String())
        Dim lObject As XmlElement = FindObject(iObjectType, iObjectName)
        If lObject IsNot Nothing AndAlso lObject.SelectNodes("char").Count = 0 AndAlso lObject.GetAttribute("query") <> "" Then
            lObject = FindObject("QU", lObject.GetAttribute("query"))
        End If
        If lObject Is Nothing Then Return lResult
        For Each lC As XmlElement In lObject.SelectNodes("char")
            Dim lName As String = lC.GetAttribute("name")
            Dim lDef As XmlElement = FindCharacteristic(lName)
            lResult.Add(New String() {lName, If(lDef Is Nothing, lName, lDef.GetAttribute("text"))})
        Next
        Return lResult
    End Function

    ''' <summary>Values {key, text} of a characteristic (compound keys as "parent/own").</summary>
    Friend Function CharacteristicValues(ByVal iCharacteristic As String) As List(Of String())
        Dim lResult As New List(Of String())
        Dim lDef As XmlElement = FindCharacteristic(iCharacteristic)
        If lDef Is Nothing Then Return lResult
        For Each lV As XmlElement In lDef.SelectNodes("value")
            lResult.Add(New String() {lV.GetAttribute("key"), lV.GetAttribute("text")})
        Next
        Return lResult
    End Function

    ''' <summary>Text of a stored file of the backend (templates/NAME.xml, items/NAME.xml), Nothing when absent.</summary>
    Friend Function ReadStoredFile(ByVal iFolder As String, ByVal iName As String) As String
        Dim lFile As String = BackendPath(iFolder, iName & ".xml")
        If Not File.Exists(lFile) Then Return Nothing
        Return File.ReadAllText(lFile)
    End Function

    Friend Sub WriteStoredFile(ByVal iFolder As String, ByVal iName As String, ByVal iText As String)
        Directory.CreateDirectory(BackendPath(iFolder))
        File.WriteAllText(BackendPath(iFolder, iName & ".xml"), iText, New System.Text.UTF8Encoding(False))
    End Sub
End Module
