' Finds the "previous" parameter tree for a node in a web template, which serves as its baseline.
' It first gets the node's enclosing BI context element, then branches on that element's local
' name. Commands and data providers get the default metadata tree for their type attribute, and
' items get their merged previous node. Command parameter blocks follow the command's target
' reference to an item or data provider and combine it with that target's merged previous node,
' falling back to the default tree for the command type.
Imports System.Xml
Imports System.Xml.XPath



Imports com.sap.bi.et.common
imports com.sap.bi.et.common.appl
imports com.sap.bi.et.common.bexapi
imports com.sap.bi.et.common.BExXMLServices
imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects


Public Class WADPreviousNodeServices

    ''' <summary>
    ''' Returns Nothing when the node has no BI context element or when the context element's name
    ''' is not handled below.
    ''' </summary>
    Public Shared Function getBIPreviousElement(ByVal iNode As XmlElement) As XmlElement
        Dim vBIContextElement As XmlElement = WADsBIXDoc.GetBIContextElement(CType(iNode, XmlNode), False)

        If vBIContextElement Is Nothing Then Return Nothing

        '/*Work over the context Node

        Select Case vBIContextElement.LocalName
            ' Only the type attribute is used here, so two commands of the same type get the same
            ' default tree.
            Case "command"
                Dim vCommandType As String = vBIContextElement.GetAttribute("type")
                Return WADsMDItemMetaDataParameter.GetMDItemDefaultTree(vCommandType)

            Case "data_provider"
                Dim vProviderType As String = vBIContextElement.GetAttribute("type")
                Return WADsMDItemMetaDataParameter.GetMDItemDefaultTree(vProviderType)

            Case "item"
                Return WebLibItemFactory.getMergedPreviousNode(vBIContextElement)

            ' The parameter block's type attribute is the starting type, and the TARGET_ITEM_REF
            ' parameter is read from the parent command element.
            Case "cmd_item_parameters" '/*Get type from Command, get cp for target ...
                Dim vItemCmdType As String = vBIContextElement.GetAttribute("type")
                Dim vItemCmdNode As XmlElement = CType(vBIContextElement.ParentNode, XmlElement)
                Log.Debug.Assert(Not vItemCmdNode Is Nothing, "No information provided", "")
                Dim vItemRefNode As XmlElement = WADsBIXDoc.Simple.getParameterNode(vItemCmdNode, "TARGET_ITEM_REF")
                If Not vItemRefNode Is Nothing Then
                    Dim vTargetItem As XmlElement = WADsBIXDoc.dereferenceItemRefToItemNode(vItemRefNode)
                    If Not vTargetItem Is Nothing Then
                        Dim vTargetItemType As String = vTargetItem.GetAttribute("type")
                        ' Suppose the command type is A and the target type is B. If A lacks full
                        ' metadata (hasAllMItem is false), B is used. Otherwise the mismatch is
                        ' logged and A's default tree is returned without looking at the target.
                        If vItemCmdType <> vTargetItemType Then
                            If Not WADcMetadata.hasAllMItem(vItemCmdType) Then
                                vItemCmdType = vTargetItemType
                            Else
                                Log.Push("Can Happen:Mismatch between Command Type " & vItemCmdType & "and Target Item Type " & vTargetItemType)
                                Return WADsMDItemMetaDataParameter.GetMDItemDefaultTree(vItemCmdType)
                            End If
                        End If
                        If WADcMetadata.hasAllMItem(vTargetItemType) Then
                            vItemCmdType = vTargetItemType
                        End If
                        Dim vMergedItemNode As XmlElement = WebLibItemFactory.getMergedPreviousNode(vTargetItem)
                        ' The target item is loaded into its own BExXMLDoc, and
                        ' OverlayParameterSet combines that document's root with the merged
                        ' previous node. That root is returned instead of the target element
                        ' itself.
                        Dim vItemDoc As New BExXMLDoc(vTargetItem)
                        WADsParameterOverride.OverlayParameterSet(vItemDoc.DocumentElement, vMergedItemNode)
                        Return vItemDoc.DocumentElement
                    End If
                End If
                ' Reached when the command has no TARGET_ITEM_REF or the reference does not
                ' resolve to an item, so only the type-based default tree is available.
                Return WADsMDItemMetaDataParameter.GetMDItemDefaultTree(vItemCmdType)

            ' Same steps as the item case, but it follows TARGET_DATA_PROVIDER_REF and
            ' dereferences it to a data provider node.
            Case "cmd_data_provider_parameters" '/*Same
                Dim vDPCmdType As String = vBIContextElement.GetAttribute("type")
                Dim vDPCmdNode As XmlElement = CType(vBIContextElement.ParentNode, XmlElement)
                Log.Debug.Assert(Not vDPCmdNode Is Nothing, "No information provided", "")
                Dim vDPRefNode As XmlElement = WADsBIXDoc.Simple.getParameterNode(vDPCmdNode, "TARGET_DATA_PROVIDER_REF")
                If Not vDPRefNode Is Nothing Then
                    Dim vTargetDP As XmlElement = WADsBIXDoc.dereferenceDPRefToDPNode(vDPRefNode)
                    If Not vTargetDP Is Nothing Then
                        Dim vTargetDPType As String = vTargetDP.GetAttribute("type")
                        If vDPCmdType <> vTargetDPType Then
                            If Not WADcMetadata.hasAllMItem(vDPCmdType) Then
                                vDPCmdType = vTargetDPType
                            Else
                                Log.Push("Can Happen:Mismatch between  Command Type " & vDPCmdType & "and Target Item Type " & vTargetDPType)
                                Return WADsMDItemMetaDataParameter.GetMDItemDefaultTree(vDPCmdType)
                            End If
                        End If
                        If WADcMetadata.hasAllMItem(vTargetDPType) Then
                            vDPCmdType = vTargetDPType
                        End If
                        Dim vMergedDPNode As XmlElement = WebLibItemFactory.getMergedPreviousNode(vTargetDP)
                        Dim vDPDoc As New BExXMLDoc(vTargetDP)
                        WADsParameterOverride.OverlayParameterSet(vDPDoc.DocumentElement, vMergedDPNode)
                        Return vDPDoc.DocumentElement
                    End If
                End If
                ' Fallback when the data provider reference is missing or cannot be resolved.
                Return WADsMDItemMetaDataParameter.GetMDItemDefaultTree(vDPCmdType)

            ' Any other context element name triggers a debug failure and yields Nothing.
            Case Else : Log.Debug.Fail("WHAT? " & vBIContextElement.LocalName, "")
                Return Nothing
        End Select

    End Function


End Class
