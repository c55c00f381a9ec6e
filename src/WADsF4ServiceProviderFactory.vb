' Maps F4 value-help requests to dialog service objects that wrap handler methods of
' WADsF4GUIServices. Init installs the lazily created shared instance as
' F4DefaultServiceProvider.DefInstance, and ObtainF4Service then picks a handler from the
' argument's kind: a string key, an XML element (by its local name, then by its F4SERVICE
' attribute), or an array whose first item is an element. Each key maps to one of two wrapper
' types, F4DialogReturnValuesService or F4DialogReturnValueService. Unknown string keys, attribute
' values and node names are logged and yield Nothing.
Option Explicit On 
Option Strict On

Imports system.Diagnostics
Imports System.reflection
Imports types = com.sap.bi.et.common.F4Service.IF_F4StandardInterfaces
Imports com.sap.bi.et.common.F4Service
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl

Public Class WADsF4ServiceProviderFactory

    Implements IF_F4ServiceProviderFactory


    ''' <summary>
    ''' Holds the one factory instance once Definstance has created it.
    ''' </summary>
    Private Shared smDefInstance As WADsF4ServiceProviderFactory
    ''' <summary>
    ''' Reading Definstance here creates the instance if needed, so calling Init more than once
    ''' reassigns the same object.
    ''' </summary>
    Public Shared Sub Init()
        F4DefaultServiceProvider.DefInstance = Definstance
    End Sub

    Public Shared ReadOnly Property Definstance As WADsF4ServiceProviderFactory
        Get
            If smDefInstance Is Nothing Then
                smDefInstance = new WADsF4ServiceProviderFactory()
            End If
            return smDefInstance
        End Get
    End Property


    ''' <summary>
    ''' Returns a service object or Nothing; iType is not read in the body, so the result depends on
    ''' iArgs alone.
    ''' </summary>
    Public Function ObtainF4Service(ByVal iArgs As Object, Optional iType as system.Type = Nothing) As Object Implements IF_F4ServiceProviderFactory.ObtainF4Service
        If TypeOf (iArgs) Is System.String Then
            Select Case DirectCast(iArgs, String)
                ' These four keys map to the same handlers and wrapper types as the matching
                ' F4SERVICE values in the XML branch below.
                Case "F4:OD:QU"
                    Return new types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceQueryAndCube)
                Case "F4:OD:QV"
                    Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceQueryView)
                Case "F4:COMMAND"
                    Return new types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceCommand)
                Case "F4:PARAM"
                    Return new types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceParam)

                Case "F4COMMANDATTRIBUTE"
                    Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceCommandAttribute)
                Case "F4XMLEDITATTRIBUTE"
                    Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceXMLAttribute)
                Case "F4TEXTATTRIBUTE"
                    Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceTextAttribute)
                ' An unknown key is reported twice, as a failure and as an exception entry, before
                ' Nothing is returned.
                Case Else
                    Log.Debug.Fail("Unknown Request : " + DirectCast(iArgs, String), "")
                    Log.Debug.Exception("Unknown F4-Service Request : " + DirectCast(iArgs, String), New Exception("no message"))
                    Return Nothing
            End Select
        ElseIf TypeOf (iArgs) Is System.Xml.XmlElement Then
            Dim n As System.Xml.XmlElement = DirectCast(iArgs, System.Xml.XmlElement)
            ' Lowercasing the local name drops both prefix and case, so <bi:param> and <PARAM>
            ' both reach the "param" case.
            Select Case n.LocalName.ToLower()
                Case "param"
                    Return New types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceParam)
                Case "column", "textf4"
                    ' The attribute comparison is case sensitive, and an element without F4SERVICE
                    ' matches no case and falls to Case Else.
                    Select Case n.GetAttribute("F4SERVICE")
                        Case "F4:DP"
                            Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceDataProvider)
                        Case "F4:BTMP"
                            Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceWebTemplate)
                        Case "F4:BITM"
                            Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceReusableWebItem)
                        Case "F4:PLSE"
                            Return New types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServicePlanningFunction)
                        Case "F4:PLSQ"
                            Return New types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServicePlanningSequence)
                        Case "F4:DESC"
                            Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceDescription)
                        Case "F4:DP:CHAR"
                            Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceCharacteristic)
                        Case "F4:BITM:PROP:VALUE"
                            Return New types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4DialogReturnItemProperty)
                        Case "F4:BITM:PROP:CHILD"
                            Return New types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4DialogReturnItemPropertyChild)

                        Case "F4:OD:QU"
                            Return new types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceQueryAndCube)
                        Case "F4:OD:QV"
                            Return new types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceQueryView)
                        Case "F4:COMMAND"
                            Return new types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceCommand)
                        Case "F4:PARAM"
                            Return new types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceParam)
                        Case Else
                            Log.Debug.Fail("Unknown Request : " + DirectCast(iArgs, System.Xml.XmlElement).OuterXml, "")
                            Log.Debug.Exception("Unknown F4-Service Request : " + DirectCast(iArgs, System.Xml.XmlElement).OuterXml, New Exception("no message"))
                            Return Nothing
                    End Select
                ' This branch logs but has no Return, so control falls through to the final Return
                ' Nothing.
                Case Else
                    Log.Debug.Fail("Unknown Node type " + n.GetAttribute("F4SERVICE"), "")
                    BExTrace.WriteLineADMIN("Unknown node type : ", n.OuterXml)
            End Select
        ElseIf TypeOf (iArgs) Is System.Array AndAlso DirectCast(iArgs, System.Array).Length > 0 AndAlso TypeOf (DirectCast(iArgs, System.Array).GetValue(0)) Is System.Xml.XmlElement Then
            Dim n As System.Xml.XmlElement = DirectCast(DirectCast(iArgs, Array).GetValue(0), System.Xml.XmlElement)
            ' Unlike the single-element branch, this compares the qualified Name, so an unprefixed
            ' "param" element is not matched here.
            Select Case n.Name
                Case "bi:param"
                    Return New types.F4DialogReturnValuesService(AddressOf WADsF4GUIServices.F4ServiceParam)
                Case Else
                    Log.Debug.Fail("Unknown Node type ", "")
                    BExTrace.WriteLineADMIN("Unknown node type : ", n.OuterXml)
            End Select
        Else
            ' Any other input, including Nothing and empty arrays, gets a query-view service
            ' rather than Nothing.
            Log.Debug.Fail("Unknown Node type ", "")
            Return New types.F4DialogReturnValueService(AddressOf WADsF4GUIServices.F4ServiceQueryView)
        End If
        ' Reached only when an unmatched node name in the XML or array branch falls out of its
        ' Select.
        Return Nothing
    End Function

End Class
