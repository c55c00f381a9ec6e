' Stand-in for com.sap.bi.et.wad.ui.Forms (outside code that is not part of this project).
Imports System
Imports System.Xml
Imports System.Collections

Namespace com.sap.bi.et.wad.ui.Forms
    Public Class AccessibleLabel
        Inherits Global.System.Windows.Forms.Label
    End Class
    Public Class Button
        Inherits Global.System.Windows.Forms.Button
        ' The designer-set look of the button is kept as it was set; the drawing is the plain
        ' Windows Forms button's.
        Private mAppearance As Syncfusion.Windows.Forms.ButtonAppearance
        Private mComboEditBackColor As Global.System.Drawing.Color
        Private mUseVisualStyle As Boolean
        Private mIsMouseDown As Boolean
        Public WriteOnly Property Appearance As Syncfusion.Windows.Forms.ButtonAppearance
            Set(value As Syncfusion.Windows.Forms.ButtonAppearance)
                mAppearance = value
            End Set
        End Property
        Public WriteOnly Property ComboEditBackColor As Global.System.Drawing.Color
            Set(value As Global.System.Drawing.Color)
                mComboEditBackColor = value
            End Set
        End Property
        Public WriteOnly Property UseVisualStyle As Boolean
            Set(value As Boolean)
                mUseVisualStyle = value
            End Set
        End Property
        Public WriteOnly Property IsMouseDown As Boolean
            Set(value As Boolean)
                mIsMouseDown = value
            End Set
        End Property
    End Class
    Public Class ColumnHeader
        Inherits Global.System.Windows.Forms.ColumnHeader
    End Class
    Public Class DataGrid
        Inherits Global.System.Windows.Forms.DataGrid
    End Class
    Public Class DataGridTableStyle
        Inherits Global.System.Windows.Forms.DataGridTableStyle
    End Class
    Public Class DataGridTextBoxColumn
        Inherits Global.System.Windows.Forms.DataGridTextBoxColumn
    End Class
    Public Class Form
        Inherits Global.System.Windows.Forms.Form
    End Class
    Public Class GroupBox
        Inherits Global.System.Windows.Forms.GroupBox
    End Class
    Public Class HelpProvider
        Inherits Global.System.Windows.Forms.HelpProvider
    End Class
    Public Class Label
        Inherits Global.System.Windows.Forms.Label
    End Class
    Public Class ListView
        Inherits Global.System.Windows.Forms.ListView
    End Class
    Public Class ListViewItem
        Inherits Global.System.Windows.Forms.ListViewItem
        Public Sub New(items As String(), imageIndex As Integer)
            MyBase.New(items, imageIndex)
        End Sub
    End Class
    Public Class Panel
        Inherits Global.System.Windows.Forms.Panel
    End Class
    Public Class PictureBox
        Inherits Global.System.Windows.Forms.PictureBox
    End Class
    Public Class RadioButton
        Inherits Global.System.Windows.Forms.RadioButton
    End Class
    Public Class TabControl
        Inherits Global.System.Windows.Forms.TabControl
    End Class
    Public Class TabPage
        Inherits Global.System.Windows.Forms.TabPage
    End Class
    Public Class TextBox
        Inherits Global.System.Windows.Forms.TextBox
    End Class
    Public Class TreeView
        Inherits Global.System.Windows.Forms.TreeView
    End Class
    Public Class UserControl
        Inherits Global.System.Windows.Forms.UserControl
    End Class
End Namespace
