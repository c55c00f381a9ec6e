' Supplies extended value help for the RTF IntelliSense editor. The shared constructor subscribes
' to WADRTFISEditor.ProvideExtendedValueHelp; onProvideExtendedValueHelp maps each request URN to
' a BEx object type, and SelectBIObject opens a selection dialog and writes the chosen id and name
' back into the event args with OK, or sets Cancel.
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.common.appl

Public Class WADsRTFF4Services

  ''' <summary>
  ''' Accessing this shared field runs the shared constructor, which attaches the event handler.
  ''' </summary>
  Public Shared starter As Boolean

    ''' <summary>
    ''' Runs once per application domain, so the handler is attached once and never removed.
    ''' </summary>
    shared Sub New()
        AddHandler RTFIntellisense.WADRTFISEditor.ProvideExtendedValueHelp, addressof onProvideExtendedValueHelp
    End Sub


    Private Shared Sub onProvideExtendedValueHelp(iSender As Object, aArgs As com.sap.bi.et.wad.RTFIntellisense.WADISDropDown.ProvideExtendedValueHelpEventArgs)
        Dim lBiwadProto As String = "biwad://OD:"
        Select Case aArgs.URN
            Case "biwad://OD:QU"
                SelectBIObject(BExObjectType.Query, aArgs)
            Case "biwad://OD:QV"
                SelectBIObject(BExObjectType.QueryView, aArgs)
            Case "biwad://OpenDialogDPInfoProvider"
                SelectBIObject(BExObjectType.InfoProvider, aArgs)
            Case "biwad://OpenDialogDPQuery"
                SelectBIObject(BExObjectType.Query, aArgs)
            Case "biwad://OpenDialogDPQueryView"
                SelectBIObject(BExObjectType.QueryView, aArgs)
            Case Else
                If aArgs.URN IsNot Nothing AndAlso aArgs.URN.StartsWith(lBIwadProto) Then
                    Dim lTypSTR As String = aArgs.URN.Substring(lBIwadProto.Length)
                    Dim lTyp As BExObjectType
                    Try
                        lTyp = BExObjectconversions.ObjTypeString2ObjectType(lTypSTR)
                    Catch e As Exception
                        Log.Debug.Exception("Unknown type of BexObject : " + aArgs.URN + " (F4 Cancelled)", e)
                        aArgs.Result = DialogResult.Cancel
                        Exit Sub
                    End Try
                    SelectBIObject(lTyp, aArgs)
                Else
                    aArgs.Result = DialogResult.Cancel
                End If
        End Select
    End Sub

    Private Shared Sub SelectBIObject(iObjtype As BExObjectType, aArgs As RTFIntellisense.WADISDropDown.ProvideExtendedValueHelpEventArgs)
        ' Without a connection this exits without touching Result, so the args keep whatever value
        ' they already had.
        If Not CommunicationFactory.Connected Then
            Exit Sub
        End If

        Dim lSuc As Boolean
        Dim lBexId As String, lBexName As String
        lSuc = WADOSDialogues.OpenSimpleObject(iObjtype, lBexId, lBexName, Nothing)
        If Not lSuc Then
            aArgs.Result = DialogResult.Cancel
            Exit Sub
        End If
        ' ResultValues always hold the id first, then the name.
        aArgs.ResultValues = New String() {lBexId, lBexName}
        aArgs.Result = DialogResult.OK

    End Sub


End Class
