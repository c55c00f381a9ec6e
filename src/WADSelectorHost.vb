' Connects an XML web template parameter tree with a value selector dialog.
' MapParameterTreeToSelectorContext finds the data provider and info object that the trigger
' metadata points at and builds a default selector context. AdjustContextPreparingSelectorMapping
' then sets the value multiplicity, and PrepareSelectionFromTree preloads the value already in the
' tree. CallSelectorForContext shows the dialog for characteristics only, and
' MapSelectorResultToParameterValue turns the chosen row back into a parameter string. Both
' mapping directions share a SelectorMapping cache keyed by parameter type and trigger element, so
' the context must be mapped before a result can be mapped back.
Imports System.Xml
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.selector.BExSelectorDialog
Imports com.sap.bi.et.selector.api
Imports com.sap.bi.et.wad.WADBackend.WADBackendServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices.WADSelectorIntegration
Imports tracer = com.sap.bi.et.common.appl.Log.Trace

''' <summary>BEx-defined class, do not alter interface in incompatible way</summary>
''' <remarks></remarks>
Public Class WADSelectorHost
    ''' <summary>
    ''' Two-level shared cache that lives as long as the process: the outer table is keyed by the
    ''' parameter type string and holds an inner Hashtable that maps a trigger XmlElement to its
    ''' SelectorMapping. XmlElement keys compare by object identity, so a lookup only hits when the
    ''' same metadata element object is passed again.
    ''' </summary>
    Private Shared lTypeCacheHashtable As New Hashtable
    ''' <summary>
    ''' Holds the host built by the most recent CallSelectorForContext call; each call replaces it
    ''' with a fresh instance and a new dialog.
    ''' </summary>
    Private Shared mSelectorInstance As WADSelectorHost
    Private mContext As ISelContext
    Private mSelectorDialog As SelUIDialog

    ''' <summary>
    ''' Protected so that instances come only from the shared entry point or from derived classes.
    ''' </summary>
    Protected Sub New()
    End Sub

    ''' <summary>methodes called/needed from WAD project</summary>
    ''' <remarks>returns the selection requested, Nothing if not given or on cancel</remarks>
    Public Overloads Shared Function CallSelectorForContext(ByRef iSelectorContext As com.sap.bi.et.selector.api.SelContext, ByRef iRequiresDynamicCall As Boolean, Optional ByVal iQueryName As String = Nothing) As ISelFullSelectedValues
        mSelectorInstance = New WADSelectorHost
        mSelectorInstance.mSelectorDialog = New SelUIDialog
        Dim selectorCharactVsStructure As String
        If Not iQueryName Is Nothing Then
            ' The classification string is compared exactly against "CHARACTERISTIC" and
            ' "STRUCTURE" below; any other value falls through and returns Nothing.
            selectorCharactVsStructure = CheckWhetherIsCharacteristicOrStructure(iQueryName, iSelectorContext.SelectionObject.TechName)
        Else
            'in a web path it can only be a characteristic
            selectorCharactVsStructure = "CHARACTERISTIC"
        End If
        If Not selectorCharactVsStructure Is Nothing Then
            If selectorCharactVsStructure.Equals("CHARACTERISTIC") Then
                ' The dialog is seeded with the selections already in the context, which
                ' PrepareSelectionFromTree filled from the parameter tree, so the current value
                ' appears preselected.
                mSelectorInstance.mSelectorDialog.Selections = iSelectorContext.Selections
                mSelectorInstance.mSelectorDialog.SelectorContext = iSelectorContext
                ' The global unhandled-exception handlers are removed while the modal dialog runs
                ' and registered again once it returns.
                Call Handlers.UnRegisterUnhandledExceptionsHandlers()
                If mSelectorInstance.mSelectorDialog.ShowSelector() Then
                    ' Returns the dialog's own Selections object, the same one it edited. When
                    ' ShowSelector reports a cancel, the result is Nothing instead.
                    CallSelectorForContext = mSelectorInstance.mSelectorDialog.Selections
                Else
                    CallSelectorForContext = Nothing
                End If
                Call Handlers.RegisterUnhandledExceptionsHandlers()

            ElseIf selectorCharactVsStructure.Equals("STRUCTURE") Then
                CallSelectorForContext = Nothing
                iRequiresDynamicCall = True
            End If
        Else
            CallSelectorForContext = Nothing
        End If
    End Function

    ''' <summary>The helper class to map metadata to selector context, the cache object,...</summary>
    ''' <remarks></remarks>
    Private Class SelectorMapping
        ''' <summary>
        ''' Stored as a plain Integer in SelectorMode. Only SingleValue is acted on by
        ''' PrepareSelectionFromTree and MapSelectorResultToParameterValue; MultipleSingleValue
        ''' reaches neither of them.
        ''' </summary>
        Public Enum SelectorMappingMode
            SingleValue = 1
            MultipleSingleValue = 2
        End Enum

