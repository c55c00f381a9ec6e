' Lets the user create a new web template, either blank or picked from a list of patterns and
' templates, and hands it back to the caller. Run is the entry point: it reuses one shared dialog
' instance, may skip the dialog and build a pattern template straight from the settings, and
' otherwise shows the dialog modally. Whichever handler ends the dialog (blank button, OK button,
' or a created or selected entry in ctlSelectLayout) first stores the template in mMyTemplate and
' then sets DialogResult to OK. Run reads that field after ShowDialog returns. The Load handler
' sets up shared wizard data, the captions and the selection control, and starts preparing
' communication function groups.
Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.ui.Forms

Partial Public Class WADdlgNewTemplate

    ''' <summary>
    ''' Created on the first Run and reused by every later call, so field values such as mMyTemplate
    ''' carry over between runs until a handler overwrites them.
    ''' </summary>
    Private Shared sInstance As WADdlgNewTemplate

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ' //***************************************************************************
    ' // Method: Run
    ' //***************************************************************************
    Public Shared Function Run(ByVal iParentForm As System.Windows.Forms.Form) As WebTemplate

        If (sInstance Is Nothing) Then
            sInstance = New WADdlgNewTemplate
        End If

        'Option 7813 'New Templates always start with dialog
        If (PubSettings.AppSettings.NewTemplateSkipNewDialog AndAlso _
            WADWizTemplateShared.IsLegalPatternTMPLName(PubSettings.AppSettings.NewTemplateTypeName) = True _
            ) Then
            ' Skip the dialog only when the setting is on and the configured name passes
            ' IsLegalPatternTMPLName; otherwise the dialog is shown as usual.
            'Create and return 
            Return WebTemplateFactory.DefInstance.CreateNewPatternTMPLTemplate( _
                PubSettings.AppSettings.NewTemplateTypeName, _
                WADWizTemplateShared.GetPatternVersion(PubSettings.AppSettings.NewTemplateTypeName), _
                "", "")
        End If

        ' The result is OK only when a handler has already stored a template. Any other result,
        ' such as Cancel or closing the window, makes Run return Nothing.
        If (WADDialogStarter.ShowDialog(sInstance, iParentForm, Nothing, Nothing) = DialogResult.OK) Then
            Return sInstance.MyTemplate
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Backing field of MyTemplate. GoNext, btnOK_Click and Handle_WebTemplate_Selected write it,
    ''' and btnCancel_Click and SetCurrentForm clear it.
    ''' </summary>
    Dim mMyTemplate As WebTemplate
    Private Property MyTemplate() As WebTemplate
        Get
            Return mMyTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            mMyTemplate = Value
        End Set
    End Property

    Dim mOnLastPage As Boolean = False


    Public Sub btnBlankTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBlankTemplate.Click
        GoNext(True)
        Exit Sub
    End Sub
    ''' <summary>
    ''' A blank template comes from the factory with False and two empty strings; otherwise the
    ''' current selection in ctlSelectLayout is used. If the result is Nothing, the dialog stays
    ''' open with no result set.
    ''' </summary>
    Private Sub GoNext(ByVal iBlank As Boolean)

        'Use this one for "from scratch" and "project" creation
        If iBlank Then
            mMyTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")
        Else
            mMyTemplate = ctlSelectLayout.GetWorksetPage()
        End If

        'Template da: close
        If Not mMyTemplate Is Nothing Then
            Me.DialogResult = DialogResult.OK
            ' Setting DialogResult and hiding the window ends the modal ShowDialog call in Run,
            ' while the shared instance stays available for the next run.
            Me.Hide()
        End If

    End Sub


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mMyTemplate = Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        MyTemplate = ctlSelectLayout.GetWorksetPage()

        If MyTemplate Is Nothing Then
            ' With no selection, OK is disabled so the user must pick an entry.
            ' SelectLayout_SelectedEntry enables it again when the control reports a selection.
            btnOK.Enabled = False
        Else
            ' Quit. Parametrisierung wird beim OnApply durchgeführt
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Each child of pnlHost is read as a UserControl and hidden, so no two hosted forms show at
    ''' the same time.
    ''' </summary>
    Private Sub Hideall(ByVal ictlTemplateWizard As WADctlEditViewTemplateWizard)
        'Forms / Panels verstecken sonst überschneidung
        Dim lform As UserControl
        For Each lform In ictlTemplateWizard.pnlHost.Controls
            lform.Visible = False
        Next
    End Sub

    Public Sub getNextForm(ByVal iParentForm As WADctlEditViewTemplateWizard, ByVal iNextForm As System.Windows.Forms.UserControl)
        'Wenn eine Form "Next" wählt, ruft sie diese Routine des ParentForm auf um eine neue Form 
        'schön einzublenden.

        Hideall(iParentForm)
        ' Shown after hiding all the others, so among the host panel's controls only iNextForm
        ' ends up visible.
        iNextForm.Visible = True
    End Sub

    ''' <summary>
    ''' Only a Nothing argument has an effect: it clears the template, shows OK and puts the
    ''' localized prompt (text key 521) in the status bar, using the State from the event args. A
    ''' non-Nothing iData leaves everything unchanged.
    ''' </summary>
    Friend Sub SetCurrentForm(ByVal iParentForm As WADctlEditViewTemplateWizard, ByVal iData As WebTemplate)

        If iData Is Nothing Then
            mMyTemplate = Nothing
            btnOK.Visible = True
            Dim le As New CWControlEventArgs("Please double click template type to create new or choose source file ")
            BExSB.BExSBMgr.SetStatusBar(le.State, WADR3Text.WADText("521", "Please double click template type to create new or choose source file "))
        End If

    End Sub

    Private Sub frmNewTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Ini Forms die vom BexExcel generiert wurden
        WADWizTemplateShared.Init()
 
        'Button Beschriftung
        btnCancel.Text = WADR3Text.cCANCEL
        btnBlankTemplate.Text = WADR3Text.WADText("N03", "Blank Template")
        btnOK.Text = WADR3Text.cOK

        'Form Beschriftung
        chkSkipFuture.Text = WADR3Text.WADText("N02", "Skip this form in the future")


        Me.Text = WADR3Text.WADText("N05", "New Web Template")
        InitSelectLayout(Me.ctlSelectLayout)


        'Prepare LLS
        Dim wThreadWorkList(1) As CommunicationFactory.EnumFuncGroup
        wThreadWorkList(0) = CommunicationFactory.EnumFuncGroup.LL
        wThreadWorkList(1) = CommunicationFactory.EnumFuncGroup.SelUI
        CommunicationFactory.Prepare(wThreadWorkList, System.Threading.ThreadPriority.Lowest)

    End Sub

    ''' <summary>
    ''' Sets captions, views, the "WAD_TMPL" registry key and the info texts, then returns the
    ''' integer from Init, which receives the root element of the DialogConfigNewXDoc resource.
    ''' Because the later assignment wins, DefaultView ends as SmallIcon.
    ''' </summary>
    Friend Shared Function InitSelectLayout(ByVal iCtlSelectLayout As WADctlSelectNewTemplate) As Integer

        iCtlSelectLayout.pctObjectLogo.Visible = False

        iCtlSelectLayout.FirstColHeader = WADR3Text.WADText("X05", "Pattern or Web Template")
        iCtlSelectLayout.SecondColHeader = WADR3Text.WADText("085", "Technical Name")
        iCtlSelectLayout.ThirdColHeader = WADR3Text.WADText("073", "Description")
        iCtlSelectLayout.DefaultView = System.Windows.Forms.View.LargeIcon
        iCtlSelectLayout.lsvLayouts.View = System.Windows.Forms.View.SmallIcon
        iCtlSelectLayout.tpgList.Text = WADR3Text.WADText("X09", "List of Patterns and Web Templates")
        iCtlSelectLayout.tpgTree.Text = WADR3Text.WADText("X10", "All Patterns and Web Templates")
        iCtlSelectLayout.RegKey = "WAD_TMPL"
        iCtlSelectLayout.LoadLeafImages = False
        iCtlSelectLayout.txtObjectInfo.Text = WADR3Text.WADText("X06", "Please select a Pattern or Web Template...")

        Dim lLongText As String = ""
        ' The two localized sentences are joined with two spaces into a single long description.
        lLongText = WADR3Text.WADText("X07", "Select one of your favourites Patterns or Web Templates or one from all available Patterns or Web Templates.") _
                  & "  " & WADR3Text.WADText("X08", "Use the checkboxes in the tree to select the Patterns or Web Templates you want to have displayed in your favourite list.")

        iCtlSelectLayout.txtObjectLongText.Text = lLongText

        'Mein Data-Controll mit Standardeigenschaften einblenden
        iCtlSelectLayout.FirstColHeader = WADR3Text.WADText("X05", "Pattern or Web Template")
        iCtlSelectLayout.SecondColHeader = WADR3Text.WADText("085", "Technical Name")
        iCtlSelectLayout.ThirdColHeader = WADR3Text.WADText("073", "Description")
        iCtlSelectLayout.DefaultView = System.Windows.Forms.View.SmallIcon

        Return iCtlSelectLayout.Init(Nothing, Resources.DialogConfigNewXDoc.DocumentElement)
    End Function

    ''' <summary>
    ''' Raised when the control creates or selects an entry. The dialog closes with OK straight
    ''' away, so if GetWorksetPage returns Nothing, Run also returns Nothing.
    ''' </summary>
    Private Sub Handle_WebTemplate_Selected() Handles ctlSelectLayout.CreatedOrSelectedEntry
        ''Click on a patternTemplate name
        MyTemplate = ctlSelectLayout.GetWorksetPage()
        'Return WebTemplate
        Me.DialogResult = DialogResult.OK
        Me.Close() 
    End Sub

    Private Sub frmNewTemplate_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub

    Private Sub SelectLayout_SelectedEntry(ByVal iTrue As Boolean) Handles ctlSelectLayout.SelectedEntry
        ' Keeps the OK button's enabled state in step with whether the control currently has a
        ' selection.
        btnOK.Enabled = iTrue
    End Sub

    Private Sub frmNewTemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
         ' Every key press on the form is forwarded to the selection control's F2KeyDown handler.
         ctlSelectLayout.F2KeyDown(e)
    End Sub

End Class
