#Region " Imports "
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common.BExSVC

Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.pageobjects
#End Region

''' <summary>
''' Fetches the initial value-help data for a planning-function parameter from the backend and
''' merges it into that parameter's context node.
''' </summary>
Friend Class WADPlanningFunctionValueHelps

#Region "Constants"
    ''' <summary>
    ''' One-letter request-type codes sent to the backend.
    ''' </summary>
    Friend Class PFRequestTypes
        Friend Const Initialization As String = "I"
        Friend Const Validation As String = "V"

    End Class
#End Region

#Region "Common Public static functions"
    ''' <summary>
    ''' Needs iNode to have a context node inside a document that the template factory can
    ''' resolve. The tree is changed only when the call returns code 0. Messages are shown
    ''' either way.
    ''' </summary>
    Friend Shared Sub Initialize(ByVal iNode As WADServices.WADcParameterInstance)
        Dim voData As String
        Dim voErrorText As String
        Dim voReturncode As Integer

        'call the RFC 'RSWAD_PF_WEBPUBGETVH' in order to get the initial data

        '**************************
        'BEGIN OF RFC Call

        '   Variables
        Dim atr_webtemplate As String
        Dim atr_tree_data As String
        Dim param As Communication.RSWAD.RSWEBPUB_T_PARAMETER
        Dim atr_f4 As Communication.RSWAD.RSWEBPUB_T_ATR_F4
        Dim data_sel_html As Communication.RSWAD.RRXW3THTML
        Dim MSG_TAB As Communication.RSWAD.BICS_PROV_T_MESSAGE

        'parameters of iNode
        Dim ITEMPARAMS As Communication.RSWAD.RSZWMD_X_ITEMPARAM
        Dim CONTEXT As String

        ITEMPARAMS = New Communication.RSWAD.RSZWMD_X_ITEMPARAM
        ITEMPARAMS.PARAMNAME = iNode.ParamName
        ITEMPARAMS.PARAMTYPE = iNode.PARAMTYPE.ToString()
        ITEMPARAMS.VALUE = iNode.Value 'This is the value that is currently located in Tree 
        ITEMPARAMS.MDITEMNAME = "EXECUTE_PLANNING_FUNCTION"
        CONTEXT = iNode.ContextNode.OuterXml
        Dim TARGETTREE As String
        ' Only Initialization is sent from here. Validation is never used in this method.
        Dim VALUE_REQUEST_TYPE As String = PFRequestTypes.Initialization 'Call for initialization always unless the user clicks on validate for which requesttype can be 'Validate'
        TARGETTREE = iNode.getCompactParamXPathBelowContext
        Dim templateName As String

        ' The template factory must find the owning template, or this line fails before the
        ' backend is called.
        templateName = WebTemplateFactory.FindTemplateByOwnerDocument(iNode.Node).TechName

        '   Parameters
        atr_webtemplate = iNode.ContextNode.OwnerDocument.OuterXml

        param = New Communication.RSWAD.RSWEBPUB_T_PARAMETER 'Here this parameter is not required hence it is send as empty
        atr_f4 = New Communication.RSWAD.RSWEBPUB_T_ATR_F4 'this is to send the details where f4 is to be visualised
        data_sel_html = New Communication.RSWAD.RRXW3THTML 'This parameter as of now seems not useful may be be useful in EP 9.0
        MSG_TAB = New Communication.RSWAD.BICS_PROV_T_MESSAGE

        'Call of RFC
        Try
            ' The whole owner document is sent together with the context node. The target tree
            ' path is taken relative to that context node.
            CommunicationFactory.RSWAD.RSWAD_PF_WEBPUBGETVH(atr_webtemplate, CONTEXT, ITEMPARAMS, TARGETTREE, VALUE_REQUEST_TYPE, templateName, voData, voErrorText, atr_tree_data, voReturncode, param, atr_f4, data_sel_html, MSG_TAB)

            WADServices.WADRFCMessageDisplay.processRFCResult(MSG_TAB, voReturncode, voData, "RSWAD_PF_WEBPUBGETVH")
        Catch ex As Exception

            ' On an exception, the return code becomes whatever ProcessRFCException returns.
            ' That value alone decides whether the copy below runs.
            voReturncode = WADServices.WADRFCMessageDisplay.ProcessRFCException(ex, voReturncode, "RSWAD_PF_WEBPUBGETVH")

        End Try

        'END OF RFC Call
        '**************************

        If voReturncode = 0 Then
            'copy the result of the RFC onto the context node
            Dim vXmlContextNode As System.Xml.XmlElement = iNode.ContextNode
            Dim vtreeDoc As BExXMLDoc = WADsBIXDoc.LoadXMLForcingNamespaces(atr_tree_data, Nothing)
            ' Parameter child nodes are stripped from the returned tree before copying. Only
            ' its remaining children are added under the context node.
            WADsBIXDoc.RemoveBIParamChildNodes(vtreeDoc)
            WADsBIXDoc.CopyChildren(vXmlContextNode, vtreeDoc.DocumentElement)
        End If

        'global message handling
        ShowMessages(voErrorText)

    End Sub
#End Region

#Region "Help Private Methods"
    Private Shared Sub ShowMessages(ByVal imsgXML As String)
        Dim imsgDoc As New BExXMLDoc
        WADsMessages.AddMessages(imsgDoc, imsgXML, Nothing)
        WADsMessages.SetCurrentMessages(imsgDoc)
    End Sub
    ''' <summary>
    ''' Any code other than S, I, E or A maps to info.
    ''' </summary>
    Private Shared Function GetMsgType(ByVal i As String) As BExSBMsg.EnumBEXSBState
        Select Case i
            Case "S" : Return BExSBMsg.EnumBEXSBState.BEXSBSUCCESS
            Case "I" : Return BExSBMsg.EnumBEXSBState.BEXSBINFO
            Case "E" : Return BExSBMsg.EnumBEXSBState.BEXSBERROR
            Case "A" : Return BExSBMsg.EnumBEXSBState.BEXSBABORT
            Case Else : Return BExSBMsg.EnumBEXSBState.BEXSBINFO
        End Select
    End Function
#End Region
End Class
