' Shows a command's parameters in a properties grid by resolving the command node to the item or
' data-provider parameter node that it configures. The setter keeps the command node for the
' getter but passes the resolved node to the base SetItemNode, which fills or clears the grid.
' When no parameter node exists yet, one is created from the type of the item or data provider the
' command names, and the lookup is repeated. Any other kind of command passes the command node
' itself to the grid.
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


Friend Class WADctlMDCommandParameterTable
    Inherits WADctlMDItemPropertiesTable
    ''' <summary>
    ''' The command node as assigned, which the getter returns; the base class's oMDItemNode holds
    ''' the parameter node derived from it.
    ''' </summary>
    Private mMItemNode As XmlElement
    Public Overrides Property MDItemNode() As XmlElement
        Get
            Return Me.mMItemNode
        End Get
        Set(ByVal Value As XmlElement)
            ' Assigning the same node again is ignored, except for set-MItem-parameter commands,
            ' which are always resolved again.
            If (Me.mMItemNode Is Value) AndAlso Not WADcCommand.IsSetMItemParameterCommand(Value) Then
                Exit Property
            End If

            Me.mMItemNode = Value

            'get the relevant mNode
            If WADcCommand.IsSetItemParameterCommand(Value) Then
                Value = WADcCommand.getMItemParameterNode(Value)
                If Value Is Nothing Then
                    ' We try to find the parent mItem using TARGET_ITEM_REF to create the parameter node 
                    Dim target_item_ref As String = WADsBIXDoc.Simple.getParameterValueOrDefault(Me.mMItemNode, "TARGET_ITEM_REF", "%NV%")
                    If target_item_ref <> "%NV%" Then
                        'find the item in question 
                        Dim mItem As XmlElement = Me.mMItemNode.OwnerDocument.SelectSingleNode("//bi:item[@name='" + target_item_ref + "']", BINamespaceManager.xmlnsmgr)
                        If Not mItem Is Nothing Then
                            Dim mItemType As String = mItem.GetAttribute("type")
                            If mItemType <> String.Empty Then
                                ' A node is created only for a type that the metadata knows.
                                ' Otherwise the lookup below still returns Nothing and the assert
                                ' reports it.
                                If wadcMetadata.getAllMItem(mItemType) IsNot Nothing Then
                                    WADcCommand.AlignMItemParameterNodeCreating(Me.mMItemNode, mItemType)
                                End If
                            End If
                        End If
                    End If
                    Value = WADcCommand.getMItemParameterNode(Me.mMItemNode)
                End If
                Log.Debug.Assert(Not Value Is Nothing, "No information provided")
            ElseIf WADcCommand.IsSetDPParameterCommand(Value) Then
                Value = WADcCommand.getMItemParameterNode(Value)
                If Value Is Nothing Then
                    Dim target_dp_ref As String = WADsBIXDoc.Simple.getParameterValueOrDefault(Me.mMItemNode, "TARGET_DATA_PROVIDER_REF", "%NV%")
                    ' Unlike the item branch, an empty reference is also skipped here.
                    If target_dp_ref <> String.Empty AndAlso target_dp_ref <> "%NV%" Then
                        Dim dpNode As XmlElement = Me.mMItemNode.OwnerDocument.SelectSingleNode("//bi:data_provider[@name='" + target_dp_ref + "']", BINamespaceManager.xmlnsmgr)
                        If Not dpNode Is Nothing Then
                            Dim dpType As String = dpNode.GetAttribute("type")
                            If dpType <> String.Empty Then
                                If wadcMetadata.getAllMItem(dpType) IsNot Nothing Then
                                    WADcCommand.AlignMItemParameterNodeCreating(Me.mMItemNode, dpType)
                                End If
                            End If
                        End If
                    End If
                    Value = WADcCommand.getMItemParameterNode(Me.mMItemNode)
                End If
                Log.Debug.Assert(Not Value Is Nothing, "No information provided")
            End If
            ' Here PGR_COMMAND_TARGET goes in the second argument, while
            ' WADctlMDCommandTargetTable passes it in the first.
            Me.SetGroupFilter(Nothing, New String() {"PGR_COMMAND_TARGET"})
            ' Value is now the parameter node for either command kind, or the command node
            ' otherwise. SetItemNode ignores it if the grid already shows that node.
            SetItemNode(Value)
        End Set
    End Property
End Class
