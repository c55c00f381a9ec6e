' Serves value-help (F4) and open-dialog requests from the property editors, each as a shared
' function that takes the current value, shows a backend object picker, text, XML, command,
' selector or hosted editor dialog, and returns the new value. When the user cancels or an
' exception is caught, the functions fall back to the old value or to Nothing. Many string
' services encode their value as colon-separated parts such as "QUERY:NAME", split on every colon.
' F4ServiceParam is the central dispatcher for parameter instances: it tries the selector first,
' then open-dialog metadata, then the F4 type, and last the parameter type. The item-editing
' services wrap an item in a fragment, call extractLargeData before the dialog and injectLargeData
' after it, and serialise the edited item back. The hosted chart, map and report interfaces and
' the host service provider are held in shared fields that are set when the class's shared fields
' initialise.
Imports System
Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.controllib
Imports com.sap.bi.et.wad.hosted

Public Class WADsF4GUIServices

    ''' <summary>
    ''' Item type names for which isCustomDialogItem returns True. MAP_ITEM is not in this list, so
    ''' isCustomDialogItem reports False for it even though CallCustomItemDialog has a branch for
    ''' that type.
    ''' </summary>
    Private Shared sCUSTOM_DIALOG_ITEMS As String() = New String() {"CHART_ITEM", "REPORT_ITEM"}


    ''' <summary>
    ''' The query and cube names are passed by reference to the backend dialog, so after a True
    ''' result they hold the user's selection. F4ServiceQueryAndCube relies on this to build its
    ''' result array.
    ''' </summary>
    Shared Function OpenQuery(ByRef QN As String, ByRef CN As String) As Boolean
        Return WADBackend.WADOSDialogues.OpenQuery(QN, CN, Common.BExControls.BExWindowController.MainForm)
    End Function

    ''' <summary>
    ''' On success, OpenSimpleObject writes both the chosen technical name and its caption into the
    ''' parameter instance. The Boolean only reports whether the user confirmed.
    ''' </summary>
    Shared Function OpenView(ByVal iNode As WADServices.WADcParameterInstance) As Boolean
        Return OpenSimpleObject(BExObjectType.QueryView, iNode)
    End Function
    ''' <summary>
    ''' Same flow as the parameter-instance OpenView, but the picker is opened for the Filter object
    ''' type.
    ''' </summary>
    Shared Function OpenFilter(ByVal iNode As WADServices.WADcParameterInstance) As Boolean
        Return OpenSimpleObject(BExObjectType.Filter, iNode)
    End Function
    ''' <summary>
    ''' The backend also returns a second output into lVC. It is discarded here, so only the view
    ''' name reaches the caller through VN.
    ''' </summary>
    Shared Function OpenView(ByRef VN As String) As Boolean
        Dim lVC As String
        Return WADBackend.WADOSDialogues.OpenView(VN, lVC, Common.BExControls.BExWindowController.MainForm)
    End Function
    ''' <summary>
    ''' aTN goes in as the preselected template name and, on True, comes back as the chosen one.
    ''' aMessage receives whatever message the backend dialog sets.
    ''' </summary>
    Shared Function OpenTemplate(ByRef aTN As String, ByRef aMessage As String) As Boolean
        Return WADBackend.WADOSDialogues.OpenTemplate(aTN, aMessage, Common.BExControls.BExWindowController.MainForm)
    End Function
    ''' <summary>
    ''' Three-argument overload used by the "HT" open-dialog branch of F4ServiceParam. Only aTN and
    ''' aMessage are handed to the backend dialog.
    ''' </summary>
    Shared Function OpenTemplate(ByRef aTN As String, ByRef aTText As String, ByRef aMessage As String) As Boolean
        Return WADBackend.WADOSDialogues.OpenTemplate(aTN, aMessage, Common.BExControls.BExWindowController.MainForm)
    End Function
    ''' <summary>
    ''' The backend fills aTN with the technical name and aTText with the text for the Filter type.
    ''' aMessage is not passed to it.
    ''' </summary>
    Shared Function OpenFilter(ByRef aTN As String, ByRef aTText As String, ByRef aMessage As String) As Boolean
        Return WADBackend.WADOSDialogues.OpenSimpleObject(BExObjectType.Filter, aTN, aTText, Common.BExControls.BExWindowController.MainForm)
    End Function
    ''' <summary>
    ''' Value format is "TYPE:NAME". The prefix only chooses which object type the picker starts on,
    ''' and the result is rebuilt from the dialog's selection. For example, "QUERY:ZQ1" opens the
    ''' picker on Query and may return "INFOPROVIDER:IP1" if the user picks an InfoProvider. Because
    ''' the output writes "VIEW" rather than "QUERYVIEW", feeding an output such as "VIEW:V1" back
    ''' in matches no Case and keeps the default QueryView start type.
    ''' </summary>
    Shared Function F4ServiceDataProvider(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String

        Try
            Dim lOSO As BExOpenSaveServices.OSOpenResult

            ' Default start type used when the old value has no colon or its prefix matches none
            ' of the three cases below.
            Dim lTypeString As String = BExObjectConversions.ObjType2ObjTypeString(BExObjectType.QueryView)
            Dim lTechnicalName As String = ""


            ' Split cuts at every colon. More than two parts is traced but the first two are still
            ' used, so "QUERY:A:B" yields type Query and name "A".
            If iOldValue.IndexOf(":") > -1 Then
                Dim lIndex As Integer
                lIndex = iOldValue.IndexOf(":")
                Dim lSplit As String()
                lSplit = iOldValue.Split(":"c)
                If lSplit.Length >= 2 Then
                    If lSplit.Length > 2 Then appl.Log.Trace.Fail("Split Value Length > 2")
                    Dim lS As String = CType(lSplit.GetValue(0), String)
                    Select Case lS
                        Case "INFOPROVIDER"
                            lTypeString = BExObjectConversions.ObjType2ObjTypeString(BExObjectType.InfoProvider)
                        Case "QUERY"
                            lTypeString = BExObjectConversions.ObjType2ObjTypeString(BExObjectType.Query)
                        Case "QUERYVIEW"
                            lTypeString = BExObjectConversions.ObjType2ObjTypeString(BExObjectType.QueryView)
                    End Select
                    lTechnicalName = CType(lSplit.GetValue(1), String)
                Else
                    appl.Log.Trace.Fail("Split Value Length < 2")
                End If
            End If

            ' The connection is checked only after parsing. The returned sentinel "NOT:CONNECTED"
            ' has the same TYPE:NAME shape as a real result, so callers cannot tell it apart by
            ' format alone.
            If Communication.CommunicationFactory.Connected() = False Then
                Return "NOT:CONNECTED"
            End If


            ' The picker offers InfoProvider, Query and QueryView, preselecting the type derived
            ' from the old value's prefix.
            lOSO = WADBackend.WADOSDialogues.OpenObjects(Common.BExControls.BExWindowController.MainForm, New BExObjectType() {BExObjectType.InfoProvider, BExObjectType.Query, BExObjectType.QueryView}, BExObjectConversions.ObjTypeString2ObjectType(lTypeString))
            ' A Nothing result means the dialog was cancelled, so the caller's value is kept
            ' unchanged.
            If lOSO Is Nothing Then
                Return iOldValue
            Else
                ' Both QueryView and PCQV selections are written back with the same "VIEW" prefix.
                If lOSO.SelectedObjectInfo.ObjType = BExObjectType.InfoProvider Then
                    lTypeString = "INFOPROVIDER"
                ElseIf lOSO.SelectedObjectInfo.ObjType = BExObjectType.Query Then
                    lTypeString = "QUERY"
                ElseIf lOSO.SelectedObjectInfo.ObjType = BExObjectType.QueryView Then
                    lTypeString = "VIEW"
                ElseIf lOSO.SelectedObjectInfo.ObjType = BExObjectType.PCQV Then
                    lTypeString = "VIEW"
                Else
                    ' For any other object type this is traced only, and lTypeString keeps the
                    ' value it had from parsing.
                    appl.Log.Trace.Fail("not supported")
                End If
                lTechnicalName = lOSO.SelectedObjectInfo.ObjTechName
                Return lTypeString & ":" & lTechnicalName
            End If

        Catch ex As System.Exception
            ' Every exception, including one from the dialog, is traced and mapped to the
            ' unchanged old value.
            Common.appl.Log.Trace.Exception(ex)
            Return iOldValue
        End Try

    End Function
    ''' <summary>
    ''' Returns the bare technical name with no type prefix. Unlike the data-provider and web-item
    ''' services, this one does not check the connection first.
    ''' </summary>
    Shared Function F4ServiceWebTemplate(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Try
            Dim lOSO As BExOpenSaveServices.OSOpenResult

            lOSO = WADBackend.WADOSDialogues.OpenObject(Common.BExControls.BExWindowController.MainForm, BExObjectType.WebTemplate)
            If lOSO Is Nothing Then
                Return iOldValue
            Else
                Return lOSO.SelectedObjectInfo.ObjTechName
            End If

        Catch ex As System.Exception
            Common.appl.Log.Trace.Exception(ex)
            Return iOldValue
        End Try
    End Function
    ''' <summary>
    ''' Returns "TYPE:NAME", where TYPE is the Type of the library item found in WebLibItemFactory
    ''' rather than a prefix parsed from the old value. The technical name parsed from the old value
    ''' is overwritten by the dialog result.
    ''' </summary>
    Shared Function F4ServiceReusableWebItem(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Try
            Dim lTypeString As String = ""
            Dim lTechnicalName As String = ""
            If iOldValue.IndexOf(":") > -1 Then
                Dim lIndex As Integer
                lIndex = iOldValue.IndexOf(":")
                Dim lSplit As String()

                lSplit = iOldValue.Split(":"c)
                If lSplit.Length >= 2 Then
                    If lSplit.Length > 2 Then appl.Log.Trace.Fail("Split Value Length > 2")

                    lTechnicalName = CType(lSplit.GetValue(1), String)
                Else
                    appl.Log.Trace.Fail("Split Value Length < 2")
                End If
            End If
            If Communication.CommunicationFactory.Connected() = False Then
                Return "NOT:CONNECTED"
            End If
            Dim lOSO As BExOpenSaveServices.OSOpenResult

            ' Opens the picker for reusable web library items over the main window. A Nothing
            ' result means cancel.
            lOSO = WADBackend.WADOSDialogues.OpenObject(Common.BExControls.BExWindowController.MainForm, BExObjectType.WebLibItem)
            If lOSO Is Nothing Then

                Return iOldValue
            End If

            ' FIXING BIX-1170 type of library is dependent on what is opened 
            lTechnicalName = lOSO.SelectedObjectInfo.ObjTechName

            ' A null or empty technical name from the dialog is treated like a cancel and returns
            ' the old value.
            If (lTechnicalName IsNot Nothing) AndAlso (lTechnicalName <> [String].Empty) Then
                ' The item is loaded from the backend only when the factory does not already know
                ' it, and the lookup is then repeated. For example, a first pick of "LIB1"
                ' triggers LoadWebLibItem("LIB1", "S", True), and a second pick of "LIB1" finds it
                ' directly in the factory.
                If WebLibItemFactory.FindWebLibItemByTechName(lTechnicalName) Is Nothing Then
                    WADBackend.WADBackendTemplateServices.LoadWebLibItem(lTechnicalName, "S", True)
                End If

                If WebLibItemFactory.FindWebLibItemByTechName(lTechnicalName) IsNot Nothing Then
                    Return WebLibItemFactory.FindWebLibItemByTechName(lTechnicalName).Type & ":" & lTechnicalName
                End If
                appl.Log.Trace.Fail("Item not in factory")
            Else
                Return iOldValue
            End If

        Catch ex As System.Exception
            Common.appl.Log.Trace.Exception(ex)
            Return iOldValue
        End Try

    End Function
    ''' <summary>
    ''' The dialog owner is always the main window here; iDlg is not used.
    ''' </summary>
    Shared Function F4ServicePlanningFunction(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String

        Try
            Dim lOSO As BExOpenSaveServices.OSOpenResult

            lOSO = WADBackend.WADOSDialogues.OpenObject(Common.BExControls.BExWindowController.MainForm, BExObjectType.PlanningFunction)
            If lOSO Is Nothing Then
                Return iOldValue
            Else
                Return lOSO.SelectedObjectInfo.ObjTechName
            End If

        Catch ex As System.Exception
            Common.appl.Log.Trace.Exception(ex)
            Return iOldValue
        End Try

    End Function
    ''' <summary>
    ''' Uses the caller's form as the dialog owner when one is given, otherwise the main window.
    ''' </summary>
    Shared Function F4ServicePlanningSequence(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String

        Try
            Dim lOSO As BExOpenSaveServices.OSOpenResult
            If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
            lOSO = WADBackend.WADOSDialogues.OpenObject(iDlg, BExObjectType.PlanningSequence)
            If lOSO Is Nothing Then
                Return iOldValue
            Else
                Return lOSO.SelectedObjectInfo.ObjTechName
            End If

        Catch ex As System.Exception
            Common.appl.Log.Trace.Exception(ex)
            Return iOldValue
        End Try

    End Function
    ''' <summary>
    ''' Value format is "PROGRAM:KEY". It is turned into a bi:text element whose program and key
    ''' attributes carry the two parts, passed to the text dialog, then parsed again and read back.
    ''' For example, "R1:K1" builds program="R1" key="K1" and, if the dialog leaves it unchanged,
    ''' returns "R1:K1". A value without a colon starts the dialog with both attributes empty.
    ''' </summary>
    Shared Function F4ServiceDescription(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Try
            Dim lXML As BExXMLServices.BExXMLDoc
            Dim lXMLIn As String
            Dim lRCIn As String = ""
            Dim lKeyIn As String = ""

            If iOldValue.IndexOf(":") > -1 Then
                Dim lIndex As Integer
                lIndex = iOldValue.IndexOf(":")
                Dim lSplit As String()
                lSplit = iOldValue.Split(":"c)
                If lSplit.Length >= 2 Then
                    If lSplit.Length > 2 Then appl.Log.Trace.Fail("Split Value Length > 2")
                    lRCIn = CType(lSplit.GetValue(0), String)
                    lKeyIn = CType(lSplit.GetValue(1), String)
                Else
                    appl.Log.Trace.Fail("Split Value Length < 2")
                End If
            End If
            ' The two parts are concatenated straight into the attribute values of the element
            ' string.
            lXMLIn = "<bi:text xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" program=""" + lRCIn + """ key=""" + lKeyIn + """></bi:text>"
            If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
            ' A False result from the text dialog means cancel, and the old value is returned
            ' before any parsing.
            If WADdlgBIText.Run(Nothing, lXMLIn, iDlg, True) = False Then Return iOldValue
            lXML = New Common.BExXMLServices.BExXMLDoc
            ' Each failure below returns its own two-part code, "EXCEPTION:000", "NOTHING:000" or
            ' "NOTHING:001", so the result keeps the PROGRAM:KEY shape even on error.
            Try
                lXML.LoadXml(lXMLIn)
            Catch ex As Exception
                appl.Log.Debug.Fail("NOXML")
                Return "EXCEPTION:000"
            End Try

            If lXML Is Nothing Then
                appl.Log.Debug.Fail("NOXML")
                Return "NOTHING:000"
            End If

            If lXML.FirstChild Is Nothing Then
                appl.Log.Debug.Fail("NOXML")
                Return "NOTHING:001"
            End If
            Dim lE As XmlElement
            lE = CType(lXML.FirstChild, XmlElement)
            ' A missing attribute becomes an empty part. For example, only key "K1" present gives
            ' ":K1".
            If lE.HasAttribute("program") Then
                lRCIn = lE.GetAttribute("program")
            Else
                appl.Log.Debug.Fail("Attribute program does not exist")
                lRCIn = ""
            End If
            If lE.HasAttribute("key") Then
                lKeyIn = lE.GetAttribute("key")
            Else
                appl.Log.Debug.Fail("Attribute key does not exist")
                lKeyIn = ""
            End If
            Return lRCIn & ":" & lKeyIn

        Catch ex As System.Exception
            Common.appl.Log.Trace.Exception(ex)
            Return iOldValue
        End Try
    End Function

    ''' <summary>
    ''' Value format is "TYPE:VALUE:FALLBACK". TYPE and VALUE seed a synthetic data provider, and
    ''' the selection dialog shows the characteristics offered for it. OK returns the chosen value;
    ''' cancel returns the third part. For example, "QUERY:ZQ1:OLD" returns "OLD" on cancel. With
    ''' only two parts, all three locals stay empty, so cancel returns "". A value with no colon
    ''' returns unchanged before any dialog.
    ''' </summary>
    Shared Function F4ServiceCharacteristic(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Dim lParam As Communication.RRXWS.RSWEBPUB_T_PARAMETER

        Dim lType As String = ""
        Dim lValue As String = ""
        Dim lignoreValue As String = ""

        Dim lF4KnownValues As WADServices.WADKeyValueSet
        Dim lF4Parameter As String
        Dim lF4NewQueryContext As Communication.RRXWS.RSWEBPUB_T_ATR_F4
        Dim lF4ValueServiceMDParam As Communication.RRXWS.RSZWMD_X_ITEMPARAM
        Dim lF4ValueServicePName As String
        Dim lSCF4 As WADdlgValueHelpSelect
        Dim lF4Dialogresult As System.Windows.Forms.DialogResult
        Dim lThisXML As Common.BExXMLServices.BExXMLDoc
        Dim lOtherXML As Common.BExXMLServices.BExXMLDoc

        If iOldValue.IndexOf(":") > -1 Then
            Dim lIndex As Integer
            lIndex = iOldValue.IndexOf(":")
            Dim lSplit As String()
            lSplit = iOldValue.Split(":"c)

            If lSplit.Length >= 3 Then
                If lSplit.Length > 3 Then appl.Log.Trace.Fail("Split Value Length > 3")

                lType = CType(lSplit.GetValue(0), String)
                lValue = CType(lSplit.GetValue(1), String)
                lignoreValue = CType(lSplit.GetValue(2), String)
            Else
                appl.Log.Trace.Fail("Split Value Length < 2")
            End If
        Else
            appl.Log.Trace.Fail("no op")
            Return iOldValue
        End If
        ' Name of the key-value set that receives the value-help results.
        lF4ValueServicePName = "CHARACTERISTIC"

        ' Request parameter table with one row, ATR_NAME = CHARACTERISTIC, telling the value-help
        ' provider which attribute is asked for.
        lParam = New Communication.RRXWS.RSWEBPUB_T_PARAMETER
        Dim lTP As Communication.RRXWS.RSWEBPUB_S_PARAMETER = CType(lParam.CreateNewRow, Communication.RRXWS.RSWEBPUB_S_PARAMETER)

        lTP.PARAMETER = "ATR_NAME"
        lTP.VALUE = "CHARACTERISTIC"
        lParam.Add(lTP)

        ' Metadata describing the CHARACTERISTIC parameter of a DROPDOWN_ITEM as a technical-name
        ' attribute with F4 help. The provider uses it to decide what help to compute.
        lF4ValueServiceMDParam = New Communication.RRXWS.RSZWMD_X_ITEMPARAM
        lF4ValueServiceMDParam.MDITEMNAME = "DROPDOWN_ITEM"
        lF4ValueServiceMDParam.GROUPNAME = "ITE"
        lF4ValueServiceMDParam.NAMESPACEPREFIX = "BI"
        lF4ValueServiceMDParam.PARAMNAME = "CHARACTERISTIC"
        lF4ValueServiceMDParam.PARAMTYPE = "TECHNAME"
        lF4ValueServiceMDParam.PARAMCAT = "AT"
        lF4ValueServiceMDParam.F4TYPE = "F4"

        lThisXML = New Common.BExXMLServices.BExXMLDoc
        Try
            ' Builds a data provider named "DP" whose INITIAL_STATE choice is TYPE, with a nested
            ' param of that name holding VALUE. A load failure is only traced, and the document is
            ' still passed on in whatever state it is in.
            lThisXML.LoadXml("<bi:bisp " & BINamespaceManager.standardnmsdeclaration & " >" &
                            "<bi:data_provider name=""DP"" type=""QUERY_VIEW_DATA_PROVIDER"" >" &
                            "<bi:param name=""INITIAL_STATE"" type=""CHOICE"" value=""" & lType & """>" &
                            "<bi:param name=""" & lType & """ value=""" & lValue & """ text=""Type"" />" &
                            "</bi:param>" &
                            "</bi:data_provider>" &
                            "</bi:bisp>")
        Catch ex As Exception
            appl.Log.Trace.Exception(ex)
        End Try


        lOtherXML = New Common.BExXMLServices.BExXMLDoc
        Try
            ' Dropdown item "DI" bound through DATA_PROVIDER_REF to "DP", the name used in the
            ' data provider document above, so the provider can resolve the binding.
            lOtherXML.LoadXml("<bi:item " & BINamespaceManager.standardnmsdeclaration & " type=""DROPDOWN_ITEM"" name=""DI"" >" &
                            "<bi:param name=""DATA_BINDING_TYPE"" type=""CHOICE"" value=""CHARACTERISTIC_SELECTION"">" &
                            "<bi:param name=""CHARACTERISTIC_SELECTION"" type=""COMPOSITE"">" &
                            "<bi:param name=""DATA_PROVIDER_REF"" value=""DP"" />" &
                            "</bi:param>" &
                            "</bi:param>" &
                            "</bi:item>")
        Catch ex As Exception
            appl.Log.Trace.Exception(ex)
        End Try

        ' Slash-separated path of the requested parameter inside the item XML. It follows the
        ' DATA_BINDING_TYPE / CHARACTERISTIC_SELECTION nesting built in lOtherXML.
        lF4Parameter = "DATA_BINDING_TYPE/CHARACTERISTIC_SELECTION/CHARACTERISTIC"
        lF4NewQueryContext = New Communication.RRXWS.RSWEBPUB_T_ATR_F4

        lF4KnownValues = New WADServices.WADKeyValueSet(lF4ValueServicePName)

        ' The provider's result replaces the empty set created just above.
        lF4KnownValues = WADServices.WADF4HelpProvider.GetValueHelps(lParam, lF4ValueServiceMDParam, lThisXML, lOtherXML, lF4Parameter, lF4NewQueryContext, lF4KnownValues)

        lSCF4 = New WADdlgValueHelpSelect
        ' Makes the dialog list the precomputed values instead of running its own lookup.
        lSCF4.PredefinedResultSet = lF4KnownValues
        lSCF4.UsePredefinedResultSet = True

        If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
        lF4Dialogresult = WADDialogStarter.ShowDialog(lSCF4, iDlg)

        If lF4Dialogresult = System.Windows.Forms.DialogResult.OK Then
            Return lSCF4.OutputValue
        End If


        Return lignoreValue
    End Function
    ''' <summary>
    ''' iOldValue is HTML-encoded bi:item XML. It is decoded, wrapped in a fragment root, edited in
    ''' the item maintenance dialog, cleansed, and re-encoded. Large data is taken out before the
    ''' dialog and put back afterwards. Any rejected input, cancel or exception returns the old
    ''' value.
    ''' </summary>
    Shared Function F4DialogReturnItemProperty(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Dim lVisited As Boolean
        Try
            Dim lAFBIXString As String = Common.EscapingServices.HTMLDecode(iOldValue)
            ' When the namespace declaration is missing it is added to every "<bi:item"
            ' occurrence, nested items included, so the fragment can be parsed with the bi prefix.
            ' It is removed again before returning.
            If lAFBIXString.IndexOf("xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""") = -1 Then
                lAFBIXString = lAFBIXString.Replace("<bi:item", "<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""")
            End If
            Dim lBiXMLDoc As Xml.XmlDocument
            Dim lXMLRoot As Xml.XmlElement
            lVisited = True
            Dim lNewXMLDoc As BExXMLServices.BExXMLDoc, lAnchorTag As Xml.XmlElement, lClipElement As Xml.XmlElement
            ' A string that is not a BI XML subtree is returned untouched, before any parsing.
            If WADServices.WADsBIXDoc.isBIXMLSubTree(lAFBIXString) = False Then Return iOldValue
            lNewXMLDoc = New BExXMLServices.BExXMLDoc
            Try
                lNewXMLDoc.LoadXml(lAFBIXString)
            Catch ex As System.Exception
                Log.Debug.Exception(ex)
                Return iOldValue
            End Try
            ' Large data is taken out before the fragment is built. It is put back on the edited
            ' copy further down.
            WADsLargeData.extractLargeData(lNewXMLDoc)

            ' Nothing from the fragment builder means the item could not be wrapped, so the old
            ' value is kept.
            lBiXMLDoc = WADServices.WADsBIXDoc.MakeBIXMLFragmentRootXMLDocument(lNewXMLDoc.OuterXml())
            If lBiXMLDoc Is Nothing Then Return iOldValue


            ' all further steps run on lBiXMLDoc which is the BIXML with root "fragment" including children
            lBiXMLDoc = WADServices.WADsBIXDoc.Canonize(lBiXMLDoc)


            log.Debug.Assert(lBiXMLDoc.DocumentElement.LocalName = "fragment", "No information provided")
            log.Debug.Assert(lBiXMLDoc.DocumentElement.FirstChild IsNot Nothing, "No information provided")

            lXMLRoot = lBiXMLDoc.DocumentElement

            ' ImportNode makes a deep copy into a fresh document, so the dialog and the cleanse
            ' work on that copy and not on lBiXMLDoc.
            Dim localDoc As New XmlDocument
            Dim newNode As XmlNode = localDoc.ImportNode(lXMLRoot, True)

            log.Debug.Assert(newNode.NodeType = XmlNodeType.Element, "No information provided")

            lAnchorTag = CType(newNode, XmlElement)
            log.Debug.Assert(lAnchorTag.FirstChild.NodeType = XmlNodeType.Element, "No information provided")
            lClipElement = CType(lAnchorTag.FirstChild, XmlElement)

            ' Only "item" is edited. For "command", "data_provider" and any other name, the case
            ' is traced and processing continues, so the cleansed, re-encoded input is returned
            ' without a dialog.
            Select Case lClipElement.LocalName
                Case "item"
                    ' Cancelling the maintenance dialog returns the old value, and none of the
                    ' following steps run.
                    If WADdlgMaintainMItem.MaintainItem(lAnchorTag, lClipElement, Nothing) = False Then Return iOldValue
                Case "command"
                    log.Trace.Fail("NI")
                Case "data_provider"
                    log.Trace.Fail("NI")
                Case Else
                    log.Trace.Fail("Funny local name! " + lClipElement.LocalName)
            End Select

            ' Cleanses the first child of the anchor, which is the item that was possibly just
            ' edited.
            WADServices.WADsPrepareParameterSet.CleanseParameterSet(CType(lAnchorTag.FirstChild, XmlElement))

            Dim lAnchorItemXML As BExXMLServices.BExXMLDoc
            lAnchorItemXML = New BExXMLServices.BExXMLDoc
            ' The edited item is loaded into its own document, so large data is injected into it
            ' and its outer XML becomes the result.
            lAnchorItemXML.LoadXml(lAnchorTag.FirstChild.OuterXml())

            WADsLargeData.injectLargeData(lAnchorItemXML)


            lAFBIXString = lAnchorItemXML.OuterXml()

            ' Removes the namespace declaration, matching the one added at the start, so the
            ' result has the same shape as the stored input.
            lAFBIXString = WADServices.WADsBIXDoc.StripBINSPDeclaration(lAFBIXString)

            ' Encoding mirrors the HTMLDecode at the start, so the caller receives the same
            ' encoded form it passed in.
            lAFBIXString = Common.EscapingServices.HTMLEncode(lAFBIXString)
            Return lAFBIXString
        Catch ex As System.Exception
            Log.Trace.Exception(ex)
            Return iOldValue
        End Try
    End Function

    ''' <summary>
    ''' Function that handles F4-Type Service Call DialogReturnItemPropertyChild
    '''  Add XML information into given parent item,
    '''  This dialog only support the limited ICF dialog for item pattern
    '''  Because of this, the "command" tag is removed 
    ''' </summary>
    Shared Function F4DialogReturnItemPropertyChild(ByVal iOldValue As String, ByVal iDlg As System.Windows.Forms.Form) As String

        ' Unlike F4DialogReturnItemProperty, the input here is not HTML-encoded. It is a
        ' bi:patternparam element, which is mapped to a bi:item, edited, and mapped back.
        Dim lVisited As Boolean
        Try
            Dim lAFBIXString As String = iOldValue

            ' Renames the root opening tag. For example, "<bi:patternparam name=""X"">" becomes
            ' "<bi:item name=""X"">". Input with another start is traced but still processed.
            If lAFBIXString.StartsWith("<bi:patternparam") Then
                lAFBIXString = "<bi:item" & lAFBIXString.Substring("<bi:patternparam".Length)
            Else
                appl.Log.Trace.Fail("not allowed input")
            End If
            ' Renames the closing tag. A self-closing root needs no change, and any other ending
            ' is traced and passed on.
            If lAFBIXString.EndsWith("</bi:patternparam>") Then
                lAFBIXString = lAFBIXString.Substring(0, lAFBIXString.Length - "</bi:patternparam>".Length) + "</bi:item>"
            ElseIf lAFBIXString.EndsWith("/>") Then
                ' ok
            Else
                appl.Log.Trace.Fail("not allowed input")
            End If

            ' Runs after the root has been renamed, so it only turns the remaining patternparam
            ' children into ordinary bi:param elements.
            lAFBIXString = lAFBIXString.Replace("bi:patternparam", "bi:param")

            ' Adds the namespace declaration to "<bi:item" when it is missing, so the element can
            ' be loaded with the bi prefix.
            If lAFBIXString.IndexOf("xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""") = -1 Then
                lAFBIXString = lAFBIXString.Replace("<bi:item", "<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""")
            End If
            Dim lBiXMLDoc As Xml.XmlDocument
            Dim lXMLRoot As Xml.XmlElement
            lVisited = True
            Dim lNewXMLDoc As BExXMLServices.BExXMLDoc, lAnchorTag As Xml.XmlElement, lClipElement As Xml.XmlElement
            If WADServices.WADsBIXDoc.isBIXMLSubTree(lAFBIXString) = False Then Return iOldValue
            lNewXMLDoc = New BExXMLServices.BExXMLDoc
            Try
                lNewXMLDoc.LoadXml(lAFBIXString)
            Catch ex As System.Exception
                Log.Debug.Exception(ex)
                Return iOldValue
            End Try
            ' Large data is taken out here and injected again after the dialog and the alignments.
            WADsLargeData.extractLargeData(lNewXMLDoc)

            lBiXMLDoc = WADServices.WADsBIXDoc.MakeBIXMLFragmentRootXMLDocument(lNewXMLDoc.OuterXml())
            If lBiXMLDoc Is Nothing Then Return iOldValue


            ' all further steps run on lBiXMLDoc which is the BIXML with root "fragment" including children
            lBiXMLDoc = WADServices.WADsBIXDoc.Canonize(lBiXMLDoc)


            log.Debug.Assert(lBiXMLDoc.DocumentElement.LocalName = "fragment", "No information provided")
            log.Debug.Assert(lBiXMLDoc.DocumentElement.FirstChild IsNot Nothing, "No information provided")

            lXMLRoot = lBiXMLDoc.DocumentElement

            Dim localDoc As New XmlDocument
            Dim newNode As XmlNode = localDoc.ImportNode(lXMLRoot, True)

            log.Debug.Assert(newNode.NodeType = XmlNodeType.Element, "No information provided")

            lAnchorTag = CType(newNode, XmlElement)
            log.Debug.Assert(lAnchorTag.FirstChild.NodeType = XmlNodeType.Element, "No information provided")
            lClipElement = CType(lAnchorTag.FirstChild, XmlElement)


            ' Only "item" runs the maintenance dialog. Other names are traced and the unedited
            ' item continues through cleansing and conversion.
            Select Case lClipElement.LocalName
                Case "item"
                    If WADdlgMaintainMItem.MaintainItem(lAnchorTag, lClipElement, Nothing) = False Then Return iOldValue
                Case "command"
                    log.Trace.Fail("NI")
                Case "data_provider"
                    log.Trace.Fail("NI")
                Case Else
                    log.Trace.Fail("Funny local name! " + lClipElement.LocalName)
            End Select

            WADServices.WADsPrepareParameterSet.CleanseParameterSet(CType(lAnchorTag.FirstChild, XmlElement))

            Dim lAnchorItemXML As BExXMLServices.BExXMLDoc

            lAnchorItemXML = New BExXMLServices.BExXMLDoc
            lAnchorItemXML.LoadXml(lAnchorTag.FirstChild.OuterXml())

            ' Standard alignments are applied only in this pattern variant, on the reloaded item
            ' before large data is injected back.
            WADServices.WADcBIxDocMetadataAwareServices.StandardAlignments(lAnchorItemXML)

            WADsLargeData.injectLargeData(lAnchorItemXML)

            ' ignore command tags for pattern wizard 
            Dim lListOfQNodes As XmlNodeList = lAnchorItemXML.SelectNodes("//bi:command", BINamespaceManager.xmlnsmgr)
            If lListOfQNodes.Count > 0 Then
                Message.Warning(WADR3Text.WADText("X61", "Pattern Wizard"), WADR3Text.WADText("X62", "Defining of commands in Pattern Wizard is not supported") + ". " + WADR3Text.WADText("X63", "All command definitions will be removed") + "." & vbCrLf _
                    & WADR3Text.WADText("X64", "Use the full mode for defining Web Templates with commands") + ".")
                Dim lQNode As XmlNode
                For Each lQNode In lListOfQNodes
                    lQNode.ParentNode.RemoveChild(lQNode)
                Next
            End If



            ' The namespace declaration is not stripped here, unlike the non-pattern variant.
            lAFBIXString = lAnchorItemXML.OuterXml()

            ' Maps back to the pattern form: both bi:param and bi:item tags become
            ' bi:patternparam. For example, "<bi:item><bi:param/></bi:item>" becomes
            ' "<bi:patternparam><bi:patternparam/></bi:patternparam>".
            lAFBIXString = lAFBIXString.Replace("bi:param", "bi:patternparam")
            lAFBIXString = lAFBIXString.Replace("bi:item", "bi:patternparam")

            Return lAFBIXString


        Catch ex As System.Exception
            log.Trace.Exception(ex)
            Return iOldValue
        End Try
    End Function
    ''' <summary>
    ''' iOld(0) holds the query name and iOld(1) the cube name. On success a new two-element array
    ''' is returned; on cancel the original array object is returned.
    ''' </summary>
    Shared Function F4ServiceQueryAndCube(ByVal iOld() As Object, ByVal iDlg As System.Windows.Forms.Form) As Object()
        Dim lQN As String
        Dim lCN As String
        lQN = CStr(iOld(0))
        lCN = CStr(iOld(1))
        If OpenQuery(lQN, lCN) Then
            Dim lRV(1) As Object
            lRV(0) = lQN
            lRV(1) = lCN
            Return lRV
        Else
            Return iOld
        End If
    End Function
    ''' <summary>
    ''' Returns the picked view name, or the old value on cancel.
    ''' </summary>
    Shared Function F4ServiceQueryView(ByVal iOldQV As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Dim lQV As String
        lQV = iOldQV
        If OpenView(lQV) Then
            Return lQV
        Else
            Return iOldQV
        End If
    End Function
    ''' <summary>
    ''' iOld(0) must be an XmlDocument and iOld(1) an XmlElement. After a successful command
    ''' sequence dialog the result is {True, element}.
    ''' </summary>
    Shared Function F4ServiceCommand(ByVal iOld() As Object, ByVal iDlg As System.Windows.Forms.Form) As Object()
        Dim lXML As Xml.XmlDocument
        Dim lClip As XmlElement
        lXML = CType(iOld(0), Xml.XmlDocument)
        lClip = CType(iOld(1), Xml.XmlElement)

        If iDlg Is Nothing Then iDlg = BExControls.BExWindowController.MainForm
        If WADdlgCommandSequence.RunWithDoc(lXML, lClip, iDlg) Then
            Dim lRV(1) As Object
            lRV(0) = True
            lRV(1) = lClip
            Return lRV
        End If
    End Function
    ''' <summary>
    ''' The value is parsed and its root imported into the current template's BIXML document, so the
    ''' command dialog edits a node owned by that document. ImportNode does not insert the node into
    ''' the tree. Returns the edited element's outer XML, or Nothing when the value is not XML or
    ''' the dialog is cancelled.
    ''' </summary>
    Shared Function F4ServiceCommandAttribute(ByVal iValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Dim lClip As XmlElement
        Dim lThisXML As BExXMLServices.BExXMLDoc, lOtherXML As BExXMLServices.BExXMLDoc
        Dim lWT As WebTemplate = WebTemplateFactory.CurTemplate
        lOtherXML = lWT.CurrentBIXML
        lThisXML = New BExXMLServices.BExXMLDoc
        Try
            lThisXML.LoadXml(iValue)
        Catch ex As System.Exception
            appl.Log.Debug.Fail("NOXML")
            Return Nothing
        End Try


        lClip = CType(lOtherXML.ImportNode(lThisXML.DocumentElement, True), Xml.XmlElement)

        If iDlg Is Nothing Then iDlg = BExControls.BExWindowController.MainForm
        ' Only Cancel is treated as no change. Any other result returns the element as the dialog
        ' left it.
        If WADdlgCommandSequence.Run(lClip, iDlg, Nothing) = WADdlgCommandSequence.EnumCommandEditResult.Cancel Then
            Return Nothing
        End If
        Return lClip.OuterXml
    End Function
    ''' <summary>
    ''' Parses the value only to check it is XML, then runs the text dialog against the current
    ''' template document. Returns iValue on success, and Nothing on parse failure or cancel.
    ''' </summary>
    Shared Function F4ServiceTextAttribute(ByVal iValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Dim lClip As XmlElement
        Dim lThisXML As BExXMLServices.BExXMLDoc, lOtherXML As BExXMLServices.BExXMLDoc
        Dim lWT As WebTemplate = WebTemplateFactory.CurTemplate
        lOtherXML = lWT.CurrentBIXML
        lThisXML = New BExXMLServices.BExXMLDoc
        Try
            lThisXML.LoadXml(iValue)
        Catch ex As System.Exception
            appl.Log.Debug.Fail("NOXML")
            Return Nothing
        End Try


        lClip = CType(lOtherXML.ImportNode(lThisXML.DocumentElement, True), Xml.XmlElement)

        If iDlg Is Nothing Then iDlg = BExControls.BExWindowController.MainForm
        If WADdlgBIText.Run(lOtherXML, iValue, iDlg, False) = False Then Return Nothing
        Return iValue
    End Function
    ''' <summary>
    ''' The parse only checks that the value is XML. The text is edited as a plain string in the XML
    ''' edit dialog, and cancel returns String.Empty, unlike the Nothing returned by the two
    ''' services above.
    ''' </summary>
    Shared Function F4ServiceXMLAttribute(ByVal iValue As String, ByVal iDlg As System.Windows.Forms.Form) As String
        Dim lClip As XmlElement
        Dim lThisXML As BExXMLServices.BExXMLDoc, lOtherXML As BExXMLServices.BExXMLDoc
        Dim lWT As WebTemplate = WebTemplateFactory.CurTemplate
        lOtherXML = lWT.CurrentBIXML
        lThisXML = New BExXMLServices.BExXMLDoc
        Try
            lThisXML.LoadXml(iValue)
        Catch ex As System.Exception
            appl.Log.Debug.Fail("NOXML")
            Return Nothing
        End Try


        lClip = CType(lOtherXML.ImportNode(lThisXML.DocumentElement, True), Xml.XmlElement)

        If iDlg Is Nothing Then iDlg = BExControls.BExWindowController.MainForm
        Dim lSC As New WADdlgEditXML
        lSC.TheText = iValue
        If WADDialogStarter.ShowDialog(lSC, iDlg) <> System.Windows.Forms.DialogResult.OK Then
            Return String.Empty
        End If
        Return lSC.TheText

    End Function
    ''' <summary>
    ''' Reads the element's type attribute and checks it against sCUSTOM_DIALOG_ITEMS.
    ''' </summary>
    Shared Function isCustomDialogItem(ByVal iMItemTAg As XmlElement) As Boolean
        Return isCustomDialogItem(iMItemTAg.GetAttribute("type"))
    End Function
    ''' <summary>
    ''' Exact, case-sensitive match. For example, "CHART_ITEM" gives True and "chart_item" gives
    ''' False.
    ''' </summary>
    Shared Function isCustomDialogItem(ByVal iTypeName As String) As Boolean
        Return Array.IndexOf(sCUSTOM_DIALOG_ITEMS, iTypeName) > -1
    End Function


    ' * ICF Development Manager Hosted Application Support Interfaces *
    Public Shared IChart As IWADHostedForm = chartcontrolhost.WADChartControlHost.obtainInterface()

    ''' <summary>
    ''' Hosted map editor interface, obtained once when the shared fields of this class initialise.
    ''' </summary>
    Public Shared IMap As IWADHostedForm = mapcontrolhost.WADHostFactory.obtainInterface()

    ''' <summary>
    ''' Hosted report editor interface, used by CallCustomItemDialog for REPORT_ITEM.
    ''' </summary>
    Public Shared IRID As IWADHostedForm = rdcontrolhost.WADHostFactory.obtainInterface()

    ''' <summary>
    ''' Dispatches on the item's type attribute to the matching hosted editor, passing the element
    ''' found by getBIPreviousElement for the item. Returns True only when the editor reports
    ''' ItemModified. The map case is disabled, and any other type ends the Select and returns
    ''' False.
    ''' </summary>
    Shared Function CallCustomItemDialog(ByVal iMItemTag As Xml.XmlElement, iDlg As System.Windows.Forms.Form) As Boolean
        log.Debug.Assert(iMItemTag IsNot Nothing)
        Dim lPreviousTag As XmlElement
        Dim lItemType As String
        lPreviousTag = WADPreviousNodeServices.getBIPreviousElement(iMItemTag)
        lItemType = iMItemTag.GetAttribute("type")
        Select Case lItemType
            Case "CHART_ITEM"
                Return IChart.MaintainItem(iMItemTag, lPreviousTag, IHostServiceProvider) = IWADHostedForm.EnumMaintainItemRc.ItemModified
            Case "MAP_ITEM"
                log.Debug.Fail("Map Editor is not enabled")
                Return False
            Case "REPORT_ITEM"
                Return IRID.MaintainItem(iMItemTag, lPreviousTag, IHostServiceProvider) = IWADHostedForm.EnumMaintainItemRc.ItemModified
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Host services object passed to every hosted MaintainItem call in this class. It is a shared
    ''' field initialised with the others.
    ''' </summary>
    Public Shared IHostServiceProvider As IWADHostServicesProvider = New WADHostServiceProviderImpl()

    ''' <summary>
    ''' iOld(0) selects the mode, "F4:PARAMINSTANCE" or "F4:PARAM", and iOld(2) carries the
    ''' parameter instance or element. The shape of the result array depends on the path: {instance,
    ''' node}, {instance, outer XML}, {True, Nothing}, {True, element, node} or {element, outer
    ''' XML}. Nothing means cancel or no handled case.
    ''' </summary>
    Shared Function F4ServiceParam(ByVal iOld() As Object, ByVal iDlg As System.Windows.Forms.Form) As Object()
        Dim lType As String = CType(iOld(0), String)

        If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm

        ' TryCast yields Nothing when iOld(2) is not a parameter instance, as in the F4:PARAM mode
        ' where it holds an XmlElement.
        Dim lPI As WADServices.WADcParameterInstance = TryCast(iOld(2), WADServices.WADcParameterInstance)
        If lType = "F4:PARAMINSTANCE" Then
            Dim lMDPARAM As WADServices.WADcMDParam = lPI.MDParam
            Dim lF4Type As String = lMDPARAM.F4TYPE
            ' A provided overwrite replaces the metadata F4 type. For example, metadata "F4" with
            ' an overwrite of "CC" takes the chart branch.
            Dim lOverwrite As String = WADServices.WADF4HelpProvider.GetF4TypeOverwriteIfProvided(lPI)
            If lOverwrite IsNot Nothing Then
                lF4Type = lOverwrite
            End If
            Dim lPINode As Xml.XmlElement
            Dim lContextType As String
            lPINode = lPI.ContextNode()
            ' The context node's type attribute decides, together with the instance, whether the
            ' selector handles this parameter.
            lContextType = lPINode.GetAttribute("type")


            ' Reset before each selector call so that a flag left set by an earlier call cannot
            ' send this call to the classic value help below.
            WADServices.WADF4HelpProvider.EnforceStructureCall = False

            ' Every path inside the selector branch returns, so once the selector is used, neither
            ' the open-dialog nor the F4-type handling runs.
            If WADServices.WADSelectorIntegration.IsSelectorTriggerParameter(lContextType, lPI) AndAlso WADServices.WADSelectorIntegration.IsSelectorContextProvided(lPI) = True Then
                Dim oldValue As String = Nothing
                Dim lSCX As Selector.API.SelContext = WADSelectorHost.MapParameterTreeToSelectorContext(lPI, oldValue)
                Dim selResult As Selector.API.ISelFullSelectedValues = Nothing
                If lSCX IsNot Nothing Then
                    ' oldValue starts as Nothing, so the second call is reached only if the
                    ' mapping call assigned it.
                    If oldValue Is Nothing Then
                        selResult = WADSelectorHost.CallSelectorForContext(lSCX, WADServices.WADF4HelpProvider.EnforceStructureCall, Nothing)
                    Else
                        selResult = WADSelectorHost.CallSelectorForContext(lSCX, WADServices.WADF4HelpProvider.EnforceStructureCall, oldValue)
                    End If

                    ' The flag is read after the selector call. When it is set, the classic
                    ' value-help dialog is shown instead of using the selector result, and on
                    ' success the property grid is refreshed.
                    If WADServices.WADF4HelpProvider.EnforceStructureCall() Then
                        If WADdlgValueHelpSelect.PickValueHelp(lPI) Then
                            Dim lPINodeX As Xml.XmlElement
                            lPINodeX = lPI.ContextNode()
                            RunUpdateOfFullPropertyGridAndParentDialog(lPINodeX)
                            Dim lLRV(1) As Object
                            lLRV(0) = lPI
                            lLRV(1) = lPI.Node
                            Return lLRV
                        Else
                            Return Nothing
                        End If
                    ElseIf selResult Is Nothing Then
                        Return Nothing
                    Else
                        ' The mapped string is stored as both value and text of the instance.
                        Dim lNN As String = WADSelectorHost.MapSelectorResultToParameterValue(selResult, lPI)
                        lPI.setValue(lNN, lNN)
                        Dim lLRV(1) As Object
                        lLRV(0) = lPI
                        lLRV(1) = lPI.Node.OuterXml
                        Return lLRV
                    End If
                Else
                    log.Debug.Fail("No Selector Context returned, can not call it.")
                    Return Nothing
                End If
            End If
            ' Open-dialog metadata is handled before any F4 type. Every branch returns except a
            ' cancelled "HT", which drops to the Return Nothing after the Select.
            If lMDPARAM.IsOpenDialog() Then
                ' Each open-dialog type maps to a picker. On success, VW and SO return {instance,
                ' outer XML}, and HT stores the template name with the text from OpenTemplate.
                Select Case lMDPARAM.OD_Type()
                    Case "VW"
                        Dim lCurVal As String = lPI.Value
                        If OpenView(lPI) Then
                            Dim lLRV(1) As Object
                            lLRV(0) = lPI
                            lLRV(1) = lPI.Node.OuterXml
                            Return lLRV
                        Else : Return Nothing
                        End If
                    Case "HT"
                        Dim lCurVal As String = lPI.Value
                        Dim lC1 As String
                        Dim lC2 As String
                        If OpenTemplate(lCurVal, lC1, lC2) Then
                            lPI.setValue(lCurVal, lC1)
                            Dim lLRV(1) As Object
                            lLRV(0) = lPI
                            lLRV(1) = lPI.Node.OuterXml
                            Return lLRV
                        End If
                    Case "SO"
                        Dim lCurVal As String = lPI.Value
                        If OpenFilter(lPI) Then
                            Dim lLRV(1) As Object
                            lLRV(0) = lPI
                            lLRV(1) = lPI.Node.OuterXml
                            Return lLRV
                        Else : Return Nothing
                        End If
                    ' These codes, and any unknown code under Case Else, go through OpenSimple,
                    ' which converts the code with String2ObjType and returns Nothing when the
                    ' conversion throws.
                    Case "QU", "IL", "IT", "MA", "ERPT"
                        Return OpenSimple(lMDPARAM.OD_Type(), lPI)
                    Case "PLSE"
                        Return OpenPlanningFunction(lPI)
                    Case "PLSQ"
                        Return OpenPlanningSequence(lPI)
                    Case Else
                        Return OpenSimple(lMDPARAM.OD_Type(), lPI)

                End Select

                Return Nothing

            End If
            ' Cases that finish without returning (MC, or ET and FN when the node's document is
            ' not a BExXMLDoc) fall through to the parameter-type Select below.
            Select Case lF4Type
                Case "F4"
                    ' On success the context node is refreshed in the property grid and the parent
                    ' dialog, and the instance and its node are returned.
                    If WADdlgValueHelpSelect.PickValueHelp(lPI) Then
                        Dim lPINodeX As Xml.XmlElement
                        lPINodeX = lPI.ContextNode()
                        RunUpdateOfFullPropertyGridAndParentDialog(lPINodeX)
                        Dim lLRV(1) As Object
                        lLRV(0) = lPI
                        lLRV(1) = lPI.Node
                        Return lLRV
                    Else
                        Return Nothing
                    End If
                ' Edits the value XML against the chart-mapping namespace, the metadata schema and
                ' the sample. The instance and node are returned whether or not the user
                ' confirmed, and the value is stored only on OK.
                Case "CD"

                    Dim lXSDSrc As String
                    Dim lSmplXML As String
                    Dim lC As String
                    If lPI.hasValue Then
                        lC = lPI.ValueXML
                    End If
                    lXSDSrc = lPI.MDParam.XSDSource()
                    lSmplXML = lPI.MDParam.SampleXML()

                    If WADdlgEditXML.EditXML(lC, "cm", "http://bi.sap.com/2005/01/bi/wad/chart/mapping", lXSDSrc, lSmplXML) = Windows.Forms.DialogResult.OK Then
                        lPI.SetValueXML(lC)
                    End If
                    Dim lLRV(1) As Object
                    lLRV(0) = lPI
                    lLRV(1) = lPI.Node
                    Return lLRV
                ' Opens the hosted chart editor on the context node. Only an ItemModified result
                ' reattaches the instance, adds the marker attribute and refreshes the grid, but
                ' the result array is returned in either case.
                Case "CC"

                    Dim lCN As Xml.XmlElement = lPI.ContextNode
                    log.Debug.Assert(lCN IsNot Nothing)

                    Dim lPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lCN)

                    Dim lMIRC As IWADHostedForm.EnumMaintainItemRc = IChart.MaintainItem(lCN, lPrevious, IHostServiceProvider)
                    If lMIRC = IWADHostedForm.EnumMaintainItemRc.ItemModified Then
                        lPI.ReAttachNode()
                        ' ".//" searches only the subtree under lCN, so the marker lands on this chart.
                        Dim lXCFNODE As Xml.XmlElement = CType(lCN.SelectSingleNode(".//bi:param[@name='CHART_CUSTOMIZING']", BINamespaceManager.xmlnsmgr), XmlElement)
                        ' The attribute is set only when the param exists and has no value
                        ' attribute, so an existing value is never overwritten.
                        If lXCFNODE IsNot Nothing AndAlso Not lXCFNODE.HasAttribute("value") Then lXCFNODE.SetAttribute("value", "%NV%")
                        RunUpdateOfFullPropertyGridAndParentDialog(lCN)
                    End If
                    Dim lLRV(1) As Object
                    lLRV(0) = lPI
                    lLRV(1) = lPI.Node
                    Return lLRV
                ' Large data is injected into the parameter node before the dialog, so the dialog
                ' sees the full content. It is extracted again on both OK and cancel, so the
                ' stored node ends up in the same extracted state either way.
                Case "ET"
                    ' Escape HTML Text 
                    Dim lCN As Xml.XmlElement = lPI.ContextNode
                    log.Debug.Assert(lCN IsNot Nothing)
                    If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
                    If lPI.Node Is Nothing Then lPI.AssureNodeCreated()
                    If TypeOf (lPI.Node.OwnerDocument()) Is BExXMLServices.BExXMLDoc Then
                        Dim lDoc As BExXMLServices.BExXMLDoc = CType(lPI.Node.OwnerDocument(), BExXMLServices.BExXMLDoc)
                        WADsLargeData.injectLargeData(lPI.Node)
                        If WADdlgEscaped.Run(lPI.ContextNode.OwnerDocument, lPI.Node, lPI.ContextNode(), iDlg) Then
                            WADsLargeData.extractLargeData(lPI.Node)
                            Dim lLRV(1) As Object
                            lLRV(0) = lPI
                            lLRV(1) = lPI.Node
                            Return lLRV
                        Else
                            WADsLargeData.extractLargeData(lPI.Node)
                            Return Nothing
                        End If
                    End If
                ' Same flow as ET, but large data is injected into and extracted from the whole
                ' owner document instead of only the parameter node.
                Case "FN"
                    Dim lCN As Xml.XmlElement = lPI.ContextNode
                    log.Debug.Assert(lCN IsNot Nothing)
                    If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
                    If lPI.Node Is Nothing Then lPI.AssureNodeCreated()
                    If TypeOf (lPI.Node.OwnerDocument()) Is BExXMLServices.BExXMLDoc Then
                        Dim lDoc As BExXMLServices.BExXMLDoc = CType(lPI.Node.OwnerDocument(), BExXMLServices.BExXMLDoc)
                        WADsLargeData.injectLargeData(lDoc)
                        If WADdlgFunctionName.Run(lPI.ContextNode.OwnerDocument, lPI.Node, lPI.ContextNode(), iDlg) Then
                            WADsLargeData.extractLargeData(lDoc)
                            Dim lLRV(1) As Object
                            lLRV(0) = lPI
                            lLRV(1) = lPI.Node
                            Return lLRV
                        Else
                            WADsLargeData.extractLargeData(lDoc)
                            Return Nothing
                        End If
                    End If
                ' Unlike the chart case, the report editor's result is ignored: the instance is
                ' always reattached and the grid refreshed.
                Case "RC"
                    Dim lCN As Xml.XmlElement = lPI.ContextNode
                    log.Debug.Assert(lCN IsNot Nothing)

                    Dim lPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lCN)

                    rdcontrolhost.WADHostFactory.obtainInterface().MaintainItem(lCN, lPrevious, IHostServiceProvider)
                    lPI.ReAttachNode()
                    RunUpdateOfFullPropertyGridAndParentDialog(lCN)
                    Dim lLRV(1) As Object
                    lLRV(0) = lPI
                    lLRV(1) = lPI.Node
                    Return lLRV

                ' Only traced. Control continues to the parameter-type Select.
                Case "MC"
                    log.Debug.Fail("TODO : MAP")

            End Select

            ' Dispatch by parameter type for instances that no F4 type handled. TEXT returns
            ' {True, Nothing}, and URN/URL and COMMAND return {True, element, node}.
            Select Case lMDPARAM.ParamType.ToString
                Case "TEXT"
                    If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
                    If lPI.Node Is Nothing Then lPI.AssureNodeCreated()
                    If WADdlgBIText.Run(lPI.ContextNode.OwnerDocument, Nothing, lPI.Node, iDlg, False) Then
                        Dim lLRV(1) As Object
                        lLRV(0) = True
                        lLRV(1) = Nothing
                        Return lLRV
                    Else
                        Return Nothing
                    End If
                Case "URN", "URL"
                    Dim lRV As Xml.XmlElement
                    If lPI.Node Is Nothing Then lPI.AssureNodeCreated()
                    ' The URN dialog fills lRV, which is returned as the middle element next to
                    ' the instance's node.
                    If WADdlgBIURN.Run(lPI.ContextNode.OwnerDocument, lRV, lPI.Node, iDlg) Then

                        Dim lLRV(2) As Object
                        lLRV(0) = True
                        lLRV(1) = lRV
                        lLRV(2) = lPI.Node
                        Return lLRV
                    Else
                        Return Nothing
                    End If
                Case "COMMAND"
                    Dim lClip As Xml.XmlElement
                    If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
                    If WADdlgCommandSequence.Run(lPI, iDlg, Nothing) <> WADdlgCommandSequence.EnumCommandEditResult.Cancel Then
                        Dim lLRV(2) As Object
                        lLRV(0) = True
                        lLRV(1) = lClip
                        lLRV(2) = lPI.Node
                        Return lLRV
                    Else
                        Return Nothing
                    End If

                Case Else
                    appl.Log.Push("Unknown F4 Call on " + lMDPARAM.DEBUGSTRING)
                    Log.Debug.Fail("Unknown F4 Call")
            End Select
            ' Reached only through the Case Else above, because every other case returns. The call
            ' type then fails the F4:PARAM test, so the function ends returning Nothing.
            appl.Log.Push("Unknown F4 Call on " + lMDPARAM.DEBUGSTRING)
            Log.Debug.Fail("Unknown F4 Call")
        End If

        ' OBSOLETE BEGIN
        If lType = "F4:PARAM" Then
            Dim lXML As XmlElement
            lXML = CType(iOld(2), XmlElement)
            ' Metadata is looked up from the element itself.
            Dim lMDPARAM As WADServices.WADcMDParam = WADServices.WADcMDParam.getMDParam(lXML)
            Dim lF4Type As String = lMDPARAM.F4TYPE
            Dim lOverwrite As String = WADServices.WADF4HelpProvider.GetF4TypeOverwriteIfProvided(lPI)
            If lOverwrite IsNot Nothing Then
                lF4Type = lOverwrite
            End If
            ' On success, VW and HT write the chosen name into the value attribute and return
            ' {element, outer XML}. PF and unknown codes are traced and reach Return Nothing.
            If lMDPARAM.IsOpenDialog() Then
                Select Case lMDPARAM.OD_Type()
                    Case "VW"
                        Dim lC As String = lXML.GetAttribute("value")
                        If OpenView(lC) Then
                            lXML.SetAttribute("value", lC)
                            Dim lLRV(1) As Object
                            lLRV(0) = lXML
                            lLRV(1) = lXML.OuterXml()
                            Return lLRV
                        Else : Return Nothing
                        End If
                    Case "HT"
                        Dim lC As String = lXML.GetAttribute("value")
                        Dim lC1 As String
                        If OpenTemplate(lC, lC1) Then
                            lXML.SetAttribute("value", lC)
                            Dim lLRV(1) As Object
                            lLRV(0) = lXML
                            lLRV(1) = lXML.OuterXml()
                            Return lLRV
                        Else : Return Nothing
                        End If
                    Case "QU", "IL", "IT", "MA" ' QU, IL, IT and MA
                        Return OpenSimple(lMDPARAM.OD_Type(), lXML)
                    Case "PF" ' PF
                        log.Debug.Fail("Unknown type")
                    Case Else
                        log.Debug.Fail("Unknown type")
                End Select

                Return Nothing
            End If

            Select Case lF4Type
                ' The chart editor's result is not checked here, so {element, outer XML} is always
                ' returned.
                Case "CC"
                    Dim lCN As Xml.XmlElement
                    lCN = WADServices.WADsBIXDoc.GetBIContextElement(lXML)
                    Dim lPrevious As XmlElement = WADPreviousNodeServices.getBIPreviousElement(lCN)
                    log.Debug.Assert(lCN IsNot Nothing)
                    IChart.MaintainItem(lCN, lPrevious, IHostServiceProvider)
                    Dim lLRV(1) As Object
                    lLRV(0) = lXML
                    lLRV(1) = lXML.OuterXml()
                    Return lLRV
                Case "MC"
                    log.Debug.Fail("TODO : MAP")

            End Select

            ' Same parameter-type dispatch as the instance mode, but working on the raw element
            ' and its owner document.
            Select Case lMDPARAM.ParamType.ToString
                Case "TEXT"
                    If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
                    If WADdlgBIText.Run(lXML.OwnerDocument, Nothing, lXML, iDlg, False) Then
                        Dim lLRV(1) As Object
                        lLRV(0) = True
                        lLRV(1) = Nothing
                        Return lLRV
                    Else
                        Return Nothing
                    End If
                Case "URN", "URL"
                    Dim lClip As XmlElement
                    If WADdlgBIURN.Run(lXML.OwnerDocument, lClip, lXML, iDlg) Then
                        Dim lLRV(2) As Object
                        lLRV(0) = True
                        lLRV(1) = lClip
                        lLRV(2) = lXML

                        Return lLRV
                    Else
                        Return Nothing
                    End If
                Case "COMMAND"
                    If iDlg Is Nothing Then iDlg = Common.BExControls.BExWindowController.MainForm
                    Log.Debug.Fail("strange F4Help, ok for bi.attirbute/hyperlink?")
                    ' On a non-Cancel result, the element's first child is returned as the middle
                    ' entry of the array.
                    If WADdlgCommandSequence.Run(Nothing, lXML, False, False, iDlg, -1) <> WADdlgCommandSequence.EnumCommandEditResult.Cancel Then
                        Dim lLRV(2) As Object
                        lLRV(0) = True
                        lLRV(1) = lXML.FirstChild
                        lLRV(2) = lXML
                        Return lLRV
                    Else
                        Return Nothing
                    End If

                Case Else
                    appl.Log.Push("Unknown F4 Call on " + lMDPARAM.DEBUGSTRING)
                    Log.Debug.Fail("Unknown F4 Call")
            End Select
            appl.Log.Push("Unknown F4 Call on " + lMDPARAM.DEBUGSTRING)
            Log.Debug.Fail("Unknown F4 Call")

        End If ' OBSOLETE END
    End Function

    ''' <summary>
    ''' Acts only on bi:item elements. An item marked islibitem="true" notifies only the library
    ''' factory; any other item notifies both the current template and the library factory. For
    ''' example, a bi:param node is ignored.
    ''' </summary>
    Private Shared Sub RunUpdateOfFullPropertyGridAndParentDialog(ByVal iItemNode As Xml.XmlElement)
        If iItemNode.Name = "bi:item" Then
            If iItemNode.GetAttribute("islibitem") <> "true" Then
                WebTemplateFactory.CurTemplate.RaiseEventItemTagUpdated(iItemNode)
                WebLibItemFactory.RaiseEventItemTagUpdated(iItemNode)
            Else
                WebLibItemFactory.RaiseEventItemTagUpdated(iItemNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the element's value attribute as both the preselection and the target for the chosen
    ''' name, and returns {element, outer XML} on success.
    ''' </summary>
    Private Shared Function OpenSimple(ByVal iType As String, ByVal iNode As Xml.XmlElement) As Object()
        Dim lValue As String = iNode.GetAttribute("value")
        If WADBackend.WADOSDialogues.OpenSimpleObject(WADBackend.WADOSDialogues.String2ObjType(iType), lValue, Common.BExControls.BExWindowController.MainForm) Then
            iNode.SetAttribute("value", lValue)
            Dim lRV(1) As Object
            lRV(0) = iNode
            lRV(1) = iNode.OuterXml
            Return lRV
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The open-dialog code is converted to an object type inside the Try, so a code that
    ''' String2ObjType rejects is traced at info level and returns Nothing instead of propagating.
    ''' </summary>
    Private Shared Function OpenSimple(ByVal iType As String, ByVal iNode As WADServices.WADcParameterInstance) As Object()
        Dim lValue As String = iNode.Value
        Dim lCaption As String
        Try

            If WADBackend.WADOSDialogues.OpenSimpleObject(WADBackend.WADOSDialogues.String2ObjType(iType), lValue, lCaption, Common.BExControls.BExWindowController.MainForm) Then
                iNode.setValue(lValue, lCaption)
                Dim lRV(1) As Object
                lRV(0) = iNode
                lRV(1) = iNode.Node.OuterXml
                Return lRV
            Else
                Return Nothing
            End If
        Catch EX As Exception
            Common.BExTrace.ExceptionString("The provided metadata do not match to an existing BExObjectType.", EX, TraceLevel.Info)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fixed to the PlanningFunction type. On success, value and caption go into the instance and
    ''' {instance, outer XML} is returned.
    ''' </summary>
    Private Shared Function OpenPlanningFunction(ByVal iNode As WADServices.WADcParameterInstance) As Object()
        Dim lValue As String = iNode.Value
        Dim lCaption As String
        If WADBackend.WADOSDialogues.OpenSimpleObject(BExObjectType.PlanningFunction, lValue, lCaption, Common.BExControls.BExWindowController.MainForm) Then
            iNode.setValue(lValue, lCaption)
            Dim lRV(1) As Object
            lRV(0) = iNode
            lRV(1) = iNode.Node.OuterXml
            Return lRV
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same as OpenPlanningFunction, but for the PlanningSequence type.
    ''' </summary>
    Private Shared Function OpenPlanningSequence(ByVal iNode As WADServices.WADcParameterInstance) As Object()
        Dim lValue As String = iNode.Value
        Dim lCaption As String
        If WADBackend.WADOSDialogues.OpenSimpleObject(BExObjectType.PlanningSequence, lValue, lCaption, Common.BExControls.BExWindowController.MainForm) Then
            iNode.setValue(lValue, lCaption)
            Dim lRV(1) As Object
            lRV(0) = iNode
            lRV(1) = iNode.Node.OuterXml
            Return lRV
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Boolean form of the picker flow used by both parameter-instance overloads, OpenView and
    ''' OpenFilter. It writes value and caption into the instance only on success.
    ''' </summary>
    Private Shared Function OpenSimpleObject(ByVal iType As BExObjectType, ByVal iNode As WADServices.WADcParameterInstance) As Boolean
        Dim lValue As String = iNode.Value
        Dim lCaption As String
        If WADBackend.WADOSDialogues.OpenSimpleObject(iType, lValue, lCaption, Common.BExControls.BExWindowController.MainForm) Then
            iNode.setValue(lValue, lCaption)
            Return True
        Else
            Return False
        End If
    End Function


End Class
