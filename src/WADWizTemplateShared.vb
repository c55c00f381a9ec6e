' Holds the shared state and helpers for a template wizard. It loads an XML dialog configuration,
' prepares a per-user working folder, and moves web templates between local files, backend dialogs
' and in-memory WebTemplate objects. Init must run first, because sXMLConfig is assigned only
' there, and the type-name, output-generator and assembly-info lookups all query it. TempDir
' mirrors the application folder into a temp folder once per assembly version; OpenTemplate and
' UploadTemplate pass templates through files in that folder, using LoadTemplate and
' GenerateTemplate to convert between files and templates. Pattern templates are resolved by type
' name to dialog-path and transform documents, and ExpandTemplate either applies the transform or
' falls back to StripInitialPattern.
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.common.BExXMLServices
Imports System.IO
Imports com.sap.bi.et.wad.wadconst

Imports com.sap.bi.et.wad.WADBackend

Public Class WADWizTemplateShared

    ''' <summary>
    ''' RootDir and TempDir recompute their cached path whenever the cache equals this value.
    ''' </summary>
    Private Const cFNDir As String = ""
    Private Const cFNOut As String = "outtemplate.htm"
    Private Const cFNin As String = "intemplate.htm"
    Private Const cFNXMLout As String = "outputdata.xml"
    Private Const cFNXMLin As String = "inputdata.xml"
    ''' <summary>
    ''' Name, inside TempDir, of the file OpenTemplate writes a downloaded template to before it
    ''' reloads it through LoadTemplate.
    ''' </summary>
    Private Const cFNTempTemplate As String = "temptemplate.html"
    ''' <summary>
    ''' Name, inside TempDir, of the file UploadTemplate generates before it hands the file to the
    ''' backend upload.
    ''' </summary>
    Private Const cFNOutTempTemplate As String = "tempouttemplate.html"
    ''' <summary>
    ''' Cache for RootDir, filled on first read.
    ''' </summary>
    Private Shared msRootDir As String = ""
    ''' <summary>
    ''' Cache for TempDir; ResetTempDir clears it so the next read repeats the timestamp check and
    ''' the folder sync.
    ''' </summary>
    Private Shared msTempDir As String = ""

    ''' <summary>
    ''' Built in the shared constructor around msController; LoadTemplate and OpenTemplate create
    ''' every template through it.
    ''' </summary>
    Public Shared msTemplateFactory As WebTemplateFactory
    Private Shared msController As WADSnapShots.UDController

    Private Const cTreeWorkbook As Byte = 1
    Private Const cTreeQuery As Byte = 2
    Private Const cTreeAlert As Byte = 3

    Private Const cIconWorkbook As Int16 = 686
    Private Const cIconQuery As Int16 = 245
    Private Const cIconAlert As Int16 = 820

    Private Const cGUIDWorkbook As Byte = 3
    Private Const cGUIDQuery As Byte = 18
    Private Const cGUIDAlert As Byte = 18

    ''' <summary>
    ''' Same storage as the sWorksetPage property, so a write through either name is seen by both.
    ''' </summary>
    Public Shared sTemplate As WebTemplate
    Public Shared sLastOpenedFileName As String = ""
    Private Const cConfigLocationDefault As String = "NewDialogTree.xml"
    Public Shared sSAPConnection As BExSAPConnection
    ''' <summary>
    ''' Starts as the relative default; Init overwrites it with the file actually loaded, or with
    ''' "--none--" when no configuration could be read.
    ''' </summary>
    Public Shared sConfigLocation As String = cConfigLocationDefault
    ''' <summary>
    ''' Assigned only in Init; before that, IsKnownTypeName, GetOutputGenerator and AssemblyInfo
    ''' would dereference Nothing.
    ''' </summary>
    Public Shared sXMLConfig As Xml.XmlDocument
    Public Shared TrcSwitch As TraceSwitch
    ''' <summary>
    ''' Cache of dialog-path nodes keyed by the exact type-name string, filled by DialogPathNode
    ''' unless the registry reload flag is set.
    ''' </summary>
    Private Shared sDlgPAths As New Hashtable
    Public Shared sFileVersion As String
    Public Shared Function FindTemplateType(ByVal iFilename As String) As WebTemplate

    End Function

#Region " Allow process tracing"
#End Region
 
    ''' <summary>
    ''' Responsible for getting (a) root directory 
    ''' the root directory is absolute 
    ''' it has write access
    ''' and possibly resides on the network
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property RootDir() As String
        Get
            ' Computed once from the entry assembly's folder and then reused.
            If msRootDir = cFNDir Then
                msRootDir = BExFileServices.GetEntryAssemblyDirectory
            End If
            Return msRootDir
        End Get
    End Property
    ''' <summary>
    ''' Responsible for transporting a local "template" dir to a working 'in' and 'out' directory
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property TempDir() As String
        Get
            ' The first read after start-up or after ResetTempDir rebuilds the folder; later reads
            ' return the cached path unchanged.
            If msTempDir = cFNDir Then
                msTempDir = BExFileServices.GetTempPathFN() & "TemplateWizard" & "\"
                ' Despite its name, True here means the folder is already current and the sync is
                ' skipped.
                Dim lDoCopy As Boolean = False
                Try
                    If File.Exists(msTempDir & "tmstmp.txt") Then
                        Dim loFile As System.IO.StreamReader
                        loFile = File.OpenText(msTempDir & "tmstmp.txt")
                        Dim lstmp As String
                        lstmp = loFile.ReadToEnd
                        ' The timestamp file holds the executing assembly's file version; a match
                        ' means an earlier run already copied this version's files.
                        If lstmp = Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion.ToString Then
                            lDoCopy = True
                        End If
                        loFile.Close()
                    End If
                Catch ex As Exception
                    ' A missing or unreadable stamp only leaves lDoCopy False, which forces a
                    ' fresh sync below.
                    Log.Debug.Exception(" no timestamp or error reading", ex)
                End Try
                If Not lDoCopy Then
                    ' Copies RootDir into the temp folder; the stamp is rewritten only after this
                    ' copy, so a failed copy leaves no matching stamp.
                    BExFileServices.SynchronizeDirectoriesFN(RootDir, msTempDir, False, False, Nothing)
                    'write a timestamp file
                    Try
                        ' The old stamp is removed before writing; a failure here is ignored and
                        ' the StreamWriter below overwrites the file anyway.
                        File.Delete(msTempDir & "tmstmp.txt")
                    Catch ex As Exception
                    End Try
                    Try
                        Dim loFile As IO.StreamWriter
                        loFile = New IO.StreamWriter(msTempDir & "tmstmp.txt")
                        loFile.Write(Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion.ToString)
                        loFile.Close()
                    Catch ex As Exception
                        Log.Debug.Exception("$Error writing Timestamp", ex)
                    End Try
                    lDoCopy = True
                End If
            End If
            Return msTempDir
        End Get
    End Property
    ''' <summary>
    ''' Sets the cache back to an empty string, so the next TempDir read recomputes the folder and
    ''' rechecks the version stamp.
    ''' </summary>
    Public Shared Sub ResetTempDir()
        msTempDir = ""
    End Sub

    ''' <summary>
    ''' Returns a new template whose XML is the file's raw text. On any read or parse error it
    ''' returns Nothing and puts the exception message in iErrMsg; on success iErrMsg is left
    ''' untouched.
    ''' </summary>
    Public Shared Function LoadTemplate(ByVal iFileName As String, ByRef iErrMsg As String) As WebTemplate
        Try
            Dim lTemplate As WebTemplate = msTemplateFactory.CreateNewTemplate(False, "", "")
            lTemplate.SetXMLFromStringDirect(File.ReadAllText(iFileName))
            Return lTemplate
        Catch ex As Exception
            iErrMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ' following are helper functions which are evil hacks to make the pattern/wizard merger work as intended
    Private Shared Function IsKnownTypeName(ByVal iTypename As String) As Boolean
        Dim lltmpnode As Xml.XmlNode
        lltmpnode = sXMLConfig.SelectSingleNode("//tw:dialogpaths/tw:dialogpath[@name='" & iTypename.ToUpper & "']", wadconst.BINamespaceManager.xmlnsmgr)
        If lltmpnode Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function


    ' maps different input types to the output type, or unknown type to the Workset type
    ' eNewTypename contains the wanted name 
    ' this only returns if eNewTypename is L_CASUAL_USER or sth like this is an exists in the config
    Private Shared Function IsKnownInputTypeName(ByVal iTypename As String, ByRef eNewTypename As String) As Boolean
        Dim lltmpnode As Xml.XmlNode

        lltmpnode = sXMLConfig.SelectSingleNode("//tw:inputtypemaps/tw:inputtypemap[@typename='" & iTypename.ToUpper & "']", wadconst.BINamespaceManager.xmlnsmgr)
        If lltmpnode Is Nothing Then
            'we have an unknown incoming type
        Else
            eNewTypename = BExXMLShared.ParseAttrStringVal(lltmpnode, "newtypename", "")
            If iTypename = "" Then
                Return False
            End If
            If Not IsKnownTypeName(eNewTypename) Then
                Return False
            Else
                Return True
            End If
        End If
        lltmpnode = sXMLConfig.SelectSingleNode("//tw:dialogpaths/tw:dialogpath[@name='" & iTypename.ToUpper & "']", wadconst.BINamespaceManager.xmlnsmgr)
        If lltmpnode Is Nothing Then
            Return False
        Else
            eNewTypename = iTypename.ToUpper
            Return True
        End If

    End Function

    ''' <summary>
    ''' Runs before any shared member is first used, so msTemplateFactory is never Nothing when
    ''' LoadTemplate or OpenTemplate reach it.
    ''' </summary>
    Shared Sub New()
        msController = New WADSnapShots.UDController
        msTemplateFactory = New WebTemplateFactory(msController)
    End Sub

    ''' <summary>
    ''' Call UI to get a file
    ''' HACK Should be callable with or without a Scope. 
    ''' </summary>
    ''' <param name="cMessage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ' HACK Client code should not handle errors
    Public Shared Function OpenTemplate(ByRef cMessage As String) As WebTemplate
        ' Filled ByRef by the dialog overload of OpenTemplate, which also writes any error into
        ' cMessage.
        Dim TemplateTechname As String
        Dim lcurs As Windows.Forms.Cursor
        lcurs = Windows.Forms.Cursor.Current
        ' The wait cursor is shown while the template is fetched; both normal exits put the saved
        ' cursor back.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        If OpenTemplate(TemplateTechname, cMessage) Then
            Dim lTMP As WebTemplate
            Dim lTMPWebRDTemplate As WebTemplate = CType(WADBackendTemplateServices.LoadTemplateBW(TemplateTechname, " ", msTemplateFactory, "c:\", True, False), WebTemplate)
            If lTMPWebRDTemplate Is Nothing Then Return Nothing
            ' The backend template is written to disk and read back through LoadTemplate, so the
            ' returned object comes from msTemplateFactory and holds only the valid document text.
            ' If that reload fails, the error text is dropped and Nothing is returned.
            Dim ltmptempfn As String = TempDir() & cFNTempTemplate
            BExFileServices.StringToFileFN(ltmptempfn, lTMPWebRDTemplate.ValidDocumentText)
            Dim lErrmsg As String = ""
            lTMP = LoadTemplate(ltmptempfn, lErrmsg)
            '64299 - don't call notifyopen here as it will be timestamped with creation time rather than open time
            Windows.Forms.Cursor.Current = lcurs
            Return lTMP
        Else
            Windows.Forms.Cursor.Current = lcurs
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Call UIs to get a filename
    '''     call the filegenerator on a dict DataFile (either output or input)
    '''     analyze that file
    ''' </summary>
    ''' <param name="iWorksetPage"></param>
    ''' <param name="EMessage"></param>
    ''' <remarks></remarks>
    ' HACK Client should not handle error code
    Public Shared Sub GenerateTemplate(ByVal iWorksetPage As WebTemplate, ByRef EMessage As String)
        ' Passes the literal string "nothing" as the target file name.
        GenerateTemplate(iWorksetPage, "nothing", EMessage, False)
    End Sub
    ''' <summary>
    ''' Writes the template's valid document text to iFileName. It returns True on success; on
    ''' failure it returns False with the exception message in EMessage.
    ''' </summary>
    Public Shared Function GenerateTemplate(ByVal iWorksetPage As WebTemplate, _
                                            ByVal iFileName As String, _
                                            ByRef EMessage As String, _
                                            Optional ByVal iToBW As Boolean = False) As Boolean
        Try
            BExFileServices.StringToFileFN(iFileName, iWorksetPage.ValidDocumentText)
            Return True
        Catch ex As Exception
            EMessage = ex.Message
            Return False
        End Try
    End Function

    Private Shared Function GetOutputGenerator(ByVal iType As String) As String
        If iType Is Nothing OrElse iType = "" Then
            Return BExXMLServices.BExXMLShared.ParseStringVal(sXMLConfig, "//tw:outputfilter[@default='true']/@outputgenerator", wadconst.BINamespaceManager.xmlnsmgr, "WebTemplate.cmd")
        Else
            Return BExXMLServices.BExXMLShared.ParseStringVal(sXMLConfig, "//tw:dialogpaths/tw:dialogpath[@name='" & iType.ToUpper & "']/@outputgenerator", wadconst.BINamespaceManager.xmlnsmgr, "WebTemplate.cmd")
        End If
    End Function

    Private Shared Function GetTempFilename() As String
        Return TempDir() & cFNOutTempTemplate
    End Function

    Public Shared Function UploadTemplate(ByVal iWorksetpage As WebTemplate, ByRef aMessage As String, ByRef aTemplateTechname As String, ByVal iForm As System.Windows.Forms.Form) As Boolean
        ' A lost connection gets one reconnect attempt; the second check decides whether saving
        ' can go on.
        If Not CommunicationFactory.Connected Then
            WADOSDialogues.InitRfcConnection(True)
        End If
        If Not CommunicationFactory.Connected Then
            aMessage = "Connection to BW failed "
            Return False
        End If
        Dim lWOSC As WADObjectSaveContext
        ' Lets the user choose where to save; a cancelled dialog yields Nothing.
        lWOSC = WADOSDialogues.CallSaveDialogForTemplate(aTemplateTechname, Nothing, iForm, False)
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        If lWOSC Is Nothing Then
            aMessage = "Save operation cancelled/aborted"
            Return False
        Else
            ' The technical name picked in the dialog is written into the template before it is
            ' serialized, so the uploaded file carries it.
            iWorksetpage.TechName = lWOSC.TechName
            Dim lfnout As String = GetTempFilename()
            ' The template is serialized to TempDir's out-template file first; a write failure
            ' returns False with GenerateTemplate's message left in aMessage.
            If GenerateTemplate(iWorksetpage, lfnout, aMessage, False) Then
                If WADBackendTemplateServices.UploadTemplate(lfnout, lWOSC) Then
                    aMessage = "Template Saved"
                    Return True
                Else
                    aMessage = "Save operation failed"
                    Return False
                End If
            Else
                Return False
            End If
        End If


    End Function
    Public Shared Sub ClearStorage(ByVal worksetpage As WebTemplate)
    End Sub

    ''' <summary>
    ''' Builds a diagnostic block with one line per item. The config name falls back to "unknown"
    ''' when the loaded configuration has no TemplateWizardconfig name attribute.
    ''' </summary>
    Public Shared Function AssemblyInfo() As String
        Return vbCrLf & "Location=" & System.Reflection.Assembly.GetExecutingAssembly.Location & _
                vbCrLf & "Build=" & Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion & _
                vbCrLf & "CDir=" & Directory.GetCurrentDirectory & _
                vbCrLf & "ConfigLoc= " & sConfigLocation & _
                vbCrLf & "Config= " & BExXMLShared.ParseStringVal(sXMLConfig, "//tw:TemplateWizardconfig/@name", wadconst.BINamespaceManager.xmlnsmgr, "unknown")
    End Function
    Public Shared Property sWorksetPage() As WebTemplate
        Get
            Return sTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            sTemplate = Value
        End Set
    End Property

    Public Shared Sub Init()
        ' Opens the trace only when no trace with the "WAD" prefix is already active.
        If BExTrace.APPPrefix <> "WAD" Then BExTrace.OpenTrace("TWIZ", TraceLevel.Off, "0")
        Log.Push(DateTime.Now.ToLongDateString)
        Log.Push(System.Reflection.Assembly.GetExecutingAssembly.FullName)
        OutputAssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly)
        Log.Push("cmdline=>" & Environment.CommandLine & "<")
        Log.Push("currentdir=>" & Environment.CurrentDirectory() & "<")
        ' A fresh document is created on every call, so calling Init again discards the previous
        ' configuration.
        sXMLConfig = New BExXMLServices.BExXMLDoc
        Try
            ' if a commandline parameter is "-cfg" then use
            If BExEnvironment.Commandline.HasArg("-cfg") Then
                Try
                    sConfigLocation = BExEnvironment.Commandline.ArgValue("-cfg", "")
                    Log.Push("$ get cmdline config from " & sConfigLocation)
                    sXMLConfig.Load(sConfigLocation)
                Catch ex As Exception
                    Log.Debug.Exception("$ config from env failed ", ex)
                    Log.Push("$ get cmdline config from " & sConfigLocation)
                    sConfigLocation = BExFileServices.ResolveFilename(wadconst.Resources.DialogConfigNewFile)
                    Log.Push("$ get config from " & sConfigLocation)
                    sXMLConfig.Load(sConfigLocation)

                End Try
            Else
                ' try default
                Try
                    sConfigLocation = cConfigLocationDefault
                    sXMLConfig.Load(sConfigLocation)
                Catch ex As Exception
                    sConfigLocation = BExFileServices.ResolveFilename(wadconst.Resources.DialogConfigNewFile)
                    Log.Push("$ get config from " & sConfigLocation)
                    sXMLConfig.Load(sConfigLocation)

                    ' Only on the fallback path without "-cfg": when the backend is below the
                    ' required level, the PT_CASUAL_USER layout node is removed from the in-memory
                    ' configuration so that layout is not offered.
                    If Not info.Backend.isMinimumSP10 Then
                        Dim lnode As Xml.XmlNode = sXMLConfig.SelectSingleNode("//tw:layoutnode[@typename='PT_CASUAL_USER']", _
                                wadconst.BINamespaceManager.xmlnsmgr)
                        If lnode IsNot Nothing Then
                            lnode.ParentNode.RemoveChild(lnode)
                        End If
                    End If

                End Try
            End If
        Catch ex As Exception
            Log.Debug.Assert(False, "No information provided", "")
            Log.Debug.Exception("$ Missing/Malformed Configuration File !", ex)
            Message.MsgBox("Fatal: Malformed or missing Configuration file " & sConfigLocation, MsgBoxStyle.OkOnly, Nothing)
            sConfigLocation = "--none--"
            ' An empty placeholder document keeps later XPath lookups from throwing; they find
            ' nothing and return their defaults.
            sXMLConfig.LoadXml("<none/>")
        End Try
    End Sub

    ''' <summary>
    ''' "_BLANK" is always legal and the empty string never is. Any other name is legal if its
    ''' pattern file or dialog-path file resolves to an existing file, or if the metadata lists it
    ''' as a non-M item of class "PAT" or "TPL".
    ''' </summary>
    Public Shared Function IsLegalPatternTMPLName(ByVal iPatternTMPLName As String) As Boolean
        If (iPatternTMPLName = "_BLANK" Or iPatternTMPLName = String.Empty) Then
            Return (iPatternTMPLName = "_BLANK")
        End If
        'do we have an idea which one it is???
        Dim lPTTName As String = MakePatternTMPLFileName(iPatternTMPLName)
        If File.Exists(BExFileServices.ResolveFilename(lPTTName)) Then Return True
        Dim lDlgPtTName As String = MakePatternTMPLDialogFileName(iPatternTMPLName)
        If File.Exists(BExFileServices.ResolveFilename(lDlgPtTName)) Then Return True
        If WADcMetadata.hasNonMItem(iPatternTMPLName) Then
            Select Case WADcMetadata.getNonMItem(iPatternTMPLName).ItemClass
                Case "PAT", "TPL"
                    Return True
            End Select
        End If
        Return False
    End Function
    Public Shared Function MakePatternTMPLFileName(ByVal iName As String) As String
        ' E.g. the name "ABC" gives WADMDLANGMDITEM & "ABC\ABC.xml"; the two helpers below share
        ' the same per-name folder.
        Return WADDirectories.WADMDLANGMDITEM & iName & "\" & iName & ".xml"
    End Function
    Public Shared Function MakePatternTMPLDialogFileName(ByVal iName As String) As String
        Return WADDirectories.WADMDLANGMDITEM & iName & "\DIALOGPATH.xml"
    End Function
    Public Shared Function MakePatternTMPLTransformFileName(ByVal iName As String) As String
        Return WADDirectories.WADMDLANGMDITEM & iName & "\WIZARDEXPAND.xml"
    End Function


    ''' <summary>
    ''' An empty string means either no dialog path was found or it has no version attribute, since
    ''' GetAttribute returns an empty string for a missing attribute.
    ''' </summary>
    Public Shared Function GetPatternVersion(ByVal iTypename As String) As String
        Dim lNode As Xml.XmlNode = DialogPathNode(iTypename)
        If lNode Is Nothing Then Return String.Empty
        Return CType(lNode, xml.XmlElement).GetAttribute("version")
    End Function

    Public Shared Function DialogPathNode(ByVal iTypeName As String) As Xml.XmlNode
        'Local Copy?
        If iTypeName = String.Empty Then Return Nothing
        ' With the registry flag AlwaysReloadThePatternWizardFile set, the cache is bypassed and
        ' the file is read on every call.
        If Not Common.BExRegistryServices.RegistryGetBool("WAD", "AlwaysReloadThePatternWizardFile", False) Then
            If sDlgPAths.ContainsKey(iTypeName) Then
                Return DirectCast(sDlgPAths(iTypeName), Xml.XmlNode)
            End If
            Dim lFileName As String = ""
            Try
                lFileName = BExFileServices.ResolveFilename(MakePatternTMPLDialogFileName(iTypeName))
                ' A missing file is not cached, so a file added later is picked up by the next
                ' call.
                If Not File.Exists(lFileName) Then Return Nothing
                Dim ldoc As Xml.XmlDocument = New BExXMLDoc
                ldoc.Load(lFileName)
                Dim lPatDP As Xml.XmlNode = ldoc.SelectSingleNode("//tw:dialogpath[@name='" & iTypeName & "']", wadconst.BINamespaceManager.xmlnsmgr)
                ' The result is cached even when no matching dialogpath element exists, so later
                ' calls return that cached Nothing without reading the file again.
                sDlgPAths.Add(iTypeName, lPatDP)
                Return lPatDP
            Catch ex As Exception
                Log.Debug.Exception("$ Error accessing file: " & lFileName, ex)
                Return Nothing
            End Try
        Else
            Dim lFileName As String = ""
            Try
                lFileName = BExFileServices.ResolveFilename(MakePatternTMPLDialogFileName(iTypeName))
                If Not File.Exists(lFileName) Then Log.Trace.Fail("requested file does not exist!", "") : Return Nothing
                Dim ldoc As Xml.XmlDocument = New BExXMLDoc
                ldoc.Load(lFileName)
                Return ldoc.SelectSingleNode("//tw:dialogpath[@name='" & iTypeName & "']", wadconst.BINamespaceManager.xmlnsmgr)
            Catch ex As Exception
                Log.Debug.Exception("$ Error accessing file: " & lFileName, ex)
                Return Nothing
            End Try
        End If
    End Function

    Public Shared Function ExpandTemplate(ByVal iTemplate As WebTemplate) As Boolean
        ' An empty type only logs a failure; processing continues, and the transform lookup for
        ' that type decides the outcome.
        Dim ltype As String = iTemplate.CWTypeName
        If ltype = String.Empty Then
            Log.Debug.Fail("NO TYPE!", "")
        End If
        'find transform file
        Dim lFileName As String = ""
        Try
            lFileName = BExFileServices.ResolveFilename(MakePatternTMPLTransformFileName(ltype))
            Dim ldoc As Xml.XmlDocument = ResolvePatternTMPLTransform(ltype)
            ' Without a transform, the pattern markup is stripped and the call still counts as
            ' success.
            If ldoc Is Nothing Then
                ' in this case strip the initial pattern in the xml
                Log.Push("Strip initial pattern for PTT " & ltype)
                Log.Trace.Fail("Strip initial pattern for PTT " & ltype, "")
                StripInitialPattern(iTemplate)
                Return True
            End If
            ' if PatternTemplate
            Dim loTMPDoc As BExXMLDoc = iTemplate.XML
            Dim loNode As Xml.XmlNode = loTMPDoc.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr)
            ' The template's document is replaced by the first bi:pattern element alone, which
            ' then becomes the input of the XSLT. If there is no such element, the exception is
            ' caught below and the template is stripped instead.
            iTemplate.SetXMLFromStringDirect(loNode.OuterXml)
            '
            ' HACK : NOTE: OBVIOUSLY this is original content, but we have deleted it
            ' so we take the kludge that below will work by 
            ' taking the transform, repacking the kludge, transforming it,
            ' and then dropping the kludge... yuk!
            iTemplate.XML.TransformInplace(ldoc, New Xml.Xsl.XsltArgumentList)
            ' Marked pattern-based only after the transform succeeded.
            iTemplate.TemplateType = IWebTemplate.EnumTemplateType.Patternbased
            Return True
        Catch ex As Exception
            Log.Debug.Exception("$ Error accessing file/Transforming file: " & lFileName, ex)
            Log.Trace.Exception(ex, Nothing)
            ' On any failure the template is stripped of its pattern markup and False is returned,
            ' so callers get a pattern-free template either way.
            StripInitialPattern(iTemplate)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the transform to a copy of the whole template rather than to its bi:pattern element,
    ''' then shows the result through notepad. The template itself changes only on the no-transform
    ''' and error paths, where its pattern markup is stripped.
    ''' </summary>
    Public Shared Function PreviewExpandTemplate(ByVal iTemplate As WebTemplate) As Boolean
        Dim TmpTemplate As New BExXMLDoc
        TmpTemplate.LoadXml(iTemplate.XML.OuterXml)
        Dim ltype As String = iTemplate.CWTypeName
        If ltype = String.Empty Then
            Log.Debug.Fail("NO TYPE!", "")
        End If
        'find transform file
        Dim lFileName As String = ""
        Try
            lFileName = BExFileServices.ResolveFilename(MakePatternTMPLTransformFileName(ltype))
            Dim ldoc As Xml.XmlDocument = ResolvePatternTMPLTransform(ltype)
            If ldoc Is Nothing Then
                ' in this case strip the initial pattern in the xml
                Log.Push("Strip initial pattern for PTT " & ltype)
                Log.Trace.Fail("Strip initial pattern for PTT " & ltype, "")
                StripInitialPattern(iTemplate)
                Return True
            End If
            ' if PatternTemplate
            '
            ' HACK : NOTE: OBVIOUSLY this is original content, but we have deleted it
            ' so we take the kludge that below will work by 
            ' taking the transform, repacking the kludge, transforming it,
            ' and then dropping the kludge... yuk!
            TmpTemplate.TransformInplace(ldoc, New Xml.Xsl.XsltArgumentList)
            ' A fresh temp name with ".txt" appended, so each preview writes its own file.
            Dim ltemptextfilename As String = BExFileServices.GetTempFileNameFN() & ".txt"
            BExFileServices.StringToFileFN(ltemptextfilename, TmpTemplate.OuterXml)
            BExFileServices.ExecuteBatchFN("notepad", ltemptextfilename, True, 5000)
            Return True
        Catch ex As Exception
            Log.Debug.Exception("$ Error accessing file/Transforming file: " & lFileName, ex)
            Log.Trace.Exception(ex, Nothing)
            StripInitialPattern(iTemplate)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The transform is taken from metadata first, unless the registry reload flag is set; if that
    ''' entry is absent or does not parse, the per-type WIZARDEXPAND.xml on disk is tried.
    ''' </summary>
    Private Shared Function ResolvePatternTMPLTransform(ByVal iTypeName As String) As Xml.XmlDocument
        ' try blob first before disc
        Dim lsFName As String
        Dim lDataEntry As wadConst.WADcMetadata.MITEMDataEntry
        lDataEntry = WADcMetadata.getItemData(iTypeName, "PTT", -1)
        Dim lAlwaysReload As Boolean = Common.BExRegistryServices.RegistryGetBool("WAD", "AlwaysReloadThePatternWizardFile", False)
        If Not lDataEntry Is Nothing And Not lAlwaysReload Then
            Dim lxml As String = lDataEntry.Data
            Try
                Dim ldoc As New BExXMLDoc
                ldoc.LoadXml(lxml)
                Return ldoc
            Catch ex As Exception
                Log.Debug.Exception("Malformed or Empty IPT for Typename=" & iTypeName, ex)
            End Try
        End If
        'look on disk
        lsFName = BExFileServices.ResolveFilename(MakePatternTMPLTransformFileName(iTypeName))
        If Not File.Exists(BExFileServices.ResolveFilename(MakePatternTMPLTransformFileName(iTypeName))) Then
            'this is ok!
            'transform generation is not in the nonM init, so this is normal
            Log.Debug.Exception("$ Warning: Transform file " & MakePatternTMPLTransformFileName(iTypeName) & " not found (This may be intended) ", Nothing)
            ' Nothing here sends ExpandTemplate and PreviewExpandTemplate to their strip-only
            ' path.
            Return Nothing
        End If
        Dim ltrn As BExXMLDoc = New BExXMLDoc
        Try
            ltrn.LoadFileFN(lsFName)
        Catch ex As Exception
            Log.Debug.Exception("Malformed or Empty IPT File for Typename=" & iTypeName & " at " & lsFName, ex)
            ' An unreadable transform file is treated like a missing one.
            Return Nothing
        End Try
        Return ltrn
    End Function
    ''' <summary>
    ''' Open a query and load it into templatewizard
    ''' </summary>
    ''' <param name="QN"></param>
    ''' <param name="CN"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenQuery(ByRef QN As String, ByRef CN As String) As Boolean
        OpenQuery = WADOSDialogues.OpenQuery(QN, CN, Windows.Forms.Form.ActiveForm)
    End Function
    ''' <summary>
    ''' Open a view on a changecube (retrieve the changecube ID) and load the query into templatewizard
    ''' </summary>
    ''' <param name="VN"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenView(ByRef VN As String) As Boolean
        Return WADOSDialogues.OpenView(VN, String.Empty, Windows.Forms.Form.ActiveForm)
    End Function
    ''' <summary>
    ''' Open a template in BW and load it into templatewizard
    ''' </summary>
    ''' <param name="aTN">Template TN</param>
    ''' <param name="aMessage">Error Message</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenTemplate(ByRef aTN As String, ByRef aMessage As String) As Boolean
        'Open a template in BW and load it into templatewizard
        Return WADOSDialogues.OpenTemplate(aTN, aMessage, Windows.Forms.Form.ActiveForm)
    End Function

    ''' <summary>
    ''' Writes name, path and file version to the trace and stores the version in sFileVersion.
    ''' Errors are swallowed, so sFileVersion keeps its previous value when the version cannot be
    ''' read.
    ''' </summary>
    Public Shared Sub OutputAssemblyInfo(ByVal iAssembly As System.Reflection.Assembly)
        Try
            If Not iAssembly Is Nothing Then
                BExTrace.Write("Assembly.FullName:" & vbTab & iAssembly.FullName & vbLf)
                BExTrace.Write("Assembly.Path:" & vbTab & Diagnostics.FileVersionInfo.GetVersionInfo(iAssembly.Location).FileName & vbLf)
                sFileVersion = Diagnostics.FileVersionInfo.GetVersionInfo(iAssembly.Location).FileVersion
                BExTrace.Write("Assembly.Version:" & vbTab & sFileVersion)
                BExTrace.Write("-----------------------------------------------------" & vbLf)
            End If
        Catch ex As Exception
            ' Ignore if the file version is not available.
        End Try
    End Sub

    ''' <summary>
    ''' Removes every bi:initialpattern element, then every bi:pattern element. Each loop queries
    ''' again after each strip and ends when no match remains.
    ''' </summary>
    Public Shared Sub StripInitialPattern(ByVal iTemplate As WebTemplate)
        Log.Debug.Assert(Not iTemplate Is Nothing, "No information provided", "")
        Dim lpattern As Xml.XmlNode = iTemplate.XML.SelectSingleNode("//bi:initialpattern", wadconst.BINamespaceManager.xmlnsmgr)
        While Not lpattern Is Nothing
            ' A match that is the document root cannot be stripped out of its own document, so the
            ' whole document is replaced by an empty bisp root and that loop ends.
            If lpattern Is lpattern.OwnerDocument.DocumentElement Then
                iTemplate.XML.LoadXml("<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />")
                Exit While
            Else
                BExXMLShared.StripNode(lpattern)
            End If
            lpattern = iTemplate.XML.SelectSingleNode("//bi:initialpattern", wadconst.BINamespaceManager.xmlnsmgr)
        End While
        lpattern = iTemplate.XML.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr)
        While Not lpattern Is Nothing
            If lpattern Is lpattern.OwnerDocument.DocumentElement Then
                iTemplate.XML.LoadXml("<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />")
                Exit While
            Else
                BExXMLShared.StripNode(lpattern)
            End If
            lpattern = iTemplate.XML.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr)
        End While
    End Sub

End Class
