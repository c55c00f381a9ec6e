' Shows a command node in the properties grid with the group filter's first argument set to
' PGR_COMMAND_TARGET. Assigning the node that is already set does nothing.
Imports System.Xml

Friend Class WADctlMDCommandTargetTable
    Inherits WADctlMDItemPropertiesTable
    Private mMItemNode As XmlElement
    Public Overrides Property MDItemNode() As XmlElement
        Get
            Return Me.mMItemNode
        End Get
        Set(ByVal Value As XmlElement)
            If Me.mMItemNode Is Value Then
                Exit Property
            End If

            Me.mMItemNode = Value

            'get the relevant mNode
            Me.SetGroupFilter(New String() {"PGR_COMMAND_TARGET"}, Nothing)
            ' The command node itself is passed, with no resolution to a parameter node.
            SetItemNode(Me.mMItemNode)
        End Set
    End Property
End Class
