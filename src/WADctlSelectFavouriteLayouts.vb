' Wraps a layout selector that is restricted to favourites and passes its events on to the host.
' When the selector reports a created or selected entry, the control fetches the selector's
' workset page and raises LayoutChosen with it. Selector messages are raised again with this
' control as sender. WADctlSelectNewTemplate builds that page from the selected type name, as a
' blank template, a copy of a backend template or a pattern template, according to the metadata
' item class.
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl

Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wizctrl

#If 1 Then '001
#End If

Public Class WADctlSelectFavouriteLayouts
    Inherits ui.Forms.UserControl
    Public Delegate Sub LayoutChosenEventHandler(ByVal iSender As Object, ByVal iTemplate As WebTemplate)

    Public Delegate Sub SetMessageEventHandler( _
ByVal iSender As Object, ByVal iArgs As CWControlEventArgs)

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Function Initialize() As Integer
        ' Favourites are restricted before the shared initialisation runs, so that initialisation
        ' sees the restricted selector.
        ctlSelectLayout.SetFavouritesOnly()
        Return WADdlgNewTemplate.InitSelectLayout(Me.ctlSelectLayout)
    End Function

    Private Sub ctlSelectLayout_CreatedOrSelectedEntry() Handles ctlSelectLayout.CreatedOrSelectedEntry
        Dim sel As WebTemplate = ctlSelectLayout.GetWorksetPage()
        ' A null page (unknown type name) raises no event, so listeners only ever receive a real
        ' template.
        If sel Is Nothing Then
            Exit Sub
        End If
        RaiseEvent LayoutChosen(Me, sel)
    End Sub


    Public Event LayoutChosen As LayoutChosenEventHandler

    Public Event SetMessage As SetMessageEventHandler

    Private Sub ctlSelectLayout_SetMessage(ByVal iSender As WADCWControlBase, ByVal iArgs As CWControlEventArgs) Handles ctlSelectLayout.SetMessage
        ' Listeners see this control, not the inner selector, as sender.
        RaiseEvent SetMessage(Me, iArgs)
    End Sub
End Class

Friend Class WADctlSelectNewTemplate
    Inherits WADctlSelectObject

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetWorksetPage() As WebTemplate
        ' The blank type needs no metadata lookup.
        If SelectedTypeName = "BI_BLANK" Then
            WorksetPage = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")

        Else
            ' Get Metadata specifying the type of template to be created

            Dim md As wad.wadconst.WADcMetadata.MItemEntry = wad.wadconst.WADcMetadata.getNonMItem(Me.SelectedTypeName)
            ' Unknown type names are traced and return Nothing, and WorksetPage is left unchanged.
            If md Is Nothing Then
                BExTrace.WriteLineADMIN("Warning", "Typename " + SelectedTypeName + " not known in Metadata")
                Return Nothing
            End If
            Select Case md.ItemClass
                Case "NTA"
                    ' first get the page/layout
                    WorksetPage = WADBackend.WADBackendTemplateServices.CreateTemplateAsCopy(md.ItemAlias, md.Caption)


                    ' Load items for layout
                    WADBackend.WADBackendTemplateServices.LoadTemplateBW(md.ItemAlias, " ", WebTemplateFactory.DefInstance, "", False, True)


                Case "IPA", "PAT"
                    WorksetPage = WebTemplateFactory.DefInstance.CreateNewPatternTMPLTemplate(Me.SelectedTypeName, WADWizTemplateShared.GetPatternVersion(Me.SelectedTypeName), "", "")

                Case Else
                    ' Other item classes return whatever WorksetPage already holds.
                    Log.Trace.Fail("Else", "")

            End Select
        End If

        Return WorksetPage

    End Function
End Class

#If 1 Then '001
#End If