#Region "private memebers"
        ''' <summary>
        ''' Metadata trigger element that this mapping was built for; it is also the inner cache
        ''' key.
        ''' </summary>
        Private lTriggerXmlElement As XmlElement
        Private lType As String
        ''' <summary>
        ''' Relative XPath taken from the concrete parameter instance when the trigger has
        ''' forallinstances="X"; Nothing otherwise. A non-empty value makes HasWildCard true and
        ''' overrides SingleValueXPath.
        ''' </summary>
        Private lVirtualPath As String
        Private lParamInstance As WADServices.WADcParameterInstance
        ''' <summary>
        ''' Defaults to 0, which matches no SelectorMappingMode member, until
        ''' AdjustContextPreparingSelectorMapping sets SingleValue.
        ''' </summary>
        Private lMode As Integer
        'added params and members for allowing dynamic selector call for derived parameters
        Private lMultipleSingleValueListXPath As String
        Private lMultipleSingleValueXPath As String
        Private lSingleValueXPath As String
#End Region

#Region "construction"
        ''' <summary>
        ''' Constructor for wildcard triggers. The virtual path is computed right away from
        ''' iParamInstance, so a Nothing instance with a wildcard trigger is reported through
        ''' tracer.Fail.
        ''' </summary>
        Public Sub New(ByVal iType As String, ByRef iTriggerWithWildcard As XmlElement, ByRef iParamInstance As WADServices.WADcParameterInstance)
            lTriggerXmlElement = iTriggerWithWildcard
            lType = iType
            lParamInstance = iParamInstance
            'precalculate the virtual path to use
            calculateVirtualPathIfNecessary()
        End Sub

        ''' <summary>
        ''' Constructor for non-wildcard triggers. No parameter instance is stored, so lVirtualPath
        ''' stays Nothing and HasWildCard is False.
        ''' </summary>
        Public Sub New(ByVal iType As String, ByRef iTrigger As XmlElement)
            lTriggerXmlElement = iTrigger
            lType = iType
            'sanity check
            If lTriggerXmlElement.HasAttribute("forallinstances") AndAlso lTriggerXmlElement.GetAttribute("forallinstances").ToUpper.Equals("X") Then
                tracer.Fail("incorrect implementation, 'forallinstances' should only call the constructor with a WADcMDParam instance", "")
            End If
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' Runs on construction and again whenever ConcreteParamInstance is assigned, so the
        ''' virtual path always follows the current instance.
        ''' </summary>
        Private Sub calculateVirtualPathIfNecessary()
            'calculate the virtual path if the context through which the call goes contains a wildcard '*'
            If lTriggerXmlElement.HasAttribute("forallinstances") AndAlso lTriggerXmlElement.GetAttribute("forallinstances").ToUpper.Equals("X") Then
                If Not ConcreteParamInstance Is Nothing Then
                    Dim relXPath As String = ConcreteParamInstance.getParamXPathBelowContext()
                    ' Every leading copy of the literal prefix is removed. For example, two copies
                    ' of the prefix followed by a tail leave only the tail, and a path that does
                    ' not start with the prefix is kept unchanged.
                    Do While relXPath.StartsWith("bi:param[@name=""""]/")
                        relXPath = relXPath.Substring("bi:param[@name=""""]/".Length)
                    Loop
                    lVirtualPath = relXPath
                Else
                    tracer.Fail("Error: no WADcParameterInstance provided, but wildcard is there - can´t calculate.", "")
                End If
            Else
                lVirtualPath = Nothing
            End If
        End Sub

        Public Property ConcreteParamInstance() As WADServices.WADcParameterInstance
            Get
                Return lParamInstance
            End Get
            Set(ByVal Value As WADServices.WADcParameterInstance)
                lParamInstance = Value
                calculateVirtualPathIfNecessary()
            End Set
        End Property

        Public Property SelectorMode() As Integer
            Get
                Return lMode
            End Get
            Set(ByVal Value As Integer)
                lMode = Value
            End Set
        End Property

        Public ReadOnly Property HasWildCard() As Boolean
            Get
                ' Both Nothing and an empty string mean there is no wildcard. In VB, comparing a
                ' string with = Nothing is also true for the empty string.
                If lVirtualPath = Nothing OrElse lVirtualPath.Equals(String.Empty) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Together with MultipleSingleValueXPath, this decides whether
        ''' AdjustContextPreparingSelectorMapping can choose MultiSingleValue multiplicity; both
        ''' must be non-Nothing.
        ''' </summary>
        Public Property MultipleSingleValueListXPath() As String
            Get
                Return lMultipleSingleValueListXPath
            End Get

            Set(ByVal Value As String)
                lMultipleSingleValueListXPath = Value
            End Set
        End Property

        Public Property MultipleSingleValueXPath() As String
            Get
                Return lMultipleSingleValueXPath
            End Get

            Set(ByVal Value As String)
                lMultipleSingleValueXPath = Value
            End Set
        End Property

        Public Property SingleValueXPath() As String
            Get
                ' While a wildcard is present the virtual path always wins, so values assigned
                ' through the setter are stored but not returned. For example,
                ' SingleValueXPath = Nothing still leaves the virtual path visible.
                If Me.HasWildCard Then
                    Return lVirtualPath
                Else
                    Return lSingleValueXPath
                End If
            End Get
            Set(ByVal Value As String)
                lSingleValueXPath = Value
            End Set
        End Property
#End Region
    End Class

    ''' <summary>map the tree content to selector context</summary>
    ''' <param name="iQueryName">filled with query being linked to that selection call, if querydep, Nothing else</param>
    ''' <remarks></remarks>
    Public Overloads Shared Function MapParameterTreeToSelectorContext(ByRef iParamInstance As WADServices.WADcParameterInstance, ByRef iQueryName As String) As SelContext
        ' Fills the ByRef iQueryName with the query technical name when the data provider starts
        ' from a query, broadcast template or variable screen. Returns Nothing after a user
        ' warning when the provider or info object value cannot be found in the parameter tree.
        Dim iContextNode As XmlElement = iParamInstance.ContextNode
        'find meta data information
        Dim myType = iContextNode.GetAttribute("type")
        ' Only checks that the type has selector metadata; the trigger element itself is obtained
        ' separately below.
        Dim metaDataOfParam As System.Xml.XmlDocument = GetSELSnippetAsXmlDocument(myType)
        If metaDataOfParam Is Nothing Then
            tracer.Fail("This does not make sense. Selector call without finding metadata for the type??", "")
        End If
        Dim mySelectorContext As SelContext
        'determine meta data information for the trigger path
        Dim myTriggerElem As XmlElement = GetTriggerXmlElementForParam(iParamInstance)
        Dim myInfoObjectNode As XmlNode
        Dim myInfoObject As XmlElement
        Dim sourceAttribValue As String
        Dim xpath As String
        Dim lInfoObjectValue As String
        '***************************  Retrieve datapro  ************************************
        Dim myInfoProviderNode As XmlNode = myTriggerElem.SelectSingleNode("bi:infoprovider", BINamespaceManager.xmlnsmgr)
        Dim myInfoProvider As XmlElement
        Dim myInfoProviderValue As String
        Dim sxpath As String
        If TypeOf myInfoProviderNode Is XmlElement Then
            myInfoProvider = CType(myInfoProviderNode, XmlElement)
            sourceAttribValue = myInfoProvider.GetAttribute("source")
            If Not sourceAttribValue Is Nothing AndAlso Not sourceAttribValue.Equals(String.Empty) Then
                ' The source attribute holds a metadata path, which is turned into an XPath
                ' relative to the parameter's context node.
                sxpath = ConvertPathToXPathAddingBiParamIfNecessary(sourceAttribValue, iParamInstance)
            End If
            If sxpath Is Nothing OrElse sxpath.Equals(String.Empty) Then
                tracer.Fail("Metadata or conversion are incorrect, can´t find Infoprovider information for selector.", "")
            End If
            myInfoProviderNode = iContextNode.SelectSingleNode(sxpath, BINamespaceManager.xmlnsmgr)
            If TypeOf myInfoProviderNode Is XmlElement Then
                myInfoProvider = CType(myInfoProviderNode, XmlElement)
                myInfoProviderValue = myInfoProvider.GetAttribute("value")
            End If
            ' GetAttribute gives an empty string for a missing attribute, so this warning fires
            ' only when the node at sxpath was not found as an element.
            If myInfoProviderValue Is Nothing Then
                Message.Warning("A40", "Can not call the value help without a infoprovider. Please assign a valid dataprovider.")
                Return Nothing
            End If
            ' The tree stores the data provider's name within the current template; it is replaced
            ' by the provider's technical name before the provider type is examined.
            Dim mydp As IWebDataProvider = pageobjects.WebTemplateFactory.CurTemplate.FindDataProvByName(myInfoProviderValue)
            If mydp Is Nothing Then
                tracer.Fail("Unable to find a dataprovider, can not call Selector.", "")
            End If
            myInfoProviderValue = mydp.TechnicalName
            Dim infoprovWoView As String
            Dim businessArea As String
            Dim hasRefs As Boolean
            Dim infoprovVariables As String
            Dim infoprovStructures As String
            Dim infoprovVarNo As String
            Dim parametersCount As Integer
            Dim viewNameIP As String
            Dim queryNameIP As String
            Dim hasRefsIP As Boolean
            Dim variablesIP As String
            Dim varNoIP As String
            Dim myStructures As String
            Dim parametersCountIP As Integer
            ' Picks the provider string passed to the context. Query and broadcast template
            ' providers use the structures string from CheckQueryProperties. Views, static
            ' providers and info providers use the technical name. Variable screens first resolve
            ' the query behind the view and then behave like the query case.
            Select Case mydp.InitialStateType
                Case IWebDataProvider.EnumDataDPInitialStateType.Query, IWebDataProvider.EnumDataDPInitialStateType.Broadcast_Template
                    ' CheckQueryProperties fills its trailing ByRef outputs; of these, only the
                    ' structures output is used here.
                    CheckQueryProperties(myInfoProviderValue, Nothing, False, True, True, infoprovWoView, businessArea, hasRefs, infoprovVariables, infoprovStructures, infoprovVarNo, parametersCount)
                    iQueryName = myInfoProviderValue
                    myInfoProviderValue = infoprovStructures
                Case IWebDataProvider.EnumDataDPInitialStateType.ViewOrStatic, IWebDataProvider.EnumDataDPInitialStateType.InfoProvider
                    myInfoProviderValue = mydp.TechnicalName
                Case IWebDataProvider.EnumDataDPInitialStateType.VarScreen
                    myInfoProviderValue = GetQueryFromView(myInfoProviderValue)
                    CheckQueryProperties(myInfoProviderValue, Nothing, False, True, True, viewNameIP, queryNameIP, hasRefsIP, variablesIP, myStructures, varNoIP, parametersCountIP)
                    iQueryName = myInfoProviderValue
                    myInfoProviderValue = myStructures
                Case IWebDataProvider.EnumDataDPInitialStateType.QuerydependentViews, IWebDataProvider.EnumDataDPInitialStateType.QuerydependentVarScreens, IWebDataProvider.EnumDataDPInitialStateType.Variables
                    tracer.Fail("NYI", "")
                Case Else
                    tracer.Fail("unexpected type for DPInitialState", "")
                    myInfoProviderValue = Nothing
            End Select
        End If
        '***************************  Retrieve infoObject  ************************************
        myInfoObjectNode = myTriggerElem.SelectSingleNode("bi:infoobject", BINamespaceManager.xmlnsmgr)
        Dim paramValueAsString As String
        If TypeOf myInfoObjectNode Is XmlElement Then
            myInfoObject = CType(myInfoObjectNode, XmlElement)
            paramValueAsString = myInfoObject.GetAttribute("parametervalue")
            'BCP: 1980573874 2009
            If Not paramValueAsString Is Nothing AndAlso Not paramValueAsString.Equals(String.Empty) Then
                xpath = ConvertPathToXPathAddingBiParamIfNecessary(paramValueAsString, iParamInstance)
            End If
            If xpath Is Nothing OrElse xpath.Equals(String.Empty) Then
                tracer.Fail("Metadata or conversion are incorrect, can´t find Infoobject information for selector.", "")
            End If
            myInfoObjectNode = iContextNode.SelectSingleNode(xpath, BINamespaceManager.xmlnsmgr)
            If TypeOf myInfoObjectNode Is XmlElement Then
                myInfoObject = CType(myInfoObjectNode, XmlElement)
                lInfoObjectValue = myInfoObject.GetAttribute("value")
            End If
            ' As with the provider, this is reached only when the node found through xpath is not
            ' an element.
            If lInfoObjectValue Is Nothing Then
                Message.Warning("A41", "Can not call the value help without an infoobject. Please assign a valid characteristic or structure.")
                Return Nothing
            End If
        End If

        ' A Nothing or empty provider string selects the factory overload that takes only the info
        ' object.
        If Not myInfoProviderValue Is Nothing AndAlso Not myInfoProviderValue.Equals(String.Empty) Then
            mySelectorContext = SELContextFactory.GetDefaultContext(SELTCaller.WebTemplate, lInfoObjectValue, myInfoProviderValue)
        Else
            mySelectorContext = SELContextFactory.GetDefaultContext(SELTCaller.WebTemplate, lInfoObjectValue)
        End If
        ' Fixed settings for this caller: regular selector, single-value request, key display, and
        ' no expand or collapse.
        mySelectorContext.SelectorType = SELTSelectorType.Regular
        mySelectorContext.ExecutionMode = SELTExecutionMode.ModeSingleValueReq
        mySelectorContext.DisplayFormat = SELTPresentation.Key

        mySelectorContext.AllowExpandCollapse = False
        'first step always is to calculate the SelectorMapping and its values for multipartcharactstic and co. cases
        Dim myMetadata As SelectorMapping = AdjustContextPreparingSelectorMapping(myType, myTriggerElem, iParamInstance, mySelectorContext)
        'second step mapping the parameter tree values with the context and the SelectorMapping.SelectorMode
        PrepareSelectionFromTree(mySelectorContext, iContextNode, myMetadata)
        Return mySelectorContext
    End Function

    ''' <summary>map the result from selector to parameter value - complains if variable ambiguous</summary>
    ''' <remarks></remarks>
    Public Overloads Shared Function MapSelectorResultToParameterValue(ByRef iResult As ISelFullSelectedValues, ByRef iParamInstance As WADServices.WADcParameterInstance) As String
        ' Expects a SelectorMapping already cached by MapParameterTreeToSelectorContext for the
        ' same type and trigger element. In SingleValue mode, an empty result gives "", otherwise
        ' the first row's low value is returned.
        Dim iContext As XmlElement = iParamInstance.ContextNode
        'find meta data information
        Dim myType = iContext.GetAttribute("type")
        Dim metaDataOfParam As System.Xml.XmlDocument = GetSELSnippetAsXmlDocument(myType)
        If metaDataOfParam Is Nothing Then
            tracer.Fail("This does not make sense. Selector call without finding metadata for the type??", "")
        End If
        'determine meta data information for the trigger path
        Dim myTriggerElem As XmlElement = GetTriggerXmlElementForParam(iParamInstance)
        Dim myMetadata As SelectorMapping = GetSelectorMappingFor(myType, myTriggerElem)

        Dim myResultValue As String
        Select Case myMetadata.SelectorMode
            Case SelectorMapping.SelectorMappingMode.SingleValue
                ' More than one row is only asserted against; the first row is still used.
                tracer.Assert(iResult.Count <= 1, "how many result lines can you put in a single value??")
                If iResult.Count = 0 Then
                    Return ""
                End If
                Dim myResult As ISelFullSelectedValue = iResult(0)
                'VAR_*_TEXT can only have a single value, currently not mapped
                If IsNonCompoundCase(iContext, myType) OrElse Not myResult.ValueOperator.Equals(SelOperator.GetSelOptOperatorType(SELTOperatorType.NotSpecified)) Then
                    Return myResult.ValueLowIntNC
                Else
                    Return myResult.ValueLowInt
                End If
            Case Else
                tracer.Fail("unknown selector type", "")
        End Select
        Return myResultValue
    End Function

    ''' <summary>
    ''' Case-sensitive substring test on the type; the context argument is not consulted. A type
    ''' containing "variable" in lower case returns False.
    ''' </summary>
    Private Shared Function IsNonCompoundCase(ByRef iContext As XmlElement, ByVal iType As String) As Boolean
        If iType.IndexOf("VARIABLE") > -1 Then
            Return True
        End If
        Return False
    End Function

