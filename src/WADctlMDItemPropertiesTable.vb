' Properties grid for a metadata item node: setting a node fills the grid from that node's
' parameter set, and setting Nothing clears the screen. The fill builds a WADcParameterSet from
' the node's BI context element, its previous element and the current web template, then roots the
' grid at that element's parameter instance. A shared ReAttach event lets any code ask every live
' table that shows a given node to refill. Each instance subscribes in its constructor and must
' call Terminate to unsubscribe.
Imports System
Imports System.Windows.Forms
Imports System.Xml

Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common.BExTrace
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExCommon
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.prop3
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.WADBackendServices
Imports com.sap.bi.et.wad.wadconst


Public Class WADctlMDItemPropertiesTable
    Inherits WADctlPropertiesTable

    ''' <summary>
    ''' Shared, so a single RaiseReAttach call reaches every subscribed instance.
    ''' </summary>
    Private Shared Event ReAttach(ByVal iNode As XmlElement)
    Friend Shared Sub RaiseReAttach(ByVal iNode As XmlElement)
        RaiseEvent ReAttach(iNode)
    End Sub

    Private Sub ReAttachItemNode(ByVal iNode As XmlElement)
        ' The match uses the overridable MDItemNode. In the command tables that is the command
        ' node, while the refill reads oMDItemNode, the resolved parameter node.
        If iNode Is Me.MDItemNode AndAlso (Not Me.MDItemNode Is Nothing) Then
            Me.doSetItemNode()
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        ' A shared event holds a reference to this instance until Terminate removes the handler.
        AddHandler ReAttach, AddressOf Me.ReAttachItemNode
    End Sub

    Public Event UpdateParameterset(ByVal iNewParameterset As BExXMLDoc)

    Protected oMDItemNode As XmlElement
    Public Overridable Property MDItemNode() As XmlElement
        Get
            Return Me.oMDItemNode
        End Get
        Set(ByVal Value As XmlElement)
            ' Unlike SetItemNode, the public setter refills even when the same node is assigned
            ' again.
            Me.oMDItemNode = Value
            Me.doSetItemNode()
        End Set
    End Property

    Protected Sub SetItemNode(ByVal iValue As XmlElement)
        If Me.oMDItemNode Is iValue Then
            Exit Sub
        End If
        Me.oMDItemNode = iValue
        Me.doSetItemNode()
    End Sub


    Private mInitializing As Boolean = True

    Private Sub doSetItemNode()
        If Not Me.oMDItemNode Is Nothing Then
            Me.FillPropGrid()
        Else
            Me.ClearScreen()
        End If
    End Sub

    Public Sub FillPropGrid()
        BExSB.BExSBMgr.StartBusy(BExTrace.APPPrefix)
        'clear XDoc
        Me.mXDoc = Nothing
        'no refreshes inside
        Me.SetRefresh(True)
        'fill the parameters
        Me.FillPropGridNew(Me.oMDItemNode)
        Me.SetRefresh(False)
        BExSB.BExSBMgr.StopBusy(BExTrace.APPPrefix)
    End Sub

    Private Sub FillPropGridNew(ByVal litemel As XmlElement)
        If litemel Is Nothing Then
            Log.Push("$ No Item !? ")
            Log.Debug.Fail("$ No Item!")
            Exit Sub
        End If
        'clear XDoc
        Me.mXDoc = Nothing
        ' The grid is built for the node's BI context element, not necessarily for litemel itself.
        Dim xel As XmlElement = WADsBIXDoc.GetBIContextElement(litemel)
        Dim oPreviousElement As XmlElement = WADPreviousNodeServices.getBIPreviousElement(xel)
        Dim myInstance As wadconst.IWebTemplate = pageobjects.WebTemplateFactory.CurTemplate
        Dim myset As WADcParameterSet = WADcParameterSet.getParameterSet(xel, oPreviousElement, myInstance)
        'get the rootparameterinstance
        Dim myroot As WADcParameterInstance = myset.getParameterInstanceOfChildNode(xel)
        'create the properties table
        Me.SetRootParameter(myroot, -1, 0)

        'remember element
        Me.mXEL = xel
        ' Snapshot of the element's XML, kept for comparison in the NodeChanged handler.
        Me.mLastXELOuterXML = Me.mXEL.OuterXml

        ' mXDoc is WithEvents, so this assignment subscribes NodeChanged on the owner document.
        ' Clearing it to Nothing at the start of each fill unsubscribes, so changes made during
        ' the fill are not handled.
        Me.mXDoc = Me.mXEL.OwnerDocument
    End Sub

    Friend Sub Terminate()
        RemoveHandler ReAttach, AddressOf Me.ReAttachItemNode
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "WADCtlMDItemWizardTable"
    End Sub

    Private WithEvents mXDoc As XmlDocument
    Private mXEL As XmlElement
    Private mLastXELOuterXML As String

    Private Sub mXDoc_NodeChanged(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) Handles mXDoc.NodeChanged
        If Me.mXEL.OuterXml <> mLastXELOuterXML Then
        End If

    End Sub


End Class
