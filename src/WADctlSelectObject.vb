' Shows a layout-type XML element two ways: as a tree that mirrors the XML nesting, and as a
' sorted flat list of the entries that can be picked, with the images of both held in two image
' lists cached by image name. Init clears the controls, sets the columns, restores the saved list
' view, loads the default and folder images, and then FillLayouts reads the registry to choose
' ModeRegistry and fills the tree, then the list. Selecting an entry in the tree, the list or on a
' tab change updates the info pane and SelectedTypeName and raises SelectedEntry. A double click
' raises CreatedOrSelectedEntry. Checking tree nodes writes per-type LISTSETTINGS flags, and the
' first check switches the list into registry-filtered mode.
Imports System.Xml
Imports System.ComponentModel
Imports System.IO

Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExXMLServices.BExXMLShared
Imports com.sap.bi.et.common.BExControls
Imports com.sap.bi.et.common.BExControls2
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExTextServices
Imports com.sap.bi.et.common.BExRegistryServices

Imports com.sap.bi.et.wad.wadstylesheetservices
Imports com.sap.bi.et.wad.WADConst
Imports com.sap.bi.et.wad.WADControllib
Imports com.sap.bi.et.wad.WADPageobjects
Imports com.sap.bi.et.wad.wadconst.BIBaseConst
Imports com.sap.bi.et.wad.WADconst.wadConstAppl
Imports com.sap.bi.et.common.BExXMLServices.BExXMLAppl

