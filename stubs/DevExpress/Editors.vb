' Stand-in for the DevExpress editors (DevExpress.Utils, DevExpress.XtraEditors, XtraTab), which
' can't be had here: each control is the Windows Forms control it resembles. Properties that
' only style (Appearance*, Options*, paint styles) are plain stored values.
Imports System.ComponentModel

Namespace Global.DevExpress.Utils
    ''' <summary>
    ''' Each editor is the matching Windows Forms control with DevExpress-style properties added.
    ''' TextEdit, CheckEdit and ComboBoxEdit each make a RepositoryItem whose Owner is the control
    ''' itself, so its Caption, MaxLength and EndInit act on that control.
    ''' </summary>
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum
    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property WordWrap As WordWrap
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public ReadOnly Property Header As AppearanceObject
            Get
                If _header Is Nothing Then _header = New AppearanceObject
                Return _header
            End Get
        End Property
        Public ReadOnly Property FocusedCell As AppearanceObject
            Get
                If _focused Is Nothing Then _focused = New AppearanceObject
                Return _focused
            End Get
        End Property
        Private _header As AppearanceObject
        Private _focused As AppearanceObject
    End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum
    Public Enum CheckStyles
        Standard
        Style1
        Style
        Style14
        Style16
        UserDefined
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum
    Public Enum ButtonPredefines
        Combo
        Ellipsis
        Glyph
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines
        Public Sub New()
        End Sub
        Public Sub New(ByVal kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Repository
    ''' <summary>The editors' Properties: stored values, with Caption and MaxLength handed to the owner.</summary>
    Public Class RepositoryItem
        Implements ISupportInitialize
        Friend Owner As Control
        Public Property AutoHeight As Boolean
        Public Property CheckStyle As DevExpress.XtraEditors.Controls.CheckStyles
        Public Property PictureChecked As Image
        Public Property PictureUnchecked As Image
        Public Property TextEditStyle As DevExpress.XtraEditors.Controls.TextEditStyles
        Public Property DropDownRows As Integer
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Buttons As New List(Of DevExpress.XtraEditors.Controls.EditorButton)
        Public Property Caption As String
            Get
                Return Owner.Text
            End Get
            Set(value As String)
                Owner.Text = value
            End Set
        End Property
        Public Property MaxLength As Integer
            Get
                If TypeOf Owner Is TextBox Then Return CType(Owner, TextBox).MaxLength
                Return 0
            End Get
            Set(value As Integer)
                ' A value of 0 or less is ignored here, so any earlier limit stays; in DevExpress
                ' a MaxLength of 0 removes the limit.
                If TypeOf Owner Is TextBox AndAlso value > 0 Then CType(Owner, TextBox).MaxLength = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If TypeOf Owner Is ComboBox Then
                ' TextEditStyle reaches the combo only here in EndInit; DevExpress applies a
                ' change to it at once.
                CType(Owner, ComboBox).DropDownStyle = If(TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End If
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraEditors
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Private _border As DevExpress.XtraEditors.Controls.BorderStyles
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return _border
            End Get
            Set(value As DevExpress.XtraEditors.Controls.BorderStyles)
                _border = value
                MyBase.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property ShowCaption As Boolean = True
        ''' <summary>The caption is drawn only when ShowCaption is on.</summary>
        Public Overrides Property Text As String
            Get
                ' Text reads empty here while ShowCaption is off; in DevExpress Text keeps its
                ' value and only the drawn caption is hidden.
                Return If(ShowCaption, MyBase.Text, "")
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
    End Class

    Public Class SplitterControl
        Inherits Splitter
    End Class

    Public Class TextEdit
        Inherits TextBox
        Public ReadOnly Property Properties As New DevExpress.XtraEditors.Repository.RepositoryItem
        Public Sub New()
            Properties.Owner = Me
        End Sub
        Public Property EditValue As Object
            Get
                ' EditValue comes back as the text string here, so an Integer set in reads back as
                ' a String; DevExpress returns the value as it was set, keeping its type.
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
            End Set
        End Property
    End Class

    Public Class CheckEdit
        Inherits CheckBox
        Public ReadOnly Property Properties As New DevExpress.XtraEditors.Repository.RepositoryItem
        Public Sub New()
            Properties.Owner = Me
            AutoSize = True
        End Sub
        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = CBool(If(value Is Nothing OrElse IsDBNull(value), False, value))
            End Set
        End Property
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As New DevExpress.XtraEditors.Repository.RepositoryItem
        Public Sub New()
            Properties.Owner = Me
        End Sub
        Public Property EditValue As Object
            Get
                Return If(SelectedValue, Text)
            End Get
            Set(value As Object)
                If DataSource IsNot Nothing Then SelectedValue = value Else Text = CStr(value)
            End Set
        End Property
    End Class
End Namespace

Namespace Global.DevExpress.XtraTab
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return CType(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property
        Public ReadOnly Property TabPages As TabPageCollection
            Get
                Return MyBase.TabPages
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
    End Class
End Namespace
