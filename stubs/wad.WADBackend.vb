' Stand-in for the designer's backend services (com.sap.bi.et.wad.WADBackend): templates and reusable items of the backend replacement, plain open and save dialogs, help.
' Works on the backend replacement (stubs/data/backend): its catalog, stored templates and reusable items;
' the open and save dialogs are a plain list of the catalog's objects.
Imports System
Imports System.Xml
Imports System.Collections
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports com.sap.bi.et.common.BExObjects

Namespace com.sap.bi.et.wad.WADBackend

    ''' <summary>Plain open/save dialog: lists the catalog objects of the asked types (technical
    ''' name and text); in save mode the user types or picks a technical name and a description.</summary>
    Friend Class OSDialog
        Inherits Form
        Private ReadOnly mTypes As BExObjectType()
        Private ReadOnly mSaveMode As Boolean
        Private ReadOnly cmbType As New ComboBox
        Private ReadOnly lsvObjects As New ListView
        Private ReadOnly txtName As New TextBox
        Private ReadOnly txtText As New TextBox
        Private ReadOnly btnOK As New Button
        Private ReadOnly btnCancel As New Button
        Friend ChosenType As BExObjectType
        Friend ChosenName As String = ""
        Friend ChosenText As String = ""

        Friend Sub New(ByVal iTitle As String, ByVal iTypes As BExObjectType(), ByVal iPreselected As BExObjectType, ByVal iCurrentName As String, ByVal iSaveMode As Boolean)
            mTypes = iTypes
            mSaveMode = iSaveMode
            Text = iTitle
            ClientSize = New Drawing.Size(520, If(iSaveMode, 400, 340))
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False

            Dim lblType As New Label With {.Text = "Type:", .Location = New Drawing.Point(10, 14), .AutoSize = True}
            cmbType.DropDownStyle = ComboBoxStyle.DropDownList
            cmbType.SetBounds(110, 10, 250, 21)
            For Each lT As BExObjectType In iTypes
                cmbType.Items.Add(lT)
            Next
            lsvObjects.SetBounds(10, 40, 500, 250)
            lsvObjects.View = View.Details
            lsvObjects.FullRowSelect = True
            lsvObjects.HideSelection = False
            lsvObjects.MultiSelect = False
            lsvObjects.Columns.Add("Technical Name", 180)
            lsvObjects.Columns.Add("Description", 300)
            Controls.AddRange(New Control() {lblType, cmbType, lsvObjects})

            Dim lTop As Integer = 300
            If iSaveMode Then
                Controls.Add(New Label With {.Text = "Technical name:", .Location = New Drawing.Point(10, 303), .AutoSize = True})
                txtName.SetBounds(110, 300, 400, 21)
                Controls.Add(New Label With {.Text = "Description:", .Location = New Drawing.Point(10, 333), .AutoSize = True})
                txtText.SetBounds(110, 330, 400, 21)
                Controls.AddRange(New Control() {txtName, txtText})
                txtName.Text = If(iCurrentName, "")
                lTop = 362
            End If
            btnOK.Text = If(iSaveMode, "Save", "Open")
            btnOK.SetBounds(330, lTop, 85, 26)
            btnCancel.Text = "Cancel"
            btnCancel.SetBounds(425, lTop, 85, 26)
            btnCancel.DialogResult = DialogResult.Cancel
            Controls.AddRange(New Control() {btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel

            AddHandler cmbType.SelectedIndexChanged, Sub() FillList(iCurrentName)
            AddHandler lsvObjects.SelectedIndexChanged, AddressOf ObjectSelected
            AddHandler lsvObjects.DoubleClick, Sub() ConfirmChoice()
            AddHandler btnOK.Click, Sub() ConfirmChoice()

            Dim lIndex As Integer = Array.IndexOf(iTypes, iPreselected)
            cmbType.SelectedIndex = Math.Max(0, lIndex)
            cmbType.Enabled = iTypes.Length > 1
        End Sub

        Private ReadOnly Property CurrentType As BExObjectType
            Get
                Return CType(cmbType.SelectedItem, BExObjectType)
            End Get
        End Property

        Private Sub FillList(ByVal iCurrentName As String)
            lsvObjects.Items.Clear()
            For Each lObj As String() In BackendData.Objects(BackendData.TypeCode(CurrentType))
                Dim lItem As ListViewItem = lsvObjects.Items.Add(lObj(0))
                lItem.SubItems.Add(lObj(1))
                If Not mSaveMode AndAlso String.Equals(lObj(0), iCurrentName, StringComparison.OrdinalIgnoreCase) Then lItem.Selected = True
            Next
            UpdateOK()
        End Sub

        Private Sub ObjectSelected(ByVal sender As Object, ByVal e As EventArgs)
            If mSaveMode AndAlso lsvObjects.SelectedItems.Count > 0 Then
                txtName.Text = lsvObjects.SelectedItems(0).Text
                txtText.Text = lsvObjects.SelectedItems(0).SubItems(1).Text
            End If
            UpdateOK()
        End Sub

        Private Sub UpdateOK()
            btnOK.Enabled = mSaveMode OrElse lsvObjects.SelectedItems.Count > 0
        End Sub

        Private Sub ConfirmChoice()
            ChosenType = CurrentType
            If mSaveMode Then
                ChosenName = txtName.Text.Trim().ToUpperInvariant()
                ChosenText = txtText.Text.Trim()
                If ChosenName = "" Then
                    MessageBox.Show(Me, "Enter a technical name.", Text)
                    Return
                End If
            Else
                If lsvObjects.SelectedItems.Count = 0 Then Return
                ChosenName = lsvObjects.SelectedItems(0).Text
                ChosenText = lsvObjects.SelectedItems(0).SubItems(1).Text
            End If
            DialogResult = DialogResult.OK
        End Sub

        ''' <summary>Shows the open dialog; True with the chosen object, False on Cancel or when not connected.</summary>
        Friend Shared Function Pick(ByVal iOwner As Form, ByVal iTypes As BExObjectType(), ByVal iPreselected As BExObjectType, ByVal iCurrentName As String, ByRef eType As BExObjectType, ByRef eName As String, ByRef eText As String) As Boolean
            If Not BackendData.IsConnected() Then Return False
            Using lDlg As New OSDialog("Open", iTypes, iPreselected, iCurrentName, False)
                If Global.com.sap.bi.et.wad.wadconst.WADDialogStarter.ShowDialog(lDlg, iOwner) <> DialogResult.OK Then Return False
                eType = lDlg.ChosenType
                eName = lDlg.ChosenName
                eText = lDlg.ChosenText
                Return True
            End Using
        End Function
    End Class

    Public Class WADBackendServices
        ''' <summary>Shows the description of the object (command or item type) from the metadata.</summary>
        Public Shared Sub LaunchBIDocu(iObjectName As String, iType As Global.com.sap.bi.et.wad.WADBackend.WADBackendServices.EnumHelpServiceType)
            Dim lText As String
            If Global.com.sap.bi.et.wad.wadconst.WADcMetadata.hasAllMItem(iObjectName) Then
                Dim lEntry As Global.com.sap.bi.et.wad.wadconst.WADcMetadata.MItemEntry = Global.com.sap.bi.et.wad.wadconst.WADcMetadata.getAllMItem(iObjectName)
                lText = lEntry.Caption & " (" & iObjectName & ")" & vbCrLf & vbCrLf & lEntry.Description
            Else
                lText = "No description is available for " & iObjectName & "."
            End If
            Global.com.sap.bi.et.wad.Message.MsgBox(lText, Microsoft.VisualBasic.MsgBoxStyle.Information, Nothing)
        End Sub
        ''' <summary>"CHARACTERISTIC" or "STRUCTURE" as the catalog knows the infoobject; Nothing when the
        ''' query or the infoobject is unknown.</summary>
        Public Shared Function CheckWhetherIsCharacteristicOrStructure(iQueryName As String, iInfoObject As String) As String
            If BackendData.FindObject("QU", iQueryName) Is Nothing Then Return Nothing
            Dim lChar As XmlElement = BackendData.FindCharacteristic(iInfoObject)
            If lChar Is Nothing Then Return Nothing
            Return lChar.GetAttribute("kind")
        End Function
        ''' <summary>Properties of a query from the catalog: its infoprovider, business area (none in the
        ''' catalog), whether views refer to it, its variables (comma separated) and their number, and its
        ''' structures (comma separated).</summary>
        Public Shared Sub CheckQueryProperties(iQueryName As String, iArg2 As Object, iFlag3 As Boolean, iFlag4 As Boolean, iFlag5 As Boolean, ByRef eInfoprovWoView As String, ByRef eBusinessArea As String, ByRef eHasRefs As Boolean, ByRef eVariables As String, ByRef eStructures As String, ByRef eVarNo As String, ByRef eParametersCount As Integer)
            eInfoprovWoView = "" : eBusinessArea = "" : eHasRefs = False : eVariables = "" : eStructures = "" : eVarNo = "0" : eParametersCount = 0
            Dim lQuery As XmlElement = BackendData.FindObject("QU", iQueryName)
            If lQuery Is Nothing Then Return
            eInfoprovWoView = lQuery.GetAttribute("provider")
            For Each lView As String() In BackendData.Objects("QV")
                If String.Equals(BackendData.FindObject("QV", lView(0)).GetAttribute("query"), lQuery.GetAttribute("name"), StringComparison.OrdinalIgnoreCase) Then eHasRefs = True
            Next
            eVariables = lQuery.GetAttribute("variables")
            eParametersCount = If(eVariables = "", 0, eVariables.Split(","c).Length)
            eVarNo = eParametersCount.ToString()
            Dim lStructures As New List(Of String)
            For Each lChar As String() In BackendData.Characteristics("QU", lQuery.GetAttribute("name"))
                Dim lDef As XmlElement = BackendData.FindCharacteristic(lChar(0))
                If lDef IsNot Nothing AndAlso lDef.GetAttribute("kind") = "STRUCTURE" Then lStructures.Add(lChar(0))
            Next
            eStructures = String.Join(",", lStructures.ToArray())
        End Sub
        ''' <summary>The query a query view is defined on, Nothing when the view is unknown.</summary>
        Public Shared Function GetQueryFromView(iViewName As String) As String
            Dim lView As XmlElement = BackendData.FindObject("QV", iViewName)
            If lView Is Nothing Then Return Nothing
            Return lView.GetAttribute("query")
        End Function
        Public Enum EnumHelpServiceType
            SingleObjectDescriptionForObject
        End Enum
    End Class

    Public Class WADBackendTemplateServices
        ''' <summary>A new page as a copy of a stored template (no technical name yet, iCaption its
        ''' description); it becomes the current template. Nothing when the template is not stored.</summary>
        Public Shared Function CreateTemplateAsCopy(iTechName As String, iCaption As String) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Dim lObj As XmlElement = BackendData.FindObject("WT", iTechName)
            If lObj Is Nothing Then Return Nothing
            Dim lText As String = BackendData.ReadStoredFile("templates", lObj.GetAttribute("name"))
            If lText Is Nothing Then Return Nothing
            Return Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory.DefInstance.NewTemplate(lText, True, "", "", iCaption, True)
        End Function
        ''' <summary>Loads a stored template into the factory and returns it. iMakeCurrent: it becomes the
        ''' current template (opened for editing); iLoadLibItems: the reusable items it is based on are
        ''' loaded into the reusable item factory. iPath (a local folder of the original) is not used.</summary>
        Public Shared Function LoadTemplateBW(iTechName As String, iArg2 As String, iFactory As Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory, iPath As String, iMakeCurrent As Boolean, iLoadLibItems As Boolean) As Global.com.sap.bi.et.wad.pageobjects.WebTemplate
            Dim lObj As XmlElement = BackendData.FindObject("WT", iTechName)
            If lObj Is Nothing Then Return Nothing
            Dim lText As String = BackendData.ReadStoredFile("templates", lObj.GetAttribute("name"))
            If lText Is Nothing Then Return Nothing
            If iFactory Is Nothing Then iFactory = Global.com.sap.bi.et.wad.pageobjects.WebTemplateFactory.DefInstance
            Dim lT As Global.com.sap.bi.et.wad.pageobjects.WebTemplate = iFactory.NewTemplate(lText, False, "", lObj.GetAttribute("name"), lObj.GetAttribute("text"), iMakeCurrent)
            If iLoadLibItems Then
                For Each lItem As XmlElement In lT.XML.SelectNodes("//bi:item", Global.com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr)
                    Dim lLib As String = Global.com.sap.bi.et.wad.pageobjects.WebLibItemFactory.ReferencedLibItemName(lItem)
                    If lLib <> "" AndAlso Global.com.sap.bi.et.wad.pageobjects.WebLibItemFactory.FindWebLibItemByTechName(lLib) Is Nothing Then LoadWebLibItem(lLib, "S", True)
                Next
            End If
            Return lT
        End Function
        ''' <summary>Takes the backend's description of the template's technical name into a template
        ''' that has none of its own.</summary>
        Public Shared Sub MergeTNTState(iTemplate As Global.com.sap.bi.et.wad.pageobjects.WebTemplate)
            If iTemplate Is Nothing OrElse iTemplate.TechName = "" Then Return
            Dim lObj As XmlElement = BackendData.FindObject("WT", iTemplate.TechName)
            If lObj IsNot Nothing AndAlso iTemplate.OwnText = "" Then iTemplate.SetText(lObj.GetAttribute("text"))
        End Sub
        ''' <summary>Stores the page file under the context's technical name (and lists it in the catalog
        ''' with the context's description, else its stored one, else the page title).</summary>
        Public Shared Function UploadTemplate(iFileName As String, iContext As Global.com.sap.bi.et.wad.WADBackend.WADObjectSaveContext) As Boolean
            Try
                If iContext Is Nothing OrElse iContext.TechName = "" OrElse Not BackendData.IsConnected() Then Return False
                Dim lText As String = IO.File.ReadAllText(iFileName)
                Dim lPage As New XmlDocument
                lPage.LoadXml(lText)
                Dim lDescription As String = iContext.Text
                Dim lOld As XmlElement = BackendData.FindObject("WT", iContext.TechName)
                If lDescription = "" AndAlso lOld IsNot Nothing Then lDescription = lOld.GetAttribute("text")
                If lDescription = "" Then
                    Dim lTitle As XmlNode = lPage.SelectSingleNode("//h:title", Global.com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr)
                    If lTitle IsNot Nothing Then lDescription = lTitle.InnerText.Trim()
                End If
                If lDescription = "" Then lDescription = iContext.TechName
                BackendData.WriteStoredFile("templates", iContext.TechName, lText)
                BackendData.StoreObject("WT", iContext.TechName, lDescription)
                Return True
            Catch ex As Exception
                Diagnostics.Trace.WriteLine("UploadTemplate: " & ex.Message)
                Return False
            End Try
        End Function
        ''' <summary>Loads a reusable item of the catalog into the reusable item factory.</summary>
        Public Shared Sub LoadWebLibItem(iTechName As String, iArg2 As String, iFlag As Boolean)
            Dim lObj As XmlElement = BackendData.FindObject("IL", iTechName)
            If lObj Is Nothing Then Return
            Dim lText As String = BackendData.ReadStoredFile("items", lObj.GetAttribute("name"))
            If lText Is Nothing Then Return
            Dim lDoc As New Global.com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            lDoc.LoadXml(lText)
            Global.com.sap.bi.et.wad.pageobjects.WebLibItemFactory.Register(New Global.com.sap.bi.et.wad.pageobjects.WebLibItem(lObj.GetAttribute("name"), lDoc))
        End Sub
    End Class

    ''' <summary>What the save dialog returns: the technical name (and description) to save under.</summary>
    Public Class WADObjectSaveContext
        Private ReadOnly mTechName As String
        Friend ReadOnly Text As String
        Friend Sub New(ByVal iTechName As String, ByVal iText As String)
            mTechName = iTechName
            Text = If(iText, "")
        End Sub
        Public ReadOnly Property TechName As String
            Get
                Return mTechName
            End Get
        End Property
    End Class

    Public Class WADOSDialogues
        Public Shared Function OpenSimpleObject(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType, ByRef aTechName As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Dim lText As String = ""
            Return OpenSimpleObject(iType, aTechName, lText, iOwner)
        End Function
        ''' <summary>True with the chosen object's technical name and text; False (unchanged) on Cancel.</summary>
        Public Shared Function OpenSimpleObject(iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType, ByRef aTechName As String, ByRef aText As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Dim lType As BExObjectType, lName As String = "", lText As String = ""
            If Not OSDialog.Pick(iOwner, New BExObjectType() {iType}, iType, aTechName, lType, lName, lText) Then Return False
            aTechName = lName
            aText = lText
            Return True
        End Function
        ''' <summary>The object type of an open-dialog code (VW view, HT template, SO filter, IT infoprovider,
        ''' and the codes of BExObjectConversions); a code of no object type here (e.g. MA, ERPT) throws.</summary>
        Public Shared Function String2ObjType(iType As String) As Global.com.sap.bi.et.common.BExObjects.BExObjectType
            Select Case If(iType, "").Trim().ToUpperInvariant()
                Case "VW" : Return BExObjectType.QueryView
                Case "HT" : Return BExObjectType.WebTemplate
                Case "SO" : Return BExObjectType.Filter
                Case "IT" : Return BExObjectType.InfoProvider
            End Select
            Return BExObjectConversions.ObjTypeString2ObjectType(iType)
        End Function
        ''' <summary>(Re)connects: the backend's catalog is read again.</summary>
        Public Shared Sub InitRfcConnection(iFlag As Boolean)
            BackendData.Reload()
        End Sub
        ''' <summary>Save dialog for a template: the stored templates, a technical name (preset) and a
        ''' description; Nothing on Cancel.</summary>
        Public Shared Function CallSaveDialogForTemplate(iTechName As String, iArg2 As Object, iOwner As Global.System.Windows.Forms.Form, iFlag As Boolean) As Global.com.sap.bi.et.wad.WADBackend.WADObjectSaveContext
            If Not BackendData.IsConnected() Then Return Nothing
            Using lDlg As New OSDialog("Save Web Template", New BExObjectType() {BExObjectType.WebTemplate}, BExObjectType.WebTemplate, iTechName, True)
                If Global.com.sap.bi.et.wad.wadconst.WADDialogStarter.ShowDialog(lDlg, iOwner) <> DialogResult.OK Then Return Nothing
                Return New WADObjectSaveContext(lDlg.ChosenName, lDlg.ChosenText)
            End Using
        End Function
        ''' <summary>Picks a query: its technical name and its infoprovider.</summary>
        Public Shared Function OpenQuery(ByRef aQueryName As String, ByRef aCubeName As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Dim lType As BExObjectType, lName As String = "", lText As String = ""
            If Not OSDialog.Pick(iOwner, New BExObjectType() {BExObjectType.Query}, BExObjectType.Query, aQueryName, lType, lName, lText) Then Return False
            aQueryName = lName
            aCubeName = BackendData.FindObject("QU", lName).GetAttribute("provider")
            Return True
        End Function
        ''' <summary>Picks a query view: its technical name and its description.</summary>
        Public Shared Function OpenView(ByRef aViewName As String, ByRef aViewCaption As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            Return OpenSimpleObject(BExObjectType.QueryView, aViewName, aViewCaption, iOwner)
        End Function
        ''' <summary>Picks a stored template; aMessage says why when nothing is chosen.</summary>
        Public Shared Function OpenTemplate(ByRef aTechName As String, ByRef aMessage As String, iOwner As Global.System.Windows.Forms.Form) As Boolean
            If Not BackendData.IsConnected() Then
                aMessage = "Not connected to the backend"
                Return False
            End If
            If Not OpenSimpleObject(BExObjectType.WebTemplate, aTechName, iOwner) Then
                aMessage = "Open operation cancelled"
                Return False
            End If
            aMessage = ""
            Return True
        End Function
        Public Shared Function OpenObject(iOwner As Global.System.Windows.Forms.Form, iType As Global.com.sap.bi.et.common.BExObjects.BExObjectType) As Global.com.sap.bi.et.common.BExOpenSaveServices.OSOpenResult
            Return OpenObjects(iOwner, New BExObjectType() {iType}, iType)
        End Function
        ''' <summary>Open dialog over several types (iPreselected shown first); Nothing on Cancel.</summary>
        Public Shared Function OpenObjects(iOwner As Global.System.Windows.Forms.Form, iTypes As Global.com.sap.bi.et.common.BExObjects.BExObjectType(), iPreselected As Global.com.sap.bi.et.common.BExObjects.BExObjectType) As Global.com.sap.bi.et.common.BExOpenSaveServices.OSOpenResult
            Dim lType As BExObjectType, lName As String = "", lText As String = ""
            If Not OSDialog.Pick(iOwner, iTypes, iPreselected, Nothing, lType, lName, lText) Then Return Nothing
            Return New Global.com.sap.bi.et.common.BExOpenSaveServices.OSOpenResult(New Global.com.sap.bi.et.common.BExOpenSaveServices.OSObjectInfo(lType, lName))
        End Function
    End Class
End Namespace
