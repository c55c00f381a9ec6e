''' <summary>
''' Wraps list-view items and tree nodes so that each also carries a type name, small and large
''' image keys, a folder flag and a long description. Both constructors take the same kind of
''' descriptor: a type name of "NONE" forces the folder flag, and an image index of -1 clears the
''' matching image key. In both, the background colour comes from parsing a colour string. The list
''' item adds type and text sub-items. The tree node shows its type in brackets and ticks its check
''' box from an in-list flag.
''' </summary>
Friend Class AListViewItem
    Inherits ListViewItem
    Friend Typename As String
    Friend SmallImage As String
    Friend LargeImage As String
    Friend LargeImageIndex As Integer
    Friend LongText As String
    Friend Folder As Boolean
    Friend Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    Friend Sub New(ByVal iText As String, ByVal iSmallImage As String, ByVal iLargeImage As String, ByVal iTypename As String, ByVal iBGCOlor As String, ByVal iLongText As String, ByVal iFolder As Boolean, ByVal iSmallImageIndex As Integer, ByVal iLargeImageIndex As Integer, ByVal iVisible As Boolean)
        MyBase.New()
        Text = iText
        LongText = iLongText
        Typename = iTypename
        ' A type name of "NONE" makes the entry a folder even when iFolder is False.
        Folder = iFolder Or iTypename = "NONE"
        ' An index of -1 means no small image: the key is set to Nothing and ImageIndex keeps its
        ' default.
        If iSmallImageIndex <> -1 Then
            Me.ImageIndex = iSmallImageIndex
            SmallImage = iSmallImage
        Else
            SmallImage = Nothing
        End If
        ' With -1 the large key is cleared and LargeImageIndex stays at its default of zero.
        If iLargeImageIndex <> -1 Then
            LargeImage = iLargeImage
            LargeImageIndex = iLargeImageIndex
        Else
            LargeImage = Nothing
        End If
        ' This must come before the second sub-item, which copies the BackColor set here.
        BackColor = com.sap.bi.et.common.BExTypeConversions.ColorConversion.ParseColor(iBGCOlor)
        ' The type sub-item is drawn blue on red in the item's current font.
        SubItems.Add(iTypename, Color.Blue, Color.Red, Font)
        SubItems.Add(iText, Color.Blue, Me.BackColor, Font)
    End Sub
End Class
Public Class ATreeNode
    Inherits TreeNode
    Friend Typename As String
    Friend SmallImage As String
    Friend LargeImage As String
    Friend LargeImageIndex As Integer
    Friend CAPTION As String
    Friend DESCRIPTION As String
    Friend Folder As Boolean
    Friend Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    Friend Sub New(ByVal iText As String, ByVal iSmallImage As String, ByVal iLargeImage As String, ByVal iTypename As String, ByVal iBGColor As String, ByVal iLongText As String, ByVal iFolder As Boolean, ByVal iImageIndex As Integer, ByVal iLargeImageIndex As Integer, ByVal iInList As Boolean)
        MyBase.New()
        CAPTION = iText
        ' For example, "Sales" with type "QUERY" shows as "Sales [QUERY]", while CAPTION keeps
        ' "Sales".
        If iTypename = "NONE" Then
            Text = iText
        Else
            Text = iText & " [" & iTypename & "]"
        End If
        Typename = iTypename
        DESCRIPTION = iLongText
        Folder = iFolder Or iTypename = "NONE"
        If iImageIndex <> -1 Then
            ImageIndex = iImageIndex
            SmallImage = iSmallImage
        Else
            SmallImage = Nothing
        End If
        If iLargeImageIndex <> -1 Then
            LargeImageIndex = iLargeImageIndex
            LargeImage = iLargeImage
        Else
            LargeImage = Nothing
        End If
        ' The check box is ticked when iInList is True.
        Checked = iInList
        BackColor = com.sap.bi.et.common.BExTypeConversions.ColorConversion.ParseColor(iBGColor)
    End Sub
    ''' <summary>
    ''' Reads and writes the base ImageIndex, which the constructor sets only when iImageIndex is
    ''' not -1.
    ''' </summary>
    Friend Property SmallImageIndex() As Integer
        Get
            Return ImageIndex
        End Get
        Set(ByVal Value As Integer)
            ImageIndex = Value
        End Set
    End Property
End Class