Partial Friend Class WADctlSelectObject
    ''' <summary>
    ''' The saved list view is stored under "WAD" with the name RegKey plus this suffix. Init reads
    ''' it and mCtxMenuEntry_Click writes it.
    ''' </summary>
    Private cREGPOSTFIXVIEW As String = "VIEW"

    ''' <summary>
    ''' Default image names also serve as cache keys. When an image cannot be loaded,
    ''' SafeSmallImageIndex and SafeLargeImageIndex reuse the index stored under these keys.
    ''' </summary>
    Private cDefaultSmall As String = "STDIMG\unknown.bmp"
    Private cDefaultLarge As String = "STDIMG\unknown.bmp"
    ''' <summary>
    ''' Init loads the blank images in place of the default ones when LoadLeafImages is False, so
    ''' list entries without images show an empty picture.
    ''' </summary>
    Private cBlankSmall As String = "STDIMG\blank.bmp"
    Private cBlankLarge As String = "STDIMG\blank.bmp"
    Private cFolder As String = "STDIMG\folder.gif"
    ''' <summary>
    ''' Stays True while InitializeComponent runs, so tabObjectsSelection_SelectedIndexChanged
    ''' ignores tab changes that happen during designer setup.
    ''' </summary>
    Private mInitializing As Boolean = True

    Dim mRegKey As String
    ''' <summary>
    ''' The constructor replaces this English default with the value WADText returns.
    ''' </summary>
    Dim mGenericToolTip As String = "Double click on a node to create a template of this type"
    ''' <summary>
    ''' The three headers must be set before Init, which builds the list columns from them in this
    ''' order: caption, type name, description.
    ''' </summary>
    Dim mFirstColHeader As String
    Dim mSecondColHeader As String
    Dim mThirdColHeader As String
    ''' <summary>
    ''' Used by Init as the fallback when no view is saved. If it is never set, it stays at the
    ''' enum's zero value, LargeIcon, which Init lowers to SmallIcon when leaf images are off.
    ''' </summary>
    Dim mDefaultView As View
    Dim mCtxMenuLSV As ContextMenu
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on mCtxMenuEntry_Click attaches when Init
    ''' assigns a new menu item.
    ''' </summary>
    Dim WithEvents mCtxMenuEntry As MenuItem

    ''' <summary>
    ''' These are Shared, so every instance sees the folder indices from the most recent Init, even
    ''' though the indices point into each instance's own image lists. MakeTreeNode uses them for
    ''' group nodes.
    ''' </summary>
    Friend Shared cFolderSmallIndex As Integer = 0
    Friend Shared cFolderLargeIndex As Integer = 0

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Cleared only after InitializeComponent, so that tab-change events raised while the
        ' designer builds the tabs are skipped.
        mInitializing = False

        'Add any initialization after the InitializeComponent() call

        ' must retrieve the appropriate text here
        mGenericToolTip = com.sap.bi.et.wad.wadconst.WADR3Text.WADText("107", "Double Click on an entry")
    End Sub

    ''' <summary>
    ''' Names the registry subtree that holds the saved view, HASLISTSETTINGS and LISTSETTINGS.
    ''' FillLayouts asserts that it is not empty, so set it before Init.
    ''' </summary>
    Public Property RegKey() As String
        Get
            Return mRegKey
        End Get
        Set(ByVal Value As String)
            mRegKey = Value
        End Set
    End Property

    Public WriteOnly Property GenericToolTip() As String
        Set(ByVal Value As String)
            mGenericToolTip = Value
        End Set
    End Property

    Public WriteOnly Property FirstColHeader() As String
        Set(ByVal Value As String)
            mFirstColHeader = Value
        End Set
    End Property

    Public WriteOnly Property SecondColHeader() As String
        Set(ByVal Value As String)
            mSecondColHeader = Value
        End Set
    End Property

    Public WriteOnly Property ThirdColHeader() As String
        Set(ByVal Value As String)
            mThirdColHeader = Value
        End Set
    End Property

    Public WriteOnly Property DefaultView() As View
        Set(ByVal Value As View)
            mDefaultView = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds everything from iNode. The order matters: menu, columns, view, clearing, image
    ''' seeding, then filling, because the fill functions read the image caches and folder indices
    ''' set here. The returned value is the selected tab index, not the number of list items.
    ''' </summary>
    Public Overrides Function Init(ByVal iData As com.sap.bi.et.wad.pageobjects.WebTemplate, ByVal iNode As XmlNode) As Integer
        WorksetPage = iData

        ' A new context menu is built on every Init. It has one entry that cycles the list view
        ' through mCtxMenuEntry_Click.
        mCtxMenuLSV = New ContextMenu
        mCtxMenuEntry = New MenuItem(com.sap.bi.et.wad.wadconst.WADR3Text.WADText("076", _
                                                                                  "Switch View [F2]"))
        mCtxMenuLSV.MenuItems.Add(mCtxMenuEntry)

        ' ListView.Clear removes both items and columns, so the three columns added next do not
        ' pile up on repeated Init calls.
        Me.lsvLayouts.Clear()
        lsvLayouts.ContextMenu = mCtxMenuLSV

        lsvLayouts.Columns.Add(mFirstColHeader, 180, HorizontalAlignment.Left)
        lsvLayouts.Columns.Add(mSecondColHeader, 180, HorizontalAlignment.Left)
        lsvLayouts.Columns.Add(mThirdColHeader, 300, HorizontalAlignment.Left)
        ' The saved view name goes through Enum.Parse. A stored string that is not a View member
        ' makes Parse throw, and the exception leaves Init.
        lsvLayouts.View = CType(System.Enum.Parse(GetType(View), RegistryGet("WAD", RegKey & _
                            cREGPOSTFIXVIEW, mDefaultView.ToString)), View)
        ' LargeIcon relies on leaf images in imgLarge. Without them the view falls back to
        ' SmallIcon, which is the same rule the view-cycling menu follows.
        If Not LoadLeafImages AndAlso lsvLayouts.View = View.LargeIcon Then
            lsvLayouts.View = View.SmallIcon
        End If

        Me.trvLayouts.Nodes.Clear()

        ' The image lists and their name-to-index caches are cleared together, so every cached
        ' index keeps pointing at the matching position in its list.
        imgSmall.Images.Clear()
        imgLarge.Images.Clear()
        Name2IndexLarge.Clear()
        Name2IndexSmall.Clear()

        Dim langmdnamespace As String = wadconst.WADDirectories.WADMDLANGMDITEM

        ' The default or blank image is loaded first so it takes index 0 in each list. If both
        ' files load, the folder image takes index 1. A failed lookup whose default key is missing
        ' reads Nothing from the Hashtable, and CInt(Nothing) gives 0, which is this first image.
        If LoadLeafImages Then
            SafeSmallImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cDefaultSmall))
            cFolderSmallIndex = SafeSmallImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cFolder))
            SafeLargeImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cDefaultLarge))
            cFolderLargeIndex = SafeLargeImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cFolder))
        Else
            SafeSmallImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cBlankSmall))
            cFolderSmallIndex = SafeSmallImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cFolder))
            SafeLargeImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cBlankLarge))
            cFolderLargeIndex = SafeLargeImageIndex(wadconst.WADDirectories.WADMDLANGMIMEToURN(cFolder))
        End If

        Dim LResult As Integer
        ' The count that FillLayouts returns is not used. Init reports the tab index instead.
        LResult = Me.FillLayouts(CType(iNode, XmlElement))

        Return tabObjectsSelection.SelectedIndex
    End Function
    ''' <summary>
    ''' Defaults to True. Set it before Init, because Init, MakeListViewItem, MakeTreeNode and
    ''' SetNodeInformation all read it.
    ''' </summary>
    Dim mLoadLeafImages As Boolean = True
    Public Property LoadLeafImages() As Boolean
        Get
            Return mLoadLeafImages
        End Get
        Set(ByVal Value As Boolean)
            mLoadLeafImages = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills the tree and the list from the first tw:layouttypes element. The leading "//" searches
    ''' the whole document that iNode belongs to, not just iNode's subtree.
    ''' </summary>
    Private Function FillLayouts(ByVal iNode As XmlElement) As Integer
        Log.Debug.Assert(RegKey <> String.Empty, "No information provided", "")

        Dim layouttypes As XmlNode

        layouttypes = iNode.SelectSingleNode("//tw:layouttypes", com.sap.bi.et.wad.wadconst.BINamespaceManager.xmlnsmgr)
        Log.Trace.Assert(layouttypes IsNot Nothing, " No layouttypes node found ")
        ' Without a layouttypes element the function returns the Integer default 0 and both the
        ' tree and the list stay empty.
        If layouttypes Is Nothing Then
            Log.Debug.Exception("$ Analyse Format of NewDialogConfiguration", Nothing)
            Exit Function
        End If
        ' in RegistryGet den HasListsetting auslesen und im
        ' weiteren Schritt übernehmen oder nicht  
        If "1" = com.sap.bi.et.common.BExRegistryServices.RegistryGet("WAD\" + RegKey, "HASLISTSETTINGS", "0") Then
            ModeRegistry = True
        Else
            ModeRegistry = False
        End If
        ' The tree is filled before the list. Both read the ModeRegistry value that was just set.
        FillTreeRec(Nothing, layouttypes, False)

        Return FillListView(Nothing, layouttypes, False)
    End Function

    ''' <summary>
    ''' Walks only the direct tw:layoutnode children at each level and recurses into each one, so
    ''' the tree mirrors the XML nesting.
    ''' </summary>
    Private Sub FillTreeRec(ByVal iParent As TreeNode, _
                            ByVal iNode As XmlNode, _
                            Optional ByVal iModeExpert As Boolean = False)
        Dim child As XmlNode
        Dim childnodes As XmlNodeList
        Dim newNode As TreeNode
        Dim grHidden As String = "CGR_HIDDEN"

        ' Unless UnhideHidden is on, nodes in the CGR_HIDDEN group are skipped. Because recursion
        ' only descends into nodes that were added, their whole subtree disappears as well.
        If PubSettings.AppSettings.UnhideHidden Then
            childnodes = iNode.SelectNodes("./tw:layoutnode", wadconst.BINamespaceManager.xmlnsmgr)
        Else
            childnodes = iNode.SelectNodes("./tw:layoutnode[not(@groupname='" & grHidden & "')]", wadconst.BINamespaceManager.xmlnsmgr)
        End If
        For Each child In childnodes
            newNode = MakeTreeNode(child)
            If iParent Is Nothing Then
                trvLayouts.Nodes.Add(newNode)
            Else
                iParent.Nodes.Add(newNode)
            End If
            FillTreeRec(newNode, child, iModeExpert)
        Next
    End Sub

    Dim mModeRegistry As Boolean = True
    ''' <summary>
    ''' True means list entries are filtered by the per-type LISTSETTINGS flags. FillLayouts sets it
    ''' from HASLISTSETTINGS, and the first check change in the tree turns it on.
    ''' </summary>
    Private Property ModeRegistry() As Boolean
        Get
            Return mModeRegistry
        End Get
        Set(ByVal Value As Boolean)
            mModeRegistry = Value
        End Set
    End Property

    ''' <returns>An integer with the count of items inserted</returns>
    ''' <remarks>
    ''' We fill the listview from the items in the template element
    ''' </remarks>
    Private Function FillListView(ByVal iParent As TreeNode, _
                                  ByVal iNode As XmlNode, _
                                  Optional ByVal iModeExpert As Boolean = False) As Integer
        Dim child As XmlNode
        Dim listOfNodes As XmlNodeList
        Dim grHidden As String = "CGR_HIDDEN"

        If PubSettings.AppSettings.UnhideHidden Then
            listOfNodes = iNode.SelectNodes(".//tw:layoutnode[not(@treeonly='true')]", wadconst.BINamespaceManager.xmlnsmgr)
        Else
            listOfNodes = iNode.SelectNodes(".//tw:layoutnode[not(@treeonly='true')][not(@groupname='" & grHidden & "')]", wadconst.BINamespaceManager.xmlnsmgr)
        End If

        Dim newIcon As ListViewItem
        Dim sortAttributeName As Integer = -1

        'check valid combinations

        If IsAttributeUnique(listOfNodes, "typename") Then
            sortAttributeName = 1
        ElseIf IsAttributeUnique(listOfNodes, "caption") Then
            sortAttributeName = 2
        ElseIf IsAttributeUnique(listOfNodes, "description") Then
            sortAttributeName = 3
        Else
            sortAttributeName = 4
        End If
        Dim sortedList As ArrayList

        Dim counter As Integer
        ' This first ArrayList is immediately replaced by the one SortList returns.
        sortedList = New ArrayList
        sortedList = SortList(listOfNodes, sortAttributeName)
        counter = 0
        For Each child In sortedList
            newIcon = MakeListViewItem(child)
            ' Skips entries that MakeListViewItem rejected (hidden or not flagged in the registry)
            ' and entries whose type name is "NONE", which is the default for a missing typename.
            If Not newIcon Is Nothing AndAlso CType(newIcon, AListViewItem).Typename <> "NONE" Then
                lsvLayouts.Items.Add(newIcon)
                counter += 1
            End If
        Next
        ' Counts only the items actually added, not all the XML nodes that were considered.
        Return counter
    End Function

    ''' <summary>
    ''' Hashtable.Add throws ArgumentException on a repeated key, so the first duplicate returns
    ''' False. Nodes missing the attribute all get the key "", so two such nodes count as a
    ''' duplicate. An empty node list returns True.
    ''' </summary>
    Private Function IsAttributeUnique(ByRef iXmlNodeList As XmlNodeList, ByVal iAttributeName As String) As Boolean
        Dim childNode As XmlNode
        Dim key As String
        Dim iTable As New Hashtable
        For Each childNode In iXmlNodeList
            key = ParseAttrStringVal(childNode, iAttributeName, "")
            ' If the exact-case attribute yields an empty string, the upper-case spelling is
            ' tried, and after that the lower-case one.
            If key.Equals(String.Empty) Then
                key = ParseAttrStringVal(childNode, iAttributeName.ToUpper, "")
            End If
            If key.Equals(String.Empty) Then
                key = ParseAttrStringVal(childNode, iAttributeName.ToLower, "")
            End If
            Try
                iTable.Add(key, Nothing)
            Catch e As System.ArgumentException
                Return False
            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Copies the nodes into an ArrayList, maps each node's sort key to the node, sorts the keys
    ''' with ArrayList.Sort's default string comparison, and rebuilds the node list in key order.
    ''' For example, with mode 1 and typenames "B" and "A", the result is A, B.
    ''' </summary>
    Private Function SortList(ByRef iListOfNodes As XmlNodeList, Optional ByVal iSortMode As Integer = 1) As ArrayList
        Dim result As ArrayList
        Dim keys As ICollection
        Dim sortedList, aList As ArrayList
        Dim nodesByKey As New Hashtable
        Dim i As Integer
        Dim key As String
        Dim child As XmlNode
        Dim size As Integer

        result = New ArrayList
        For Each child In iListOfNodes
            result.Add(child)
        Next

        For Each child In result
            ' Modes 2 and 3 read the upper-case attribute names, while IsAttributeUnique also
            ' tries other spellings.
            Select Case iSortMode
                Case 1
                    key = ParseAttrStringVal(child, "typename", "")
                Case 2
                    key = ParseAttrStringVal(child, "CAPTION", "")
                Case 3
                    key = ParseAttrStringVal(child, "DESCRIPTION", "")
                Case 4
                    key = ParseAttrStringVal(child, "typename", "")
                    key += ParseAttrStringVal(child, "groupname", "")
                    key += ParseAttrStringVal(child, "CAPTION", "")
                Case Else
                    Log.Debug.Fail("no valid sort mode provided", "")
            End Select
            ' When a key repeats, only the first node with that key is kept, so the later node
            ' does not appear in the result.
            If Not nodesByKey.ContainsKey(key) Then 'prototype: we should do something different here (if the elements are not the same we will get into trouble
                nodesByKey.Add(key, child)
            Else
                Log.Debug.Fail("could not add key " & key & " as it already exists.", "")
            End If
        Next
        keys = nodesByKey.Keys
        aList = New ArrayList
        For Each key In keys
            aList.Add(key)
        Next

        aList.Sort()
        sortedList = New ArrayList
        ' For an empty key list, size is -1 and the loop does not run.
        size = aList.Count - 1
        For i = 0 To size
            key = CType(aList(i), String)
            child = CType(nodesByKey.Item(key), XmlNode)
            sortedList.Add(child)
        Next
        Return sortedList
    End Function

    ''' <summary>
    ''' Builds one list entry, or returns Nothing when the entry should not be shown. Overridable,
    ''' so derived controls can change how entries are built.
    ''' </summary>
    Friend Overridable Function MakeListViewItem(ByVal iNode As XmlNode) As AListViewItem

        Dim iCaption As String
        Dim iDescription As String
        Dim iHidden As Boolean
        Dim iTypeName As String
        Dim iItemClass As String
        Dim iBackColor As String

        Dim iImgSmallName As String
        Dim iImgLargeName As String
        Dim iImgLargeIndex As Integer
        Dim iImgSmallIndex As Integer

        ' Without leaf images, both indices are -1 and only the default names are kept, so the
        ' entry shows no image.
        If LoadLeafImages Then
            iImgSmallName = ParseAttrStringVal(iNode, "imgsmall", cDefaultSmall)
            iImgLargeName = ParseAttrStringVal(iNode, "imglarge", cDefaultLarge)
            iImgSmallIndex = SafeSmallImageIndex(iImgSmallName)
            iImgLargeIndex = SafeLargeImageIndex(iImgLargeName)
        Else
            iImgSmallName = cDefaultSmall
            iImgLargeName = cDefaultLarge
            iImgSmallIndex = -1
            iImgLargeIndex = -1
        End If
        iCaption = ParseAttrStringVal(iNode, "CAPTION", "no text supplied!?")
        iDescription = ParseAttrStringVal(iNode, "DESCRIPTION", "none")
        Dim iTreeOnly As Boolean = ParseAttrBoolVal(iNode, "treeonly", False)
        iHidden = ParseAttrBoolVal(iNode, "hidden", False)
        iTypeName = ParseAttrStringVal(iNode, "typename", "NONE")
        iItemClass = ParseAttrStringVal(iNode, "ITEMCLASS", GlobalConst.EnumItemClass.button.ToString)
        iBackColor = ParseAttrStringVal(iNode, "BGCOLOR", "white")

        ' In registry mode, only types flagged "1" are shown, and such a flag overrides a
        ' hidden="true" attribute. Outside registry mode, the hidden attribute alone decides.
        If ModeRegistry Then
            If "1" <> RegistryGet("WAD\" & RegKey & "\\LISTSETTINGS", iTypeName, "0") Then
                Return Nothing
            Else
                iHidden = False
            End If
        End If

        If iHidden Then Return Nothing

        Dim newListViewItem As AListViewItem
        newListViewItem = New AListViewItem(iCaption, iImgSmallName, iImgLargeName, iTypeName, _
                            iBackColor, iDescription, iTreeOnly, _
                            iImgSmallIndex, iImgLargeIndex, Not iHidden)
        ' The sub-items fill the second and third columns, type name and description, matching the
        ' header order set in Init.
        newListViewItem.SubItems.Add(iTypeName, Color.Blue, Color.Red, lsvLayouts.Font)
        newListViewItem.SubItems.Add(iDescription, Color.Blue, newListViewItem.BackColor, lsvLayouts.Font)
        Return newListViewItem
    End Function

    ''' <summary>
    ''' Builds one tree node. Unlike MakeListViewItem it never returns Nothing: hidden or unflagged
    ''' types still get a node, and the last constructor argument receives Not iHidden.
    ''' </summary>
    Friend Overridable Function MakeTreeNode(ByVal iNode As XmlNode) As ATreeNode
        Dim iCaption As String
        Dim iDescription As String
        Dim iHidden As Boolean
        Dim iTypeName As String
        Dim iItemClass As String
        Dim iBackColor As String
        Dim iGroupName As String
        Dim iGroup As Boolean
        Dim iTreeOnly As Boolean

        Dim iImgSmallName As String = Nothing
        Dim iImgLargeName As String = Nothing
        Dim iImgLargeIndex As Integer
        Dim iImgSmallIndex As Integer

        iCaption = ParseAttrStringVal(iNode, "CAPTION", "unknown")
        iDescription = ParseAttrStringVal(iNode, "DESCRIPTION", "none")
        iTreeOnly = ParseAttrBoolVal(iNode, "treeonly", False)
        iHidden = ParseAttrBoolVal(iNode, "hidden", False)
        iTypeName = ParseAttrStringVal(iNode, "typename", "NONE")
        iGroupName = ParseAttrStringVal(iNode, "groupname", "NONE")
        iItemClass = ParseAttrStringVal(iNode, "ITEMCLASS", "NONE")
        iBackColor = ParseAttrStringVal(iNode, "BGCOLOR", "white")

        ' In registry mode, a type not flagged "1" is treated as hidden, so this node's last
        ' constructor argument is False.
        If ModeRegistry And "1" <> RegistryGet("WAD\" & RegKey & "\\LISTSETTINGS", iTypeName, "0") Then
            iHidden = True
        End If

        ' A node counts as a group when it is treeonly or has no typename. Groups always get the
        ' folder indices from Init, whatever LoadLeafImages says.
        iGroup = (iTreeOnly) Or iTypeName = "NONE"

        If iGroup Then
            iImgSmallName = ParseAttrStringVal(iNode, "imgsmall", "dummy_small.gif")
            iImgLargeName = ParseAttrStringVal(iNode, "imglarge", "dummy_small.gif")
            iImgSmallIndex = cFolderSmallIndex
            iImgLargeIndex = cFolderLargeIndex
        ElseIf LoadLeafImages Then
            iImgSmallName = ParseAttrStringVal(iNode, "imgsmall", "dummy_small.gif")
            iImgLargeName = ParseAttrStringVal(iNode, "imglarge", "dummy_small.gif")
            iImgSmallIndex = SafeSmallImageIndex(iImgSmallName)
            iImgLargeIndex = SafeLargeImageIndex(iImgLargeName)
        Else
            iImgSmallName = Nothing
            iImgLargeName = Nothing
            iImgSmallIndex = -1
            iImgLargeIndex = -1
        End If
        ' An empty caption falls back to the group name for nodes without a type, and to the type
        ' name otherwise. For example, caption "", typename "NONE" and groupname "G" give "G".
        If iCaption = "" Then
            If iTypeName = "NONE" Then
                iCaption = iGroupName
            Else
                iCaption = iTypeName
            End If
        End If
        Return New ATreeNode(iCaption, iImgSmallName, iImgLargeName, iTypeName, _
                                      iBackColor, iDescription, iTreeOnly, _
                                        iImgSmallIndex, iImgLargeIndex, Not iHidden)
    End Function

    ''' <summary>
    ''' The caches map an image name to its position in imgSmall or imgLarge. Every name looked up
    ''' is stored, failures included, so each image file is read at most once until Init clears the
    ''' caches.
    ''' </summary>
    Private Name2IndexSmall As New Hashtable
    Private Name2IndexLarge As New Hashtable
    ''' <summary>
    ''' Returns the imgSmall index for an image name. A name made only of digits is taken as an
    ''' index into BExSharedImageList. Any other name is resolved with ResolveBWURN and loaded from
    ''' that file. A new image goes at the end of the list, so its index is Count - 1.
    ''' </summary>
    Protected Function SafeSmallImageIndex(ByVal iimgName As String) As Integer
        Dim myPathName As String
        If Name2IndexSmall.ContainsKey(iimgName) Then
            Return CInt(Name2IndexSmall(iimgName))
        End If
        If isOnlyDigits(iimgName) Then
            Try
                Dim index As Integer
                index = Integer.Parse(iimgName)
                Dim myImage As Bitmap
                myImage = CType(BExSharedImageList.Image(index), Bitmap)
                If myImage IsNot Nothing Then
                    imgSmall.Images.Add(CType(myImage, Image))
                    Dim nowIndex As Integer = imgSmall.Images.Count - 1
                    Name2IndexSmall.Add(iimgName, nowIndex)
                    SafeSmallImageIndex = CInt(Name2IndexSmall(iimgName))
                Else
                    ' When the shared list has no image at that index, the name is cached with the
                    ' default image's index so later calls do not retry.
                    Name2IndexSmall.Add(iimgName, Name2IndexSmall(cDefaultSmall))
                    SafeSmallImageIndex = CInt(Name2IndexSmall(cDefaultSmall))
                End If
            Catch e As Exception
                'we are using very strict rules here the ID is missing or uncorrectly h
                Log.Debug.Exception("Illegal Image index ? " & iimgName, e)
                ' A parse or load failure also maps the name to the default index, which keeps the
                ' cache consistent with the list.
                Name2IndexSmall.Add(iimgName, Name2IndexSmall(cDefaultSmall))
                SafeSmallImageIndex = CInt(Name2IndexSmall(cDefaultSmall))
            End Try
        Else
            myPathName = BExFileServices.ResolveBWURN(iimgName)
            If File.Exists(myPathName) Then
                Try
                    Dim myImage As Bitmap
                    myImage = New Bitmap(myPathName)
                    imgSmall.Images.Add(CType(myImage, Image))
                    Dim nowIndex As Integer = imgSmall.Images.Count - 1
                    Name2IndexSmall.Add(iimgName, nowIndex)
                    SafeSmallImageIndex = CInt(Name2IndexSmall(iimgName))
                Catch e As Exception
                    Name2IndexSmall.Add(iimgName, Name2IndexSmall(cDefaultSmall))
                    SafeSmallImageIndex = CInt(Name2IndexSmall(cDefaultSmall))
                End Try
            Else
                ' A missing file is cached the same way, so the file system is checked only once
                ' per name.
                Name2IndexSmall.Add(iimgName, Name2IndexSmall(cDefaultSmall))
                Return CInt(Name2IndexSmall(cDefaultSmall))
            End If
        End If
    End Function

    ''' <summary>
    ''' Works like SafeSmallImageIndex for imgLarge, but has no branch for digit-only names: every
    ''' name is resolved as a file.
    ''' </summary>
    Protected Function SafeLargeImageIndex(ByVal iimgName As String) As Integer
        Dim myPathName As String
        If Name2IndexLarge.ContainsKey(iimgName) Then
            Return CInt(Name2IndexLarge(iimgName))
        End If
        myPathName = BExFileServices.ResolveBWURN(iimgName)
        If File.Exists(myPathName) Then
            Try
                Dim myImage As Bitmap
                myImage = New Bitmap(myPathName)
                imgLarge.Images.Add(CType(myImage, Image))
                Dim nowIndex As Integer = imgLarge.Images.Count - 1
                Name2IndexLarge.Add(iimgName, nowIndex)
                SafeLargeImageIndex = CInt(Name2IndexLarge(iimgName))
            Catch e As Exception
                Log.Debug.Exception("$ img " & iimgName, e)
                Name2IndexLarge.Add(iimgName, Name2IndexLarge(cDefaultLarge))
                SafeLargeImageIndex = CInt(Name2IndexLarge(cDefaultLarge))
            End Try
        Else
            Name2IndexLarge.Add(iimgName, Name2IndexLarge(cDefaultLarge))
            Return CInt(Name2IndexLarge(cDefaultLarge))
        End If
    End Function

    ''' <summary>
    ''' The display text of the entry most recently selected, double-clicked, or read by
    ''' GetSelectedTreeItem.
    ''' </summary>
    Friend ReadOnly Property SelectedTypeText() As String
        Get
            Return mSelectedTypeText
        End Get
    End Property

    Friend ReadOnly Property SelectedTabIndex() As Integer
        Get
            Return tabObjectsSelection.SelectedIndex
        End Get
    End Property

    Dim mSelectedTypeText As String = Nothing
    ''' <summary>
    ''' Read by the host after SelectedEntry or CreatedOrSelectedEntry. Nothing means no type is
    ''' selected.
    ''' </summary>
    Friend SelectedTypeName As String = Nothing
    ''' <summary>
    ''' Raised with True when a type entry is selected, and with False for folders, errors, empty or
    ''' multiple selection, or a tab without a selection.
    ''' </summary>
    Friend Event SelectedEntry(ByVal iTrue As Boolean)
    ''' <summary>
    ''' Raised only by StartSelectedItem, that is, on a double click on an entry whose type is not
    ''' "NONE".
    ''' </summary>
    Public Event CreatedOrSelectedEntry()

    ''' <summary>
    ''' The info pane is updated before the folder check, so folders also show their details when
    ''' they carry a type name.
    ''' </summary>
    Private Sub trvLayouts_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvLayouts.AfterSelect
        ' Set the selected node´s image to the open image.
        SetNodeInformation(CType(e.Node, ATreeNode).CAPTION, CType(e.Node, ATreeNode).Typename, _
                           CType(e.Node, ATreeNode).DESCRIPTION, _
                           CType(e.Node, ATreeNode).LargeImage)
        Try
            ' Setting the selected image to the normal image keeps the icon from changing when the
            ' node is selected.
            CType(e.Node, ATreeNode).SelectedImageIndex = CType(e.Node, ATreeNode).ImageIndex
            ' A folder selection clears WorksetPage and reports that nothing is selected, without
            ' changing SelectedTypeName.
            If CType(e.Node, ATreeNode).Folder Then
                WorksetPage = Nothing
                RaiseEvent SelectedEntry(False)
                Return
            End If
            CreateSelectedItem(CType(e.Node, ATreeNode).Typename, CType(e.Node, ATreeNode).Text)
        Catch ex As Exception
            Log.Debug.Exception("$ ", ex)
            RaiseEvent SelectedEntry(False)
            WorksetPage = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Checking a folder copies its state to all descendants through AlignChildren. Each copied
    ''' change raises AfterCheck again, so every leaf in the subtree updates the list and the
    ''' registry.
    ''' </summary>
    Private Sub trvLayouts_AfterChecked(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvLayouts.AfterCheck
        Try
            Dim hnode As ATreeNode

            hnode = CType(e.Node, ATreeNode)
            If hnode.Folder Then
                AlignChildren(hnode)
                Return
            End If
            ' Checking a leaf adds its list entry and flags its type "1". Unchecking removes every
            ' list entry of that type and flags it "0".
            If e.Node.Checked Then
                AssureNodeVisible(hnode)
                RegistrySet("WAD\" & RegKey & "\\LISTSETTINGS", hnode.Typename, "1")
            Else
                RemoveNode(hnode)
                RegistrySet("WAD\" & RegKey & "\\LISTSETTINGS", hnode.Typename, "0")
            End If
            'check whether mode registry is true -> otherwise hide all unmarked nodes at begin
            If Not ModeRegistry Then
                ModeRegistry = True
                RegisterAll()
            End If
        Catch ex As Exception
            Log.Debug.Exception("$ ", ex)
            WorksetPage = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the info pane. An empty type hides all three pane controls, and this is how the tab
    ''' handler clears the pane. The header reads caption plus the type in brackets, for example
    ''' "Table [TABLE]".
    ''' </summary>
    Private Sub SetNodeInformation(ByVal iCaption As String, ByVal iType As String, ByVal iDescription As String, ByVal iPicture As String)
        If iType = "" Then
            Me.txtObjectInfo.Visible = False
            Me.txtObjectLongText.Visible = False
            Me.pctObjectLogo.Visible = False
            Return
        End If
        Me.txtObjectInfo.Text = iCaption & " [" & iType & "]"
        Me.txtObjectInfo.Visible = True
        Me.txtObjectLongText.Text = iDescription
        Me.txtObjectLongText.Visible = True
        Try
            If LoadLeafImages Then
                ' SafeLargeImageIndex caches an unknown picture name under the default index. An
                ' index that does not exist in imgLarge throws, and the catch below only logs it.
                Me.pctObjectLogo.Image = imgLarge.Images(SafeLargeImageIndex(iPicture))
                Me.pctObjectLogo.Visible = True
            Else
                Me.pctObjectLogo.Visible = False
            End If
        Catch ex As Exception
            Log.Debug.Exception("$ Image not found", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Removes every list entry whose type name matches the node's, so duplicates of one type all
    ''' go.
    ''' </summary>
    Private Sub RemoveNode(ByVal ltn As ATreeNode)
        Dim lvi As ListViewItem

        For Each lvi In Me.lsvLayouts.Items
            If (CType(lvi, AListViewItem).Typename = ltn.Typename) Then
                lvi.Remove()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes existing entries first so the type appears only once. The new entry is appended at
    ''' the end rather than placed in sorted order, and it is built with treeonly set to False.
    ''' </summary>
    Private Sub AssureNodeVisible(ByVal ltn As ATreeNode)
        If ltn.Folder Then Exit Sub

        RemoveNode(ltn)
        Dim lvi As ListViewItem
        lvi = New AListViewItem(ltn.CAPTION, ltn.SmallImage, ltn.LargeImage, ltn.Typename, ltn.BackColor.ToString, ltn.DESCRIPTION, False, ltn.SmallImageIndex, ltn.LargeImageIndex, True)
        Me.lsvLayouts.Items.Add(lvi)
    End Sub

    ''' <summary>
    ''' Marks that list settings now exist and flags every type currently in the list as "1". The
    ''' next FillLayouts then runs in registry mode and shows only these types.
    ''' </summary>
    Private Sub RegisterAll()
        RegistrySet("WAD\" & RegKey, "HASLISTSETTINGS", "1")
        Dim lvi As ListViewItem
        For Each lvi In Me.lsvLayouts.Items
            RegistrySet("WAD\" & RegKey & "\\LISTSETTINGS", CType(lvi, AListViewItem).Typename, "1")
        Next
    End Sub

    Private Sub trvLayouts_MouseOver(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvLayouts.MouseMove
    End Sub

    ''' <summary>
    ''' Uses the tree's SelectedNode rather than the clicked point. StartSelectedItem ignores
    ''' "NONE", so a double click on a group without a type raises nothing.
    ''' </summary>
    Private Sub trvLayouts_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trvLayouts.DoubleClick

        Dim ltn As TreeNode = trvLayouts.SelectedNode
        If Not ltn Is Nothing Then
            SetNodeInformation(CType(ltn, ATreeNode).CAPTION, CType(ltn, ATreeNode).Typename, _
                               CType(ltn, ATreeNode).DESCRIPTION, _
                               CType(ltn, ATreeNode).LargeImage)
            StartSelectedItem(CType(ltn, ATreeNode).Typename, CType(ltn, ATreeNode).Text)
        End If
    End Sub

    Private Sub lsvLayouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvLayouts.SelectedIndexChanged
        Dim selected As ListViewItem

        ' Only a single selection is passed on. While switching from one item to another, ListView
        ' passes through a count of 0, so SelectedEntry(False) can come just before
        ' SelectedEntry(True).
        If lsvLayouts.SelectedIndices.Count = 1 Then
            selected = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            SetNodeInformation(CType(selected, AListViewItem).Text, CType(selected, AListViewItem).Typename, _
                               CType(selected, AListViewItem).LongText, _
                               CType(selected, AListViewItem).LargeImage)
            Try
                CreateSelectedItem(CType(selected, AListViewItem).Typename, CType(selected, AListViewItem).Text)
            Catch ex As Exception
                RaiseEvent SelectedEntry(False)
            End Try
        Else
            WorksetPage = Nothing
            RaiseEvent SelectedEntry(False)
        End If
    End Sub

    Private Sub lsvLayout_MouseOver(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvLayouts.MouseMove
    End Sub

    Private Sub lsvLayout_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvLayouts.DoubleClick
        Dim selected As ListViewItem
        ' With several items selected, the first selected index decides which type is started.
        If lsvLayouts.SelectedIndices.Count > 0 Then
            selected = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            StartSelectedItem(CType(selected, AListViewItem).Typename, CType(selected, AListViewItem).Text)
        End If

    End Sub

    ''' <summary>
    ''' Recursively gives every descendant the folder's checked state, depth first.
    ''' </summary>
    Private Sub AlignChildren(ByVal lfolder As TreeNode)
        Dim lctl As TreeNode
        For Each lctl In lfolder.Nodes
            lctl.Checked = lfolder.Checked
            AlignChildren(lctl)
        Next
    End Sub

    ''' <summary>
    ''' Stores the type and text, then raises CreatedOrSelectedEntry. "NONE" is ignored, so groups
    ''' without a type never fire the event.
    ''' </summary>
    Private Sub StartSelectedItem(ByVal iTypeName As String, ByVal iTypeText As String)
        If iTypeName = "NONE" Then Exit Sub

        mSelectedTypeText = iTypeText
        SelectedTypeName = iTypeName

        RaiseEvent CreatedOrSelectedEntry()
    End Sub

    Private Sub ClearSelectedItem()
        WorksetPage = Nothing
    End Sub

    ''' <summary>
    ''' Reports True for any non-Nothing name, "NONE" included. Unlike StartSelectedItem, it does
    ''' not filter "NONE".
    ''' </summary>
    Private Sub CreateSelectedItem(ByVal iTypeName As String, ByVal iTypeText As String)

        SelectedTypeName = iTypeName
        mSelectedTypeText = iTypeText
        RaiseEvent SelectedEntry(SelectedTypeName IsNot Nothing)

    End Sub

    ''' <summary>
    ''' Returns the type name of the first selected list entry, or Nothing when nothing is selected
    ''' or the cast to AListViewItem fails.
    ''' </summary>
    Private Function GetSelectedListItem() As String
        '“TYPENAME:=Overview”
        Dim LRetval As String
        If lsvLayouts.SelectedIndices.Count > 0 Then
            Dim lSelected As ListViewItem
            lSelected = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            Try
                LRetval = (CType(lSelected, AListViewItem).Typename)
            Catch ex As Exception
                Log.Debug.Exception(ex, Nothing)
                Return Nothing
            End Try
            Return LRetval
        Else
            Return Nothing
        End If
    End Function

    Private Function GetSelectedListNode() As AListViewItem
        '“TYPENAME:=Overview”
        Dim LRetval As AListViewItem
        If lsvLayouts.SelectedIndices.Count > 0 Then
            Dim lSelected As ListViewItem
            lSelected = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            Try
                LRetval = (CType(lSelected, AListViewItem))
            Catch ex As Exception
                Log.Debug.Exception(ex, Nothing)
                Return Nothing
            End Try
            Return LRetval
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing for no selection or a folder. For a leaf it also updates mSelectedTypeText
    ''' as a side effect, which the tab handler relies on.
    ''' </summary>
    Private Function GetSelectedTreeItem() As String
        '“TYPENAME:=Overview”
        Dim lnode As ATreeNode

        lnode = CType(trvLayouts.SelectedNode, ATreeNode)
        If lnode Is Nothing Then Return Nothing

        If lnode.Folder Then
            Return Nothing
        End If
        mSelectedTypeText = lnode.Text
        Return (lnode.Typename)

    End Function

    Private Function GetSelectedTreeNode() As ATreeNode
        '“TYPENAME:=Overview”
        Dim lnode As ATreeNode

        lnode = CType(trvLayouts.SelectedNode, ATreeNode)
        If lnode Is Nothing Then Return Nothing

        If lnode.Folder Then
            Return Nothing
        End If
        Return lnode

    End Function

    ''' <summary>
    ''' Hides every child control, then adds the list to this control's own Controls docked to Fill.
    ''' WinForms moves a control that already has a parent, so the list leaves its tab page and only
    ''' the list is visible.
    ''' </summary>
    Public Sub SetFavouritesOnly()
        Dim lctl As Control

        For Each lctl In Me.Controls
            lctl.Visible = False
        Next
        lsvLayouts.Dock = System.Windows.Forms.DockStyle.Fill
        lsvLayouts.Visible = True
        Me.Controls.Add(lsvLayouts)
    End Sub

    ''' <summary>
    ''' Rebuilds the selection from whatever is selected on the newly shown tab, refreshes the info
    ''' pane to match, and always raises SelectedEntry at the end.
    ''' </summary>
    Private Sub tabObjectsSelection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabObjectsSelection.SelectedIndexChanged
        If mInitializing Then Exit Sub
        Dim old As String = SelectedTypeName
        If tabObjectsSelection.SelectedTab Is tpgList Then
            Dim Name As String = GetSelectedListItem()
            If Name IsNot Nothing Then
                SelectedTypeName = Name
            Else
                SelectedTypeName = Nothing
            End If
        ElseIf tabObjectsSelection.SelectedTab Is tpgTree Then
            Dim Name As String = GetSelectedTreeItem()
            If Name IsNot Nothing Then
                SelectedTypeName = Name
            Else
                SelectedTypeName = Nothing
            End If
        Else
            SelectedTypeName = Nothing
        End If
        If tabObjectsSelection.SelectedTab Is tpgList Then
            Dim selectedNode As AListViewItem = GetSelectedListNode()
            If selectedNode IsNot Nothing Then
                SetNodeInformation(selectedNode.Text, _
                                   selectedNode.Typename, _
                                   selectedNode.LongText, _
                                   selectedNode.LargeImage)
            Else
                SetNodeInformation("", _
                                   "", _
                                   "", _
                                   Nothing)
            End If
        ElseIf tabObjectsSelection.SelectedTab Is tpgTree Then
            Dim selectedNode As ATreeNode = GetSelectedTreeNode()
            If selectedNode IsNot Nothing Then
                SetNodeInformation(selectedNode.CAPTION, _
                                   selectedNode.Typename, _
                                   selectedNode.DESCRIPTION, _
                                   selectedNode.LargeImage)
            Else
                SetNodeInformation("", "", "", Nothing)
            End If
        Else
            Log.Trace.Fail("NI", "")
        End If
        RaiseEvent SelectedEntry(SelectedTypeName IsNot Nothing)
    End Sub

    Private Sub mCtxMenuEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mCtxMenuEntry.Click
        ' Cycles SmallIcon, Details, List, then LargeIcon (or SmallIcon without leaf images), then
        ' back to SmallIcon, and saves the new view under RegKey plus "VIEW".
        If Me.lsvLayouts.View = View.SmallIcon Then
            Me.lsvLayouts.View = View.Details
        ElseIf Me.lsvLayouts.View = View.Details Then
            Me.lsvLayouts.View = View.List
        ElseIf Me.lsvLayouts.View = View.List Then
            If Not LoadLeafImages Then
                Me.lsvLayouts.View = View.SmallIcon
            Else
                Me.lsvLayouts.View = View.LargeIcon
            End If
        ElseIf Me.lsvLayouts.View = View.LargeIcon Then
            Me.lsvLayouts.View = View.SmallIcon
        End If
        RegistrySet("WAD", RegKey & cREGPOSTFIXVIEW, Me.lsvLayouts.View.ToString)

    End Sub

    ''' <summary>
    ''' Lets the host forward key presses. They reach the list's key handler only while the list is
    ''' visible, for example after SetFavouritesOnly.
    ''' </summary>
    Friend Sub F2KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If lsvLayouts.Visible Then lsvLayouts_KeyDown(Nothing, e)
        Return
    End Sub

    Private Sub lsvLayouts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvLayouts.KeyDown
        ' The view-change shortcut reuses the context menu handler. Setting Handled stops the list
        ' from processing the key further.
        If wadconst.GlobalConst.KeyShortCuts.cChangeListViewLayout.isKey(e) Then
            mCtxMenuEntry_Click(Nothing, Nothing)
            e.Handled = True
            Return
        End If

    End Sub

    Private Sub trvLayouts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles trvLayouts.KeyPress
        Dim node As ATreeNode

        ' "e" in either case toggles expansion, but only on the tree tab and only for folder
        ' nodes. Leaf nodes and other keys are left alone.
        If CType(Char.ToLower(e.KeyChar), String) <> "e" Then Return
        If tabObjectsSelection.SelectedTab IsNot tpgTree Then Return

        node = CType(trvLayouts.SelectedNode, ATreeNode)
        If node Is Nothing Then Return

        If Not node.Folder Then Exit Sub

        If node.IsExpanded Then
            node.Collapse()
        Else
            node.Expand()
        End If
    End Sub

    Private Sub ctlSelectObject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