#Region "helper methods"
    ''' <summary>
    ''' Clears existing selections first, so the dialog starts only from what the tree holds. An
    ''' empty or missing value attribute leaves the selections empty.
    ''' </summary>
    Private Shared Sub PrepareSelectionFromTree(ByRef iSelectorContext As SelContext, ByRef iContextNode As XmlElement, ByRef iSelectorMapping As SelectorMapping)
        iSelectorContext.Selections.Clear()
        Select Case iSelectorMapping.SelectorMode
            Case SelectorMapping.SelectorMappingMode.SingleValue
                ' SingleValueXPath is relative to the parameter's context node; with a wildcard,
                ' it is the virtual path from the parameter instance.
                Dim myXmlNode As XmlNode = iContextNode.SelectSingleNode(iSelectorMapping.SingleValueXPath, BINamespaceManager.xmlnsmgr)
                If TypeOf myXmlNode Is XmlElement Then
                    Dim myParamValueElement As XmlElement = CType(myXmlNode, XmlElement)
                    Dim myParamValue As String = myParamValueElement.GetAttribute("value")
                    If Not myParamValue Is Nothing AndAlso Not myParamValue.Equals(String.Empty) Then
                        ' Builds one include row (sign I, operator EQ, low flag) that uses the
                        ' same string as both the internal value and the text.
                        Dim selValue As ISelFullSelectedValue = iSelectorContext.Selections.CreateSelectedValue
                        selValue.InfoObjectName = iSelectorContext.SelectionObject.TechName
                        selValue.ValueLowInt = myParamValue
                        selValue.ValueLowText = myParamValue
                        selValue.LowFlag = SELTLowHighFlag.ValLow
                        selValue.ValueSign = "I"
                        selValue.ValueOperator = "EQ"
                        iSelectorContext.Selections.Add(selValue)
                    End If
                End If
            Case Else
                tracer.Fail("NIY", "")
        End Select
    End Sub

    ''' <summary>
    ''' A cached mapping is reused unless it is missing or has a wildcard. Wildcard mappings are
    ''' rebuilt on every call because their virtual path depends on the concrete parameter instance,
    ''' and the new mapping replaces the cache entry.
    ''' </summary>
    Private Shared Function AdjustContextPreparingSelectorMapping(ByVal iType As String, ByRef iTriggerXmlElement As XmlElement, ByRef iParamInstance As WADServices.WADcParameterInstance, ByRef iContext As SelContext) As SelectorMapping
        Dim mySelectorMapping As SelectorMapping = GetSelectorMappingFor(iType, iTriggerXmlElement)
        If mySelectorMapping Is Nothing OrElse mySelectorMapping.HasWildCard Then
            'the cache hit was still wildcard, we need to do the mapping for all params or we need to add the mapping if first time
            If iTriggerXmlElement.HasAttribute("forallinstances") AndAlso iTriggerXmlElement.GetAttribute("forallinstances").ToUpper.Equals("X") Then
                mySelectorMapping = New SelectorMapping(iType, iTriggerXmlElement, iParamInstance)
                AddSelectorMappingToCacheReplacing(iType, iTriggerXmlElement, mySelectorMapping)
            Else
                mySelectorMapping = New SelectorMapping(iType, iTriggerXmlElement)
                AddSelectorMappingToCacheReplacing(iType, iTriggerXmlElement, mySelectorMapping)
            End If
        End If
        'check if single value path for selector available
        Dim myXmlNode As XmlNode = iTriggerXmlElement.SelectSingleNode(".//bi:single_value_selection", BINamespaceManager.xmlnsmgr)
        Dim myElement As XmlElement
        ' When the trigger has no single-value element, the stored path is cleared. With a
        ' wildcard, the getter still returns the virtual path.
        If myXmlNode Is Nothing Then
            mySelectorMapping.SingleValueXPath = Nothing
        ElseIf TypeOf myXmlNode Is XmlNode Then
            myElement = CType(myXmlNode, XmlElement)
            Dim paramValueAsString As String = myElement.GetAttribute("parameter")
            If Not paramValueAsString Is Nothing AndAlso Not paramValueAsString.Equals(String.Empty) Then
                ' When a parameter instance is given, the path comes from that instance and the
                ' attribute only has to be non-empty. Without an instance, the attribute's path is
                ' converted.
                If Not iParamInstance Is Nothing Then
                    Dim relXPath As String = iParamInstance.getParamXPathBelowContext()
                    'we need the path below the bi:param, i.e. remove 'bi:param[@name="xyz"] from the beginning
                    Do While relXPath.StartsWith("bi:param[@name=""""]/")
                        relXPath = relXPath.Substring("bi:param[@name=""""]/".Length)
                    Loop
                    mySelectorMapping.SingleValueXPath = relXPath
                Else
                    mySelectorMapping.SingleValueXPath = ConvertPathToXPathAddingBiParamIfNecessary(paramValueAsString, iParamInstance)
                End If
                ' Only this branch sets a mode, so a trigger without a single-value element keeps
                ' the mode it was constructed or cached with.
                mySelectorMapping.SelectorMode = SelectorMapping.SelectorMappingMode.SingleValue
            Else
                tracer.Fail("Metadata for item/command " & iType & " are incorrect it seems. They lack a 'parameter' attribute value in the 'bi:single_value_selection' of trigger path '" & iTriggerXmlElement.GetAttribute("parameter") & "'.", "")
            End If
        End If
        'check if multiple single value path for selector available
        myXmlNode = iTriggerXmlElement.SelectSingleNode(".//bi:multiple_single_value_selection", BINamespaceManager.xmlnsmgr)
        ' Both multiple-value paths are cleared when the trigger lacks that element, which rules
        ' out the MultiSingleValue branch below.
        If myXmlNode Is Nothing Then
            mySelectorMapping.MultipleSingleValueXPath = Nothing
            mySelectorMapping.MultipleSingleValueListXPath = Nothing
        ElseIf TypeOf myXmlNode Is XmlNode Then
            myElement = CType(myXmlNode, XmlElement)
        End If
        ' A non-Nothing single-value path wins, and because of the getter, every wildcard mapping
        ' lands here. Otherwise both multiple-value paths are needed, and with neither a failure
        ' is reported.
        If Not mySelectorMapping.SingleValueXPath Is Nothing Then
            iContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.SingleValue
            iContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.SingleValue
            iContext.SelectionObject.HierMultiplicity = SELTMultiplicity.SingleValue
            iContext.SelectionObject.UseConcatenatedValue = True
        ElseIf Not mySelectorMapping.MultipleSingleValueXPath Is Nothing AndAlso Not mySelectorMapping.MultipleSingleValueListXPath Is Nothing Then
            iContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.MultiSingleValue
            iContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.MultiSingleValue
            iContext.SelectionObject.HierMultiplicity = SELTMultiplicity.MultiSingleValue
            iContext.SelectionObject.UseConcatenatedValue = True
        Else
            tracer.Fail("Inconsistency in implementation between metadata and code.", "")
        End If
        ' Fixed capabilities: hierarchies are off, while history, favourites, value help and
        ' direct values are on.
        iContext.SelectionObject.AllowHierarchies = False
        iContext.SelectionObject.AllowHistory = True
        iContext.SelectionObject.AllowFavourites = True
        iContext.SelectionObject.AllowValueHelp = True
        iContext.SelectionObject.AllowValues = True

        Return mySelectorMapping
    End Function

#Region "caching"
    ''' <summary>
    ''' Returns Nothing when either the type or the trigger element is not cached; the caller must
    ''' handle that case.
    ''' </summary>
    Private Shared Function GetSelectorMappingFor(ByRef iType As String, ByRef iTrigger As XmlElement) As SelectorMapping
        Dim cacheHashtabTypeSpec As Hashtable
        If lTypeCacheHashtable.ContainsKey(iType) Then
            cacheHashtabTypeSpec = CType(lTypeCacheHashtable.Item(iType), Hashtable)
            If cacheHashtabTypeSpec.ContainsKey(iTrigger) Then
                Return CType(cacheHashtabTypeSpec.Item(iTrigger), SelectorMapping)
            Else
                'no entry for metadata of item
                Return Nothing
            End If
        Else
            'no hashtable for type - return null
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Creates the inner table for a type on first use. Entries are replaced by Remove then Add,
    ''' because Hashtable.Add throws on a duplicate key.
    ''' </summary>
    Private Shared Sub AddSelectorMappingToCacheReplacing(ByRef iType As String, ByRef iTrigger As XmlElement, ByRef iSelectorMapping As SelectorMapping)
        tracer.Assert(Not iSelectorMapping Is Nothing, "No information provided")
        tracer.Assert(Not (iType Is Nothing OrElse iType.Equals(String.Empty)), "No information provided")
        tracer.Assert(Not iTrigger Is Nothing, "No information provided")
        Dim cacheHashtabTypeSpec As Hashtable
        If lTypeCacheHashtable.ContainsKey(iType) Then
            cacheHashtabTypeSpec = CType(lTypeCacheHashtable.Item(iType), Hashtable)
        Else
            cacheHashtabTypeSpec = New Hashtable
            lTypeCacheHashtable.Add(iType, cacheHashtabTypeSpec)
        End If
        If cacheHashtabTypeSpec.ContainsKey(iTrigger) Then
            'replacing 'hack', if found first time is part of the cache
            cacheHashtabTypeSpec.Remove(iTrigger)
            cacheHashtabTypeSpec.Add(iTrigger, iSelectorMapping)
        Else
            cacheHashtabTypeSpec.Add(iTrigger, iSelectorMapping)
        End If
    End Sub
#End Region
#End Region
End Class
