' Runs a multi-step template wizard as a view on a WebTemplate. SetCurrentStep reads the step
' definition for the template's type from the shared dialog-path configuration, initializes the
' single configurable pane with that step node, and decides which of Back, Next, Save, Finish and
' Validate are shown. Next and Back move CurrentStep by one, and Next does so only after the pane
' validates. Finish or Save expand the template, merge backend state, force a UTF-8 Content-Type
' meta tag and raise Wizard_Finished; Cancel or a failed expansion raise Wizard_Aborted. The
' view-interface part marks the view invalid on template or visibility changes and refreshes it
' either at once or through a two-second timer that is marshalled back to the UI thread.
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.ui.Forms
Imports System.Xml

Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExGlobal
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExSB

Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.WADBackend

Partial Public Class WADctlEditViewTemplateWizard
    Implements com.sap.bi.et.wad.pageobjects.IWADctlView

    ' PROPERTIES
    Private mCurrentStep As Integer = 0

    ''' <summary>
    ''' One-based index into the configured steps. SetCurrentStep turns 0 into 1 when a template is
    ''' present, and sets it back to 0 when there is none.
    ''' </summary>
    Public Property CurrentStep() As Integer
        Get
            Return mCurrentStep
        End Get
        Set(ByVal Value As Integer)
            mCurrentStep = Value
        End Set
    End Property

    ''' <summary>
    ''' Asks the template whether it still carries its initial pattern. oMyTemplate is dereferenced
    ''' directly, so a template must be set before this is read.
    ''' </summary>
    Public ReadOnly Property Blocking() As Boolean
        Get
            Return oMyTemplate.isInitialPattern()
        End Get
    End Property

    ''' <summary>
    ''' iSaveAs is True when raised from the Save button and False from Finish. The event arguments
    ''' are passed as Nothing.
    ''' </summary>
    Public Event Wizard_Finished(ByVal iSender As System.Object, ByVal iArgs As System.EventArgs, ByVal iSaveAs As Boolean)
    Public Event Wizard_Aborted(ByVal iSender As System.Object, ByVal iArgs As System.EventArgs)

    ''' <summary>
    ''' Assigns the field directly, so the MyTemplate setter and its OnTemplateSet refresh are
    ''' bypassed. It then builds the view for whatever CurrentStep holds, which is step 1 on a fresh
    ''' wizard.
    ''' </summary>
    Public Sub InitControl(ByVal iTemplate As WebTemplate) Implements IWADctlView.Init
        oMyTemplate = iTemplate
        ' not needed, just to be clean
        SetCurrentStep()

    End Sub
    Private mOnLastPage As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    ' METHODS


    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        FinishWizard(False)
    End Sub
    ''' <summary>
    ''' Shared by Finish (iSaveAs False) and Save (iSaveAs True); iSaveAs is only passed through to
    ''' Wizard_Finished.
    ''' </summary>
    Private Sub FinishWizard(ByVal iSaveAs As Boolean)
        ' If the current control rejects its input, the wizard stays on the current step and
        ' neither event is raised.
        If Not CurrentControl Is Nothing AndAlso Not CurrentControl.Validate() Then
            ' Problem with input --> back
            Exit Sub
        End If
        ' The registry flag defaults to False, so the question and the file copy happen only when
        ' it is configured. Any exception from the dialog or the write is swallowed so finishing
        ' continues.
        If BExRegistryServices.RegistryGetBool("WAD", "OFFLINE_MODE_PATTERN_WIZARD", False) Then
            Try
                If Message.QuestionYesNo("Update Unit Tests?", "Copy to veriinput?") = MsgBoxResult.Yes Then

                    oMyTemplate.XML.ToFileFN("P:\\700_SP_COR\\com.sap.bi.et.webapplicationdesigner\\WADPatternWizardDesigner\\bin\\veriinput\PATTERN_TEMPLATE.xml", True)
                End If
            Catch exGen As Exception
            End Try
        End If
        ' lOrg keeps the reference that was held before ExpandTemplate receives oMyTemplate. The
        ' cache reset, the merge and the meta-tag fix are all applied through that reference.
        Dim lOrg As WebTemplate = oMyTemplate
        ' we do not need a new template after expanding
        If Not WADWizTemplateShared.ExpandTemplate(oMyTemplate) Then
            ' On failure the user gets a status-bar error and Wizard_Aborted instead of
            ' Wizard_Finished.
            BExSB.BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.Error, "Template Generation Failed!"))
            RaiseEvent Wizard_Aborted(Me, Nothing)
        Else

            ' Clears the template's include-source cache before backend state is merged into it.
            lOrg.ResetIncludeTemplateSourcesChache()
            WADBackendTemplateServices.MergeTNTState(lOrg)

            ' Only the document's first child is passed, but the XPath inside uses //, so the
            ' search still covers the whole document.
            AdjustMetaTagIfNecessary(lOrg.XML.FirstChild)

            ' Only logs when no bi:pattern element is found; Wizard_Finished is raised either way.
            Log.Trace.Assert(Not CType(oMyTemplate.XML.SelectSingleNode("//bi:pattern", BINamespaceManager.xmlnsmgr), XmlElement) Is Nothing, "Pattern not included in generated Template!")

            RaiseEvent Wizard_Finished(Me, Nothing, iSaveAs)
        End If

    End Sub

    ' Change for OSS  469286, during the expansion of the template, suddenly there was not contentype anymore...
    Private Sub AdjustMetaTagIfNecessary(ByRef iRootElement As XmlNode)
        ' Reuses the first h:meta element whose http-equiv matches Content-Type
        ' case-insensitively, or appends a new meta element to the first h:head. It then
        ' overwrites both attributes. Example: http-equiv="content-type" with content "text/html;
        ' charset=iso-8859-1" ends up as http-equiv "Content-Type" with content "text/html;
        ' charset=utf-8".
        Dim lMetaElement As XmlElement = Nothing

        ' The h prefix is resolved through the shared namespace manager, so meta elements count
        ' only if they are in the namespace mapped to h.
        Dim lElList As XmlNodeList = iRootElement.SelectNodes("//h:meta", BINamespaceManager.xmlnsmgr)
        Dim lFound As Boolean = False


        If Not lElList Is Nothing AndAlso lElList.Count <> 0 Then
            Dim lNode As XmlNode
            For Each lNode In lElList
                If TypeOf (lNode) Is XmlElement Then
                    Dim lElement As XmlElement = lNode
                    Dim lAttrib As String = lElement.GetAttribute("http-equiv")
                    If String.Equals(lAttrib, "Content-Type", StringComparison.OrdinalIgnoreCase) Then
                        ' Only the Content-Type meta is reused and overwritten below; others,
                        ' such as a refresh meta, stay as they are.
                        lMetaElement = lElement
                        lFound = True
                        Exit For
                    End If
                End If
            Next
        End If

        ' Runs when there are no meta elements at all or none of them is a Content-Type meta.
        If Not lFound Then
            Dim lHeadNode As XmlNode = iRootElement.SelectSingleNode("//h:head", BINamespaceManager.xmlnsmgr)
            If (Not lHeadNode Is Nothing AndAlso TypeOf (lHeadNode) Is XmlElement) Then

                Dim lHead As XmlElement = CType(lHeadNode, XmlElement)
                ' The new element takes the literal namespace URI given here rather than the head
                ' element's namespace, and it becomes the last child of head.
                Dim lNewElement As XmlElement = lHead.OwnerDocument.CreateElement("meta", "http://www.w3.org/TR/REC-html40")
                lHead.AppendChild(lNewElement)
                lMetaElement = lNewElement
            Else
                Log.Trace.Fail("Template has no Head Tag. Can not adjust Meta Tag!", "")
            End If
        End If
        ' Change for OSS 469286
        lMetaElement.SetAttribute("http-equiv", "Content-Type")
        lMetaElement.SetAttribute("content", "text/html; charset=utf-8")

    End Sub
    ''' <summary>
    ''' Drops the template reference before aborting, so a later SetCurrentStep takes the
    ''' no-template path. The field is cleared directly, so no OnTemplateSet refresh runs.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        oMyTemplate = Nothing
        RaiseEvent Wizard_Aborted(Me, Nothing)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        FinishWizard(True)
    End Sub

    ''' <summary>
    ''' Runs a preview expansion only after the current control accepts its input. The wizard does
    ''' not finish and CurrentStep does not change.
    ''' </summary>
    Public Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        If Not CurrentControl Is Nothing AndAlso Not CurrentControl.Validate() Then
            ' Problem with input --> back
            Exit Sub
        End If
        WADWizTemplateShared.PreviewExpandTemplate(oMyTemplate)
    End Sub
    ''' <summary>
    ''' Clears the status bar through SetMessage, which turns the empty text into "". Two checks
    ''' follow: ValidateInput on the visible control found by walking the control tree, then
    ''' Validate on the cached CurrentControl. If either fails, the step stays where it is.
    ''' </summary>
    Public Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        SetMessage(Nothing, New CWControlEventArgs(""))
        btnBack.Visible = True
        Dim lCurrentCW As WADCWControl = GetVisibleCWControl(Me)
        If Not lCurrentCW Is Nothing AndAlso Not lCurrentCW.ValidateInput() Then
            ' Problem with input --> back
            Exit Sub
        End If
        ' VALIDATE keeps the Visible intact
        ' The current Control HAS to be visible
        If Not CurrentControl Is Nothing AndAlso Not CurrentControl.Validate() Then
            Exit Sub
        End If

        ' The step advances only after both checks pass. SetCurrentStep then rebuilds the pane and
        ' the buttons for the new step.
        CurrentStep = CurrentStep + 1

        SetCurrentStep()
    End Sub

    ''' <summary>
    ''' At step 1 or below, Back only hides itself. Otherwise it steps down by one, so step 3 goes
    ''' to 2 and SetCurrentStep rebuilds step 2.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        btnBack.Visible = True
        If CurrentStep <= 1 Then
            btnBack.Visible = False
            Exit Sub
        End If
        CurrentStep = CurrentStep - 1
        If CurrentStep = 0 Then
            Log.Debug.Fail("NOT ALLOWED", "")
            Log.Push("$NOT POSSIBLE!!!")
            SetCurrentStep()
        Else
            SetCurrentStep()
        End If
    End Sub

    Private Sub Hideall(ByVal ictlHost As com.sap.bi.et.wad.ui.Forms.Panel)
    End Sub
    ''' <summary>
    ''' Rebuilds the wizard for CurrentStep. It resolves the step node by its number, sets title and
    ''' description texts, initializes the pane with the template and step node, then sets the
    ''' visibility of every navigation button.
    ''' </summary>
    Private Sub SetCurrentStep()
        Hideall(pnlHost)
        CurrentControl = Nothing

        ' Example: a fresh wizard has 0 here and shows step 1.
        If CurrentStep = 0 Then CurrentStep = 1 ' Starting point in sequence -> yes, it has to start with 1.

        ' Go through standard paths for operating template 
        If oMyTemplate Is Nothing Then

            oMyTemplate = Nothing

            ' Without a template, only Save is offered and Next is hidden. The step is reset to 0,
            ' so the next call starts again at 1, and the pane stays current so a template type
            ' can be chosen.
            btnBack.Visible = False
            btnFinish.Visible = False
            btnSave.Visible = True
            btnSave.Enabled = True

            btnNext.Enabled = False
            btnNext.Visible = False
            SetMessage(Nothing, New CWControlEventArgs("Please double click template type to create new or choose source file "))
            ToolTip1.SetToolTip(btnNext, "Please double click template type to create new or choose source file ")
            CurrentStep = 0
            CurrentControl = CONFIGURABLEPANE
            Text = "Template Wizard"
            Return

        End If
        ' With a template present, Next starts out shown and enabled; the last-page check further
        ' down may hide it again.
        btnNext.Visible = True
        btnNext.Enabled = True
        ToolTip1.SetToolTip(btnNext, WADR3Text.WADText("600", "Continue to next wizard step"))

        ' A missing dialog path is reported to the user, but the method carries on with the
        ' lookups below.
        If WADWizTemplateShared.DialogPathNode(oMyTemplate.CWTypeName) Is Nothing Then
            Log.Debug.Assert(False, "No information provided", "")
            Log.Push("$ No Dialogpath for " + oMyTemplate.CWTypeName + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo())
            Message.MsgBox("Malformed Configuration file: No Dialogpath for " + oMyTemplate.CWTypeName + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo(), MsgBoxStyle.OkOnly, Nothing)
        End If
        ' Registers the URN root for this template type before the step control is initialized
        ' with its step node.
        SetBWTWizRootDir(oMyTemplate.CWTypeName)
        ' Steps are looked up by their @number attribute, not by position, so the configuration
        ' must number them 1..N without gaps for the step count and the lookup to agree. Past the
        ' last step or at a gap lStepNode is Nothing, which the checks below handle.
        Dim lStepNode As XmlNode = WADWizTemplateShared.DialogPathNode(oMyTemplate.CWTypeName).SelectSingleNode("./tw:step[@number=" + mCurrentStep.ToString() + "]", BINamespaceManager.xmlnsmgr)
        ' The count of all tw:step children gives the "of N" in the title and also drives the end
        ' and last-page checks.
        Dim lSteps As XmlNodeList = WADWizTemplateShared.DialogPathNode(oMyTemplate.CWTypeName).SelectNodes("./tw:step", BINamespaceManager.xmlnsmgr)
        Dim lname As String = ""
        Dim lNameNode As XmlNode = lStepNode?.SelectSingleNode("./tw:stepname", BINamespaceManager.xmlnsmgr)
        If Not lNameNode Is Nothing Then
            ' Texts come from the text pool by program and key, with the attribute values read as
            ' written, including the mixed-case CaPTION. A missing stepname only logs and leaves
            ' the name empty.
            lname = BExTextPool.BWTextReport(BExXMLShared.ParseAttrStringVal(lNameNode, "TEXTPROGRAM", ""), BExXMLShared.ParseAttrStringVal(lNameNode, "TEXTKEY", ""), BExXMLShared.ParseAttrStringVal(lNameNode, "CaPTION", ""))
        Else
            Log.Trace.Fail("Step " + mCurrentStep.ToString() + " does not have name. Use child XML: step/stepname[@program='' @key='']", "")
        End If
        Dim lDesc As String = ""
        Dim lDescNode As XmlNode = lStepNode?.SelectSingleNode("./tw:stepdesc", BINamespaceManager.xmlnsmgr)
        If Not lDescNode Is Nothing Then
            lDesc = BExTextPool.BWTextReport(BExXMLShared.ParseAttrStringVal(lDescNode, "TEXTPROGRAM", ""), BExXMLShared.ParseAttrStringVal(lDescNode, "TEXTKEY", ""), BExXMLShared.ParseAttrStringVal(lDescNode, "CaPTION", ""))
        Else
            Log.Trace.Fail("Step " + mCurrentStep.ToString() + " does not have descriptiion. Use child XML: step/stepdesc[@program='' @key='']", "")
        End If

        Dim lDesc2 As String = ""
        ' stepdesc2 is optional: its absence is not logged, and SetTitleInformation appends it
        ' after stepdesc with a space.
        Dim lDesc2Node As XmlNode = lStepNode?.SelectSingleNode("./tw:stepdesc2", BINamespaceManager.xmlnsmgr)
        If Not lDesc2Node Is Nothing Then
            lDesc2 = BExTextPool.BWTextReport(BExXMLShared.ParseAttrStringVal(lDesc2Node, "TEXTPROGRAM", ""), BExXMLShared.ParseAttrStringVal(lDesc2Node, "TEXTKEY", ""), BExXMLShared.ParseAttrStringVal(lDesc2Node, "CaPTION", ""))
        End If

        ' The title is set before the end check. Example: with 4 steps and CurrentStep 5, "Step 5
        ' of 4" is set just before the wizard finishes.
        SetTitleInformation(lname, lDesc, lDesc2, CurrentStep, lSteps.Count)
        ' Stepping past the last configured step finishes the wizard exactly as the Finish button
        ' would, without the Save-as flag.
        If mCurrentStep > lSteps.Count Then
            Log.Debug.Fail("Stepped past end ! ", "")
            btnFinish_Click(Nothing, Nothing)
            Exit Sub
        End If
        If lStepNode Is Nothing Then
            Log.Debug.Assert(False, "No information provided", "")
            Log.Push("$ No Dialogpath for " + oMyTemplate.CWTypeName + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo())
            Message.MsgBox("Malformed Configuration file: No Dialogpath for " + oMyTemplate.CWTypeName + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo(), MsgBoxStyle.OkOnly, Nothing)
        End If
        ' @last can mark an earlier step as final. Reaching the step count also sets the flag, and
        ' a True from @last is never cleared. Example: 4 steps and CurrentStep 4 give True even
        ' without @last.
        mOnLastPage = BExXMLShared.ParseAttrBoolVal(lStepNode, "last", False)
        If mCurrentStep = lSteps.Count Then mOnLastPage = True

        ' Save can show only on steps with @showsave. Even then it is cleared again below unless
        ' the step is the last page.
        Dim lShowSave As Boolean = BExXMLShared.ParseAttrBoolVal(lStepNode, "showsave", False)

        Dim lControl As String

        Try
            ' A missing step node makes the call on the cast result throw, which is reported here.
            ' A missing attribute does not throw; GetAttribute returns an empty name instead.
            lControl = CType(lStepNode, System.Xml.XmlElement).GetAttribute("control")
        Catch exGen As Exception
            Log.Debug.Assert(False, "No information provided", "")
            Log.Push("Malformed Configuration file: No @control for " + oMyTemplate.CWTypeName + " Step " + mCurrentStep.ToString() + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo())
            Message.MsgBox("Malformed Configuration file: No @control for " + oMyTemplate.CWTypeName + " Step " + mCurrentStep.ToString() + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo(), MsgBoxStyle.OkOnly, Nothing)

        End Try
        ' GetCWControl hands back the one configurable pane whatever name is asked for, so this is
        ' Nothing only when the pane does not exist.
        Dim lNewControl As WADCWControl = GetCWControl(lControl)

        If lNewControl Is Nothing Then
            Log.Debug.Assert(True, "No information provided", "")
            Log.Debug.Exception("Malformed Configuration file: Control " + lControl + " for " + oMyTemplate.CWTypeName + " Step " + mCurrentStep.ToString() + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo() + " not found", Nothing)
            Log.Push("Malformed Configuration file: Control " + lControl + " for " + oMyTemplate.CWTypeName + " Step " + mCurrentStep.ToString() + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo() + " not found")
            Message.MsgBox("Malformed Configuration File: Control " + lControl + " for " + oMyTemplate.CWTypeName + " Step " + mCurrentStep.ToString() + " in current configuration file " + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10) + WADWizTemplateShared.AssemblyInfo() + " not found", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If
        ' The pane is hidden while Init loads the template and the step node, and made visible
        ' again afterwards.
        lNewControl.Visible = False
        lNewControl.Init(oMyTemplate, lStepNode)
        If lShowSave Then
            ' An existing template gets a visible "Save as" button; a new template hides Save.
            ' Example: editing a saved template on a showsave last page shows Save as.
            If Not oMyTemplate.IsNew Then
                btnSave.Visible = True
                btnSave.Text = WADR3Text.cSAVEAsDDD
            Else
                btnSave.Visible = False
                btnSave.Text = WADR3Text.cSAVE
            End If
        Else
            btnSave.Visible = False
        End If



        lNewControl.Visible = True
        ' now here is the place to make CurrentControl visible
        CurrentControl = lNewControl
        ' Only the presence of @validation matters; its value is not read.
        If DirectCast(lStepNode, System.Xml.XmlElement).HasAttribute("validation") Then
            btnValidate.Visible = True
        Else
            btnValidate.Visible = False
        End If

        ' On the last page Finish replaces Next. Save keeps the state set from @showsave above.
        If mOnLastPage Then
            If Blocking Then
                ' Pattern not set at all
                btnNext.Visible = False
                btnFinish.Visible = True
            Else
                btnNext.Visible = False
                btnFinish.Visible = True
            End If
        Else
            ' On any page before the last, Save and Finish are hidden whatever @showsave says.
            btnNext.Visible = True
            btnSave.Visible = False
            btnFinish.Visible = False
        End If
        ' Back is offered only from step 2 onward, which matches the guard in btnBack_Click.
        If mCurrentStep > 1 Then btnBack.Visible = True Else btnBack.Visible = False

    End Sub
    Private Shared Sub SetBWTWizRootDir(ByVal iTypeName As String)
        If BExTrace.APPPrefix = "WAD" Then
            ' DO NOT LOG. LOOP!!!

            ' NEVER LOG EVER BEFORE SETTING THE BWTWIZ SPECIFIC VARIABLE

            Dim lBWTURN As String = BExFileServices.ResolveBWURN(WADDirectories.WADMDLANGMDITEM + iTypeName + "\")

            If Not BExFileServices.BExURNs.ContainsKey("bwtwizrootdir://") Then
                BExFileServices.BExURNs.Add("bwtwizrootdir://", lBWTURN)
            Else

                BExFileServices.BExURNs("bwtwizrootdir://") = lBWTURN
            End If
        End If

    End Sub
    ''' <summary>
    ''' Always returns the configurable pane when it exists; a different name only triggers a debug
    ''' failure. Returns Nothing only when the pane was never created.
    ''' </summary>
    Public Function GetCWControl(ByVal iName As String) As WADCWControl
        Dim lCWControl As WADCWControl = Nothing
        If Not CONFIGURABLEPANE Is Nothing Then
            If Not CONFIGURABLEPANE.Name = iName Then Log.Debug.Fail("No foreign controls", "")
            Return CONFIGURABLEPANE

        Else
            Log.Debug.Fail("Not created!?", "")
        End If
        Return lCWControl

    End Function

    ' Cache for the current control :-(, no other controls except one !!
    Private CurrentControl As WADCWControl

    ' we have to search our way through the child containers to find the visible control
    Private Function GetVisibleCWControl(ByVal iParentForm As Control) As WADCWControl
        Dim lCWCtrl As WADCWControl = Nothing
        Try
            Dim lCtrl As Control
            For Each lCtrl In iParentForm.Controls
                If lCtrl.Visible Then
                    Try
                        lCWCtrl = CType(lCtrl, WADCWControl)
                        Return lCWCtrl
                    Catch ex As Exception

                    End Try

                End If

                lCWCtrl = Me.GetVisibleCWControl(lCtrl)

                If Not lCWCtrl Is Nothing Then
                    Return lCWCtrl
                End If

            Next
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function CreateCWControl(ByVal iName As String) As WADCWControl
        ' We are not creating a control. We keep the sam ereference 
        ' as a class information. We cannot check preconditions.
        ' LIMITATIONS:NO CONTAINERS !!!! NOT YET !
        Me.SuspendLayout()
        Dim lCWControl As WADCWControl = Nothing
        Dim lName As String = iName.ToUpper()
        If lName = "ConfigurablePane".ToUpper() Then

        Else
            Log.Trace.Fail("NO OTHER CONTROLS", "")
        End If
        Me.ResumeLayout(False)
        Return lCWControl
    End Function
    ''' <summary>
    ''' Recursively walks the whole control tree and subscribes SetMessage on every WADCWControlBase
    ''' it finds. Failed casts are swallowed so other control types are skipped, and the recursion
    ''' still descends into them.
    ''' </summary>
    Private Sub RegisterCWControlBase(ByVal iParentForm As Control)
        Dim lCtrl As Control
        Dim lCWeBase As WADCWControlBase = Nothing
        Try
            For Each lCtrl In iParentForm.Controls
                Try
                    lCWeBase = CType(lCtrl, WADCWControlBase)
                    AddHandler lCWeBase.SetMessage, AddressOf SetMessage
                Catch ex As Exception

                End Try
                RegisterCWControlBase(lCtrl)
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Handler for control messages and also called directly by btnNext_Click. A Nothing text
    ''' becomes "" before it reaches the status bar.
    ''' </summary>
    Friend Sub SetMessage(ByVal iSender As WADCWControlBase, ByVal iArgs As CWControlEventArgs)
        If iArgs.text Is Nothing Then iArgs.text = ""
        BExSBMgr.SetStatusBar(iArgs.State, iArgs.text)
    End Sub
    Friend Sub SetTitleInformation(ByVal iStepName As String, ByVal iStepDesc As String, ByVal iStepDesc2 As String, ByVal iStepNo As Integer, ByVal iStepMax As Integer)
        ' &1 and &2 in the text-pool entry are filled with the step number and the total. Example:
        ' step 2 of 5 named Layout gives "Step 2 of 5: Layout".
        Me.txtObjectInfo.Text = WADR3Text.WADText("X13", "Step &1 of &2", iStepNo.ToString(), iStepMax.ToString()) + ": " + iStepName
        Me.txtObjectLongText.Text = iStepDesc + " " + iStepDesc2
    End Sub
    ''' <summary>
    ''' The order matters: the dialog is set up first, then the shared wizard configuration is
    ''' initialized, because SetCurrentStep later reads dialog paths from it. Message handlers are
    ''' registered before the pane is initialized without a template and shown.
    ''' </summary>
    Private Sub ctlTemplateWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitDialog(Me, Nothing, True, True, False, False)
        WADWizTemplateShared.Init()
        RegisterCWControlBase(Me)

        ' Init view
        Hideall(pnlHost)
        CONFIGURABLEPANE.Init(Nothing, Nothing)
        CONFIGURABLEPANE.Visible = True
        AddHandler CONFIGURABLEPANE.SetMessage, AddressOf SetMessage
        btnBack.Visible = False
        btnNext.Visible = False

    End Sub


    ''' <summary>
    ''' Declared WithEvents so that Template_Changed receives the template's TemplateChanged event.
    ''' </summary>
    Protected WithEvents oMyTemplate As WebTemplate
