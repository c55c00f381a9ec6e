' Plain stand-in for the designer's Windows Forms wrappers (com.sap.bi.et.wad.ui.Forms): the Windows Forms controls.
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
        ' The designer's button draws its image in every style; the plain button leaves it out
        ' with FlatStyle.System, so it is drawn here (centred).
        Protected Overrides Sub OnPaint(e As Global.System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim lImage As Global.System.Drawing.Image = Image
            If FlatStyle <> Global.System.Windows.Forms.FlatStyle.System OrElse lImage Is Nothing Then Exit Sub
            Dim lX As Integer = (Width - lImage.Width) \ 2
            Dim lY As Integer = (Height - lImage.Height) \ 2
            If Enabled Then
                e.Graphics.DrawImage(lImage, lX, lY)
            Else
                Global.System.Windows.Forms.ControlPaint.DrawImageDisabled(e.Graphics, lImage, lX, lY, BackColor)
            End If
        End Sub
    End Class
    Public Class ColumnHeader
        Inherits Global.System.Windows.Forms.ColumnHeader
    End Class
    Public Class DataGrid
        Inherits Global.System.Windows.Forms.DataGrid
        ' Mono's grid keeps its current-cell guard set when a bound empty list gets its first row
        ' (its position handler fails before the rows exist), after which no row can be chosen;
        ' the guard is cleared when the user comes to the grid and when a row is set.
        Private Shared ReadOnly sCellGuard As Global.System.Reflection.FieldInfo = GetType(Global.System.Windows.Forms.DataGrid).GetField("setting_current_cell", Global.System.Reflection.BindingFlags.NonPublic Or Global.System.Reflection.BindingFlags.Instance)
        Protected Overrides Sub OnEnter(e As EventArgs)
            If sCellGuard IsNot Nothing Then sCellGuard.SetValue(Me, False)
            MyBase.OnEnter(e)
        End Sub
        Protected Overrides Sub OnMouseDown(e As Global.System.Windows.Forms.MouseEventArgs)
            If sCellGuard IsNot Nothing Then sCellGuard.SetValue(Me, False)
            MyBase.OnMouseDown(e)
        End Sub
        Public Shadows Property CurrentRowIndex As Integer
            Get
                Return MyBase.CurrentRowIndex
            End Get
            Set(value As Integer)
                If sCellGuard IsNot Nothing Then sCellGuard.SetValue(Me, False)
                MyBase.CurrentRowIndex = value
            End Set
        End Property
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
