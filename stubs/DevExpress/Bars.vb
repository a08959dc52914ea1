' Stand-in for the DevExpress bars (XtraBars), which can't be had here: the bar manager turns its
' bars into a Windows Forms ToolStrip docked in the form's top dock control; button items become
' toolbar buttons, sub items drop-down menus, and each item raises ItemClick when clicked or when
' its shortcut is pressed on the form.
Imports System.ComponentModel

Namespace Global.DevExpress.XtraBars
    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum
    Public Enum BarLinkUserDefines
        None
        Caption
        Glyph
        PaintStyle
    End Enum
    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public Sub New(ByVal item As BarItem)
            Me.Item = item
        End Sub
    End Class
    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    Public Class BarShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(ByVal key As Keys)
            Me.Key = key
        End Sub
    End Class

    Public Class BarItem
        Inherits Component
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property Glyph As Image
        Public Property ItemShortcut As BarShortcut
        Public Property PaintStyle As BarItemPaintStyle
        Public Event ItemClick As ItemClickEventHandler
        Friend ToolItem As ToolStripItem
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visible As Boolean = True

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                If ToolItem IsNot Nothing Then ToolItem.Text = value
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If ToolItem IsNot Nothing Then ToolItem.Enabled = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If ToolItem IsNot Nothing Then ToolItem.Visible = value
            End Set
        End Property

        ''' <summary>Raises ItemClick, as a click on the item does.</summary>
        Public Sub PerformClick()
            If _enabled AndAlso _visible Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        Friend Overridable Function CreateToolItem(ByVal inMenu As Boolean) As ToolStripItem
            Dim t As ToolStripItem
            If inMenu Then t = New ToolStripMenuItem(_caption, Glyph) Else t = New ToolStripButton(_caption, Glyph)
            ' PaintStyle is never read, so a toolbar button always shows both glyph and caption.
            ' In DevExpress, PaintStyle decides whether caption, glyph or both are shown.
            If Not inMenu Then t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            t.Name = Name
            t.Enabled = _enabled
            t.Visible = _visible
            AddHandler t.Click, Sub(s, e) PerformClick()
            ToolItem = t
            Return t
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public Sub New(ByVal item As BarItem)
            Me.Item = item
        End Sub
        Public Sub New(ByVal item As BarItem, ByVal beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
        ''' <summary>
        ''' The userDefine and visible arguments are ignored here. In DevExpress the link keeps
        ''' both, so a link created with visible False is hidden there but shown in this stub.
        ''' </summary>
        Public Sub New(ByVal userDefine As BarLinkUserDefines, ByVal beginGroup As Boolean, ByVal item As BarItem, ByVal visible As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Friend Overrides Function CreateToolItem(ByVal inMenu As Boolean) As ToolStripItem
            Dim d As ToolStripDropDownItem
            If inMenu Then d = New ToolStripMenuItem(Caption, Glyph) Else d = New ToolStripDropDownButton(Caption, Glyph)
            d.Name = Name
            d.Enabled = Enabled
            For Each l In LinksPersistInfo
                If l.BeginGroup Then d.DropDownItems.Add(New ToolStripSeparator)
                d.DropDownItems.Add(l.Item.CreateToolItem(True))
            Next
            ToolItem = d
            Return d
        End Function
    End Class

    Public Class BarOptions
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DrawDragBorder As Boolean = True
        Public Property UseWholeRow As Boolean
    End Class

    Public Class Bar
        Public Property BarName As String = ""
        Public Property Text As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Public ReadOnly Property OptionsBar As New BarOptions
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Friend ToolStrip As ToolStrip

        Friend Function CreateToolStrip() As ToolStrip
            ' Flow layout wraps the items that don't fit on one line, so every command stays in view.
            ToolStrip = New ToolStrip With {.Name = BarName, .Text = Text, .GripStyle = ToolStripGripStyle.Hidden, .Dock = System.Windows.Forms.DockStyle.Top, .LayoutStyle = ToolStripLayoutStyle.Flow}
            For Each l In LinksPersistInfo
                If l.BeginGroup Then ToolStrip.Items.Add(New ToolStripSeparator)
                ToolStrip.Items.Add(l.Item.CreateToolItem(False))
            Next
            Return ToolStrip
        End Function
    End Class

    Public Class BarDockControl
        Inherits Panel
    End Class

    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public Property AllowCustomization As Boolean = True
        Public Property MaxItemId As Integer
        Private _form As Control

        Public Property Form As Control
            Get
                Return _form
            End Get
            Set(value As Control)
                _form = value
                Dim f As Form = TryCast(value, Form)
                If f IsNot Nothing Then
                    f.KeyPreview = True
                    AddHandler f.KeyDown, AddressOf Form_KeyDown
                End If
            End Set
        End Property

        ''' <summary>An item's shortcut pressed on the form clicks it.</summary>
        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            For Each it In Items
                If it.ItemShortcut IsNot Nothing AndAlso it.ItemShortcut.Key = e.KeyData AndAlso it.Enabled AndAlso it.Visible Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    it.PerformClick()
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Empty body in this stub; nothing is built until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Each top bar is shown as a ToolStrip in the top dock control.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim dock As BarDockControl = DockControls.FirstOrDefault(Function(d) d.Dock = System.Windows.Forms.DockStyle.Top)
            If dock Is Nothing Then Exit Sub
            ' Every bar goes into the top dock control whatever its DockStyle. In DevExpress a bar
            ' docks at the side its DockStyle names, and a bar with Left or Bottom would appear
            ' there.
            For Each b In Bars
                Dim ts As ToolStrip = b.CreateToolStrip()
                dock.Controls.Add(ts)
                AddHandler ts.SizeChanged, Sub(o, e) dock.Height = ts.Height
                dock.Height = ts.Height
            Next
        End Sub
    End Class
End Namespace