#Region "View to Template communication"

    ''' <summary>
    ''' The setter compares references, so assigning the same template again triggers no
    ''' OnTemplateSet refresh.
    ''' </summary>
    Public Property MyTemplate() As WebTemplate Implements pageobjects.IWADctlView.MyTemplate
        Get
            Return oMyTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            Dim lChanged As Boolean = Value IsNot oMyTemplate
            oMyTemplate = Value
            If lChanged Then OnTemplateSet(Value)
        End Set
    End Property

    Protected oInitialized As Boolean = False
    ''' <summary>
    ''' Set only while this view raises TemplateChanged itself. While it is set, Template_Changed
    ''' ignores the event and TemplateXML2HTMLEdit returns early.
    ''' </summary>
    Protected oTemplateChangedEventCausedByMe As Boolean

    Protected oViewValid As Boolean = False
    ''' <summary>
    ''' The parameterless overload of the interface's Init only records initialization; the template
    ''' is passed through InitControl or MyTemplate.
    ''' </summary>
    Public Overridable Sub Init() Implements pageobjects.IWADctlView.Init
        oInitialized = True
    End Sub

    Protected Sub RefreshViewForced()
        TemplateXML2HTMLEdit()
    End Sub
    Private Sub me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then F1Help()
    End Sub

    Protected Sub F1Help()
        WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
    End Sub

    ''' <summary>
    ''' Reacts only to the template this view holds, and only when the change was not raised by this
    ''' view.
    ''' </summary>
    Public Sub Template_Changed(ByVal iWebTemplate As WebTemplate, ByVal Iargs As WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged
        If iWebTemplate Is oMyTemplate And Not oTemplateChangedEventCausedByMe Then
            OnTemplateChanged()
        End If
    End Sub
    Protected Sub OnTemplateSet(ByVal iNewTemplate As WebTemplate)
        oViewValid = False
        OnTemplateChanged()
    End Sub

    ''' <summary>
    ''' When the view is visible and invalid it refreshes at once. In every other case, including
    ''' visible but already valid, it only marks the view invalid for a later refresh.
    ''' </summary>
    Protected Sub OnTemplateChanged()
        If Me.Visible And Not oViewValid Then
            Log.Push("OnTemplateChanged on " + Me.Name + "/" + Me.GetType().Name)
            RefreshViewIfNecessaryByTemplateChanged()
        Else
            oViewValid = False
        End If
    End Sub
#End Region

#Region "Timer and event receiver functions"

    Protected Sub RefreshView() Implements pageobjects.IWADctlView.RefreshView
        Log.Debug.Assert(False, "Never called !", "")
        RefreshViewIfNecessary()
    End Sub
    ''' <summary>
    ''' Becoming visible does not refresh directly. It goes through the timer path, so a burst of
    ''' visibility changes leads to one delayed refresh.
    ''' </summary>
    Private Sub Control_VisibleChanged(ByVal sender As System.Object, ByVal iArgs As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            Log.Push("VisibleChanged to True " + Me.Name)
            RefreshViewIfNecessaryByVisibleChanged()
        End If
    End Sub
    ''' <summary>
    ''' Interval of 2000 ms. System.Timers.Timer raises Elapsed on a thread-pool thread, which is
    ''' why the handler marshals the refresh with Invoke.
    ''' </summary>
    Private WithEvents mTimer As System.Timers.Timer = New System.Timers.Timer(2000)
    Private mDelegRefreshViewIfNecessary As DelegRefreshViewIfNecessary = New DelegRefreshViewIfNecessary(AddressOf RefreshViewIfNecessary)
    ''' <summary>
    ''' Stopping under the lock first means each elapse leads to a single refresh. Invoke blocks the
    ''' timer thread until the UI thread has finished RefreshViewIfNecessary.
    ''' </summary>
    Private Sub mTimer_Elapsed(ByVal e As Object, ByVal iargs As System.Timers.ElapsedEventArgs) Handles mTimer.Elapsed
        SyncLock (mTimer)
            mTimer.Stop()
            mTimer.Enabled = False
        End SyncLock
        Log.Push("Force Via Timer")
        Me.Invoke(mDelegRefreshViewIfNecessary)
    End Sub


    ''' <summary>
    ''' Refreshes only when the view is visible and marked invalid, and then marks it valid, so
    ''' repeated calls do nothing until the next invalidation.
    ''' </summary>
    Protected Sub RefreshViewIfNecessary()
        If Me.Visible And Not oViewValid Then
            Log.Push("RefreshViewIfNess on " + Me.Name)
            RefreshViewForced()
            oViewValid = True
        End If
    End Sub


    ''' <summary>
    ''' A template change while visible cancels any pending timer refresh and refreshes immediately.
    ''' While hidden, it stops the timer and leaves the view invalid for the next time it is shown.
    ''' </summary>
    Private Sub RefreshViewIfNecessaryByTemplateChanged()
        If Me.Visible Then
            Log.Push("RefreshViewIfNessByTC on " + Me.Name)
            StopTimer()
            RefreshViewForced()
            oViewValid = True
        Else
            StopTimer()
            oViewValid = False
        End If
    End Sub
    ''' <summary>
    ''' A new timer starts only when none is pending, so repeated visibility changes within the two
    ''' seconds do not push the refresh further back.
    ''' </summary>
    Private Sub RefreshViewIfNecessaryByVisibleChanged()
        If Not Me.Visible Then
            StopTimer()
        ElseIf Not mRefreshPending Then
            StartTimer()

        End If
    End Sub
    ''' <summary>
    ''' A refresh counts as pending exactly while the timer is enabled; the check takes the same
    ''' lock as start and stop.
    ''' </summary>
    Private ReadOnly Property mRefreshPending() As Boolean
        Get
            SyncLock (mTimer)
                Return mTimer.Enabled
            End SyncLock
        End Get
    End Property

    Private Sub StopTimer()
        SyncLock (mTimer)
            If mTimer.Enabled Then mTimer.Stop()
        End SyncLock
    End Sub
    Private Sub StartTimer()
        SyncLock (mTimer)
            mTimer.Start()
        End SyncLock
    End Sub
#End Region

#Region "GPF callback functionality"
    Protected oDisplayOnly As Boolean = False
    ''' <summary>
    ''' A single delegate instance is kept so DeActivateBlockingView can compare it by reference
    ''' against the one it installed.
    ''' </summary>
    Private mORCB As IWebTemplate.DelegObtainRepresentationCallback = New IWebTemplate.DelegObtainRepresentationCallback(AddressOf DoObtainRepresentationCallback)
    Private mLoadingHTML As Boolean = False
    Private mHTMLSet As Boolean = False
    Private mLastParsedHTML As String
    ''' <summary>
    ''' Installs this view's callback on the template, so the template can ask the view for its
    ''' representation while the view is active.
    ''' </summary>
    Public Function ActivateBlockingView() As Integer Implements pageobjects.IWADctlView.ActivateBlockingView
        '/// setting "head object" property
        Log.Debug.Assert(Not MyTemplate Is Nothing)
        MyTemplate.ObtainRepresentationCallBackAT = mORCB
    End Function
    Public Function DeActivateBlockingView() As Integer Implements pageobjects.IWADctlView.DeActivateBlockingView
        '/// setting "head object" property
        If Not MyTemplate Is Nothing Then
            ' The assertion only logs if another view's callback is installed; the callback is
            ' cleared either way.
            Log.Debug.Assert(MyTemplate.ObtainRepresentationCallBackAT Is mORCB, "SHALL NOT HAPPEN: Clearing Foreign ORCB")
            MyTemplate.ObtainRepresentationCallBackAT = Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns True only after handing over to HTMLEdit2TemplateXML. When mHTMLSet is False it logs
    ''' and ends with the function's default False.
    ''' </summary>
    Protected Function ObtainRepresentationAT(ByVal iObtainValidAcceptedXML As Boolean) As Boolean
        If Not mHTMLSet Then
            Log.Debug.Fail(" ObtainRepr prior Set ", "")
            Log.Push("$ ObtainRepr prior Set !?")
        Else
            HTMLEdit2TemplateXML(iObtainValidAcceptedXML)
            Return True
        End If
    End Function
    Public Function DoObtainRepresentationCallback(ByVal iObtainAcceptedValidXML As Boolean) As Boolean
        Return ObtainRepresentationAT(iObtainAcceptedValidXML)
    End Function
    ''' <summary>
    ''' Returns early while this view is raising its own change event, and also when there is no
    ''' template. Otherwise nothing is converted, because the wizard shows the template as it is.
    ''' </summary>
    Public Sub TemplateXML2HTMLEdit()
        If oTemplateChangedEventCausedByMe Then Return

        ' This is a view, no XML to HTML representation process here, take what we have

        If MyTemplate Is Nothing Then
            Return
        End If

    End Sub

    ''' <summary>
    ''' When mHTMLSet is False it only logs and returns. Otherwise it counts the pass, and on a
    ''' result of 0 or 1 with iRecordStep it records an undo snapshot and raises TemplateChanged.
    ''' </summary>
    Friend Sub HTMLEdit2TemplateXML(ByVal iRecordStep As Boolean)

        If Not mHTMLSet Then
            Log.Push("$ctlEditViewHTML.vb:HTMLEdit2TemplateXML():492$  Already set!? Template " + MyTemplate.TxtLG)
            Return
        End If
        mParseCount += 1
        Log.Push("$ctlEditViewHTML.vb:HTMLEdit2TemplateXML():492$  Template " + MyTemplate.TxtLG)

        Dim lParsedResult As Integer
        Dim lSourceXML As String
        Dim lWADXML As String

        lSourceXML = "XXX"

        Select Case lParsedResult
            Case 0, 1
                ' OK
                ' No need to set since we do a hard set on object
                If iRecordStep Then
                    ' The snapshot is stored before the change event, so the undo step exists when
                    ' listeners react.
                    MyTemplate.StoreStep(WADSnapShots.UDController.MakeNewSnapshot(MyTemplate, WADSnapShots.UDConst.cInputAllocation, "HTML Edit Step"))
                    ' The flag brackets the raise, so this view's own Template_Changed and
                    ' TemplateXML2HTMLEdit ignore the event it caused.
                    oTemplateChangedEventCausedByMe = True

                    MyTemplate.RaiseEventTemplateChanged()
                    oTemplateChangedEventCausedByMe = False
                End If

            Case Else
                Log.Push("$Should not happen: Bad Parseresult in HTMLEdit ! " + CStr(lParsedResult))
        End Select

        Log.Push("$ctlEditViewHTML.vb:HTMLEdit2TemplateXML():501$ TemplateXML2HTMLEdit" + MyTemplate.TxtLG + " res: " + CStr(lParsedResult))

    End Sub


    Public Sub Close() Implements pageobjects.IWADctlView.Close

    End Sub
    Private mParseCount As Integer
#End Region

    ''' <summary>
    ''' Signature of the refresh delegate that mTimer_Elapsed passes to Invoke.
    ''' </summary>
    Public Delegate Sub DelegRefreshViewIfNecessary()

End Class
