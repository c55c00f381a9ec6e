' The example's buttons for J1, J2, J3 and J22.
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wiz

Partial Public Class MainForm
    ''' <summary>The template J1 or J2 returned last; J3 runs on it.</summary>
    Private mNewTemplate As WebTemplate
    ''' <summary>
    ''' The control is filled by Initialize when the jobs are set up and again after each J1 run;
    ''' its LayoutChosen event feeds J2.
    ''' </summary>
    Private ReadOnly ctlFavourites As New WADctlSelectFavouriteLayouts With {.Dock = DockStyle.Fill, .Name = "ctlFavourites"}

    ''' <summary>J1, J2 (favourites panel at the bottom), J3, J22.</summary>
    Private Sub AddTemplateJobs()
        AddJob("J1 New web template", Function()
                                          Dim lTemplate As WebTemplate = WADdlgNewTemplate.Run(Me)
                                          ' Initialize runs again after the dialog closes, so the
                                          ' favourites panel is rebuilt after each J1 run.
                                          ctlFavourites.Initialize()
                                          Return TakeNewTemplate(lTemplate)
                                      End Function)
        Dim chkSkip As New CheckBox With {.Text = "J1: skip the dialog (new Casual User Pattern)", .Width = 230, .Height = 36, .Name = "chkSkipNewDialog"}
        ' The check box writes two application settings: when checked, skip the new-template
        ' dialog and use PT_CASUAL_USER as the type; when unchecked, an empty type name. The
        ' change applies to later J1 runs.
        AddHandler chkSkip.CheckedChanged, Sub()
                                               PubSettings.AppSettings.NewTemplateSkipNewDialog = chkSkip.Checked
                                               PubSettings.AppSettings.NewTemplateTypeName = If(chkSkip.Checked, "PT_CASUAL_USER", "")
                                           End Sub
        pnlJobs.Controls.Add(chkSkip)
        AddJob("J3 Pattern wizard on new template", AddressOf RunPatternWizard)
        AddJob("J22 Open template (backend)", Function()
                                                  Dim lMessage As String = ""
                                                  ' lMessage is printed when no template comes back.
                                                  ' LoadSample runs in both cases before the result is
                                                  ' built.
                                                  Dim lTemplate As WebTemplate = WADWizTemplateShared.OpenTemplate(lMessage)
                                                  LoadSample()
                                                  If lTemplate Is Nothing Then Return "(Nothing) " & lMessage
                                                  Return BExXMLShared.IndentString(lTemplate.XML)
                                              End Function)
        AddJob("J22 Save template (backend)", Function()
                                                  ' This saves the template J1 or J2 returned last if
                                                  ' there is one, otherwise the current template; the
                                                  ' reply names which of the two was saved.
                                                  Dim lTemplate As WebTemplate = If(mNewTemplate, WebTemplateFactory.CurTemplate)
                                                  Dim lMessage As String = ""
                                                  Dim lTechName As String = lTemplate.TechName
                                                  ' lTechName is passed with the template's technical
                                                  ' name, and the reply reads TechName from the
                                                  ' template again after the upload.
                                                  Dim lOK As Boolean = WADWizTemplateShared.UploadTemplate(lTemplate, lMessage, lTechName, Me)
                                                  Return lOK & " " & lMessage & vbCrLf & "saved: " & If(lTemplate Is mNewTemplate, "the new template of J1/J2", "the sample template") & ", technical name " & lTemplate.TechName
                                              End Function)

        Dim grpFavourites As New GroupBox With {.Text = "J2 Favourite layouts: double-click one (favourites are the checked entries of J1's tree)", .Dock = DockStyle.Bottom, .Height = 130}
        grpFavourites.Controls.Add(ctlFavourites)
        Controls.Add(grpFavourites)
        ctlFavourites.Initialize()
        ' Each double-clicked layout goes through TakeNewTemplate like J1's result, and its text
        ' is shown with ShowResult.
        AddHandler ctlFavourites.LayoutChosen, Sub(iSender, iTemplate) ShowResult(TakeNewTemplate(iTemplate))
    End Sub

    ''' <summary>Keeps a new template for J3, makes the sample current again; the template's type and XML.</summary>
    Private Function TakeNewTemplate(ByVal iTemplate As WebTemplate) As String
        ' LoadSample runs first, even when no template came back; a Nothing template then leaves
        ' the previous mNewTemplate in place.
        LoadSample()
        If iTemplate Is Nothing Then Return Nothing
        mNewTemplate = iTemplate
        ' An empty CWTypeName is shown as (no pattern).
        Return "type: " & If(iTemplate.CWTypeName = "", "(no pattern)", iTemplate.CWTypeName) & vbCrLf & BExXMLShared.IndentString(iTemplate.XML)
    End Function

    ''' <summary>J3 in a window on the template J1 or J2 returned: the finished page's XML or "aborted".</summary>
    Private Function RunPatternWizard() As String
        ' J3 needs a template from J1 or J2 whose type has a dialog path node; otherwise it only
        ' returns a hint.
        If mNewTemplate Is Nothing OrElse WADWizTemplateShared.DialogPathNode(mNewTemplate.CWTypeName) Is Nothing Then
            Return "First create a pattern template: J1 or J2 with the Casual User Pattern."
        End If
        ' The result stays "aborted" unless the Finished handler replaces it.
        Dim lResult As String = "aborted"
        Using lForm As New Form With {.Text = "Pattern wizard: " & mNewTemplate.CWTypeName, .ClientSize = New Size(700, 622), .StartPosition = FormStartPosition.CenterParent, .Name = "frmPatternWizard"}
            Dim lWizard As New WADctlEditViewTemplateWizard With {.Dock = DockStyle.Fill}
            Dim lStatus As New Label With {.Dock = DockStyle.Bottom, .Height = 22, .Name = "lblStatus"}
            lForm.Controls.Add(lWizard)
            lForm.Controls.Add(lStatus)
            ' the designer's status bar line: the wizard's messages (e.g. a validation error)
            Dim lShown As com.sap.bi.et.common.BExSB.BExSBMsg = com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage
            ' The timer polls every 200 ms and compares by reference with the last message shown.
            ' That starts as the message current before the window opens, so an older message is
            ' not shown.
            Dim lTimer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler lTimer.Tick, Sub()
                                        If com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage Is lShown Then Return
                                        lShown = com.sap.bi.et.common.BExSB.BExSBMgr.LastMessage
                                        lStatus.Text = lShown.MsgDisplayText
                                    End Sub
            AddHandler lWizard.Wizard_Finished, Sub(iSender, iArgs, iSaveAs)
                                                    ' Finished records the wizard's template XML, adding
                                                    ' (save) when iSaveAs is True, and closing the form
                                                    ' ends ShowDialog.
                                                    lResult = "finished" & If(iSaveAs, " (save)", "") & vbCrLf & BExXMLShared.IndentString(lWizard.MyTemplate.XML)
                                                    lForm.Close()
                                                End Sub
            AddHandler lWizard.Wizard_Aborted, Sub(iSender, iArgs)
                                                   lResult = "aborted"
                                                   lForm.Close()
                                               End Sub
            ' InitControl runs on Shown, once the window is visible.
            AddHandler lForm.Shown, Sub() lWizard.InitControl(mNewTemplate)
            lForm.ShowDialog(Me)
            ' The timer is not a control of the form, so it is disposed explicitly once ShowDialog
            ' returns, which ends the polling.
            lTimer.Dispose()
        End Using
        Return lResult
    End Function
End Class
