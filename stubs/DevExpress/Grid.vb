' Stand-in for the DevExpress grid (XtraGrid: GridControl, GridView, GridColumn), which can't be
' had here. GridControl hosts a Windows Forms DataGridView that shows the bound rows in the
' columns the view lists, edits them through the binding source and raises the view's events.
' Properties that only style are plain stored values.
Imports System.ComponentModel

Namespace Global.DevExpress.XtraGrid
    Public Enum ColumnFilterMode
        Value
        DisplayText
    End Enum

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Public ReadOnly Grid As New Griglia
        Public ReadOnly Property ViewCollection As New List(Of DevExpress.XtraGrid.Views.Base.BaseView)
        Public Property MenuManager As Object
        Private _view As DevExpress.XtraGrid.Views.Base.BaseView
        Private _ds As Object

        Public Sub New()
            Grid.Dock = DockStyle.Fill
            Grid.AutoGenerateColumns = False
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            Grid.RowHeadersWidth = 24
            Grid.SelectionMode = DataGridViewSelectionMode.CellSelect
            Controls.Add(Grid)
            AddHandler Grid.DoubleClick, Sub(s, e) If _view IsNot Nothing Then _view.RaiseDoubleClick(e)
            ' A value the column can't take is refused in the cell, as the editor would refuse it.
            AddHandler Grid.DataError, Sub(s, e) e.ThrowException = False
        End Sub

        Public Property MainView As DevExpress.XtraGrid.Views.Base.BaseView
            Get
                Return _view
            End Get
            Set(value As DevExpress.XtraGrid.Views.Base.BaseView)
                _view = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value
                If _view IsNot Nothing Then _view.BuildColumns()
                Grid.DataSource = value
            End Set
        End Property

        Public Shadows ReadOnly Property Focused As Boolean
            Get
                Return ContainsFocus
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _view IsNot Nothing Then _view.BuildColumns()
        End Sub
    End Class

    ''' <summary>
    ''' The grid's table, with the new-row line of the grid replaced here: a row joins the data when
    ''' a value is typed on that line, not when the cursor only passes over it (Mono's grid adds
    ''' one, and commits it blank, whenever the cursor enters its new-row line).
    ''' </summary>
    Public Class Griglia
        Inherits DataGridView
        ''' <summary>Depth of current-cell moves: Mono moves the cell again from inside a move.</summary>
        Private nSpostamenti As Integer
        ''' <summary>The user's move, the outermost one, goes onto the new-row line.</summary>
        Private bVersoRigaNuova As Boolean
        Private bTasto As Boolean

        ''' <summary>
        ''' The cursor stays on the new-row line it was moved to, while the data's position stays on
        ''' a row of the data: Mono moves the cursor back to that row from inside the move.
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            Dim bNuova As Boolean = rowIndex >= 0 AndAlso rowIndex < Rows.Count AndAlso Rows(rowIndex).IsNewRow
            If nSpostamenti > 0 AndAlso bVersoRigaNuova AndAlso Not bNuova Then Return True
            If nSpostamenti = 0 Then bVersoRigaNuova = bNuova
            nSpostamenti += 1
            Try
                Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
            Finally
                nSpostamenti -= 1
            End Try
        End Function

        ''' <summary>Mono adds a row as soon as the cursor enters the new-row line: here a row joins only when a key is typed there.</summary>
        Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        End Sub

        Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
            bTasto = True
            Try
                Return MyBase.ProcessKeyEventArgs(m)
            Finally
                bTasto = False
            End Try
        End Function

        ''' <summary>A key typed on the new-row line adds the row, with the columns' defaults, and the edit goes on in it.</summary>
        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            If e.RowIndex < 0 OrElse Not Rows(e.RowIndex).IsNewRow Then
                MyBase.OnCellBeginEdit(e)
                Exit Sub
            End If
            e.Cancel = True
            If Not bTasto OrElse AggiungiRiga() < 0 Then Exit Sub
            BeginEdit(True)
        End Sub

        ''' <summary>
        ''' Adds a row, with the columns' defaults, to the bound table and puts the cursor on it; its
        ''' grid row, or -1. Through the table, not the binding source: Mono's view tells a row added
        ''' there twice, and the grid shows it twice.
        ''' </summary>
        Public Function AggiungiRiga() As Integer
            Dim bs As BindingSource = TryCast(DataSource, BindingSource)
            Dim dv As DataView = If(bs Is Nothing, Nothing, TryCast(bs.List, DataView))
            If dv Is Nothing Then Return -1
            EndEdit()
            bs.EndEdit()
            Dim r As DataRow = dv.Table.NewRow()
            dv.Table.Rows.Add(r)
            Dim n As Integer = bs.List.Cast(Of DataRowView).ToList.FindIndex(Function(v) v.Row Is r)
            If n < 0 Then Return -1
            Dim nCol As Integer = If(CurrentCell IsNot Nothing, CurrentCell.ColumnIndex, Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
            CurrentCell = Rows(n).Cells(nCol)
            Return n
        End Function
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property [ReadOnly] As Boolean
    End Class
    Public Class OptionsColumnFilter
        Public Property AllowFilter As Boolean = True
    End Class

    ''' <summary>How a column shows and edits its value; set by the host's NTSSetParam* calls.</summary>
    Public Enum ColumnKind
        Text
        Number
        [Date]
        Check
        Combo
    End Enum

    Public Class GridColumn
        Inherits Component
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Private _visible As Boolean
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Exit Property
                _visible = value
                If View IsNot Nothing Then View.BuildColumns()
            End Set
        End Property
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        Public Property Enabled As Boolean = True
        Public Property FilterMode As DevExpress.XtraGrid.ColumnFilterMode
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceHeader As New DevExpress.Utils.AppearanceObject
        Public Property View As DevExpress.XtraGrid.Views.Base.ColumnView

        Public Property Kind As ColumnKind = ColumnKind.Text
        Public Property Format As String = ""
        Public Property CheckedValue As Object = "S"
        Public Property UncheckedValue As Object = "N"
        Public Property ComboSource As DataTable
        Public Property ComboDisplay As String = ""
        Public Property ComboValue As String = ""
        Public Property MaxLength As Integer

        ''' <summary>The grid column that shows this column.</summary>
        Public Overridable Function CreateGridColumn() As DataGridViewColumn
            Dim c As DataGridViewColumn
            Select Case Kind
                Case ColumnKind.Check
                    Dim k As New DataGridViewCheckBoxColumn With {.CellTemplate = New CheckCell}
                    k.TrueValue = CheckedValue
                    k.FalseValue = UncheckedValue
                    c = k
                Case ColumnKind.Combo
                    Dim k As New DataGridViewComboBoxColumn With {.CellTemplate = New ComboCell}
                    k.DataSource = ComboSource
                    k.DisplayMember = ComboDisplay
                    k.ValueMember = ComboValue
                    k.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                    c = k
                Case Else
                    Dim k As New DataGridViewTextBoxColumn
                    If MaxLength > 0 Then k.MaxInputLength = MaxLength
                    c = k
                    If Kind = ColumnKind.Number Then
                        c.DefaultCellStyle.Format = Format
                        c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ElseIf Kind = ColumnKind.Date Then
                        c.DefaultCellStyle.Format = "dd/MM/yyyy"
                    End If
            End Select
            c.Name = If(Name <> "", Name, FieldName)
            c.DataPropertyName = FieldName
            c.HeaderText = Caption
            c.Width = Width
            c.ReadOnly = Not OptionsColumn.AllowEdit OrElse OptionsColumn.ReadOnly OrElse Not Enabled
            c.SortMode = If(OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Automatic)
            Return c
        End Function
    End Class

    ''' <summary>A combo cell shows the text its value has in the list, as the grid's combo does (Mono's shows the value).</summary>
    Public Class ComboCell
        Inherits DataGridViewComboBoxCell
        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            Dim c As DataGridViewComboBoxColumn = TryCast(OwningColumn, DataGridViewComboBoxColumn)
            Dim dt As DataTable = If(c Is Nothing, Nothing, TryCast(c.DataSource, DataTable))
            If dt IsNot Nothing AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) Then
                For Each r As DataRow In dt.Rows
                    If Convert.ToString(r(c.ValueMember)) = Convert.ToString(value) Then Return Convert.ToString(r(c.DisplayMember))
                Next
            End If
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function
    End Class

    ''' <summary>A check cell shows its column's checked value ("S") checked, as the grid's check does (Mono's checks only Boolean values).</summary>
    Public Class CheckCell
        Inherits DataGridViewCheckBoxCell
        Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
            Dim v As Object = MyBase.GetValue(rowIndex)
            Dim c As DataGridViewCheckBoxColumn = TryCast(OwningColumn, DataGridViewCheckBoxColumn)
            If c Is Nothing OrElse c.TrueValue Is Nothing OrElse TypeOf v Is Boolean Then Return v
            Return Object.Equals(v, c.TrueValue)
        End Function

        ''' <summary>A toggled check writes the column's checked or unchecked value ("S"/"N"), not the Boolean.</summary>
        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Dim c As DataGridViewCheckBoxColumn = TryCast(OwningColumn, DataGridViewCheckBoxColumn)
            If c IsNot Nothing AndAlso c.TrueValue IsNot Nothing AndAlso TypeOf formattedValue Is Boolean Then Return If(CBool(formattedValue), c.TrueValue, c.FalseValue)
            Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
        Friend View As DevExpress.XtraGrid.Views.Base.ColumnView
        Public Overloads Sub AddRange(ByVal cols As GridColumn())
            For Each c As GridColumn In cols
                c.View = View
            Next
            MyBase.AddRange(cols)
        End Sub
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(c.FieldName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property GridControl As DevExpress.XtraGrid.GridControl
        Public Event DoubleClick As EventHandler
        Friend Sub RaiseDoubleClick(ByVal e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub
        Public Overridable Sub BuildColumns()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ColumnView
        Inherits BaseView
        Public ReadOnly Property Columns As New DevExpress.XtraGrid.Columns.GridColumnCollection
        Public Sub New()
            Columns.View = Me
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum
    Public Enum GroupFooterShowMode
        Hidden
        VisibleIfExpanded
        VisibleAlways
    End Enum

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property NewItemRowPosition As NewItemRowPosition = NewItemRowPosition.None
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowFilterPanelMode As DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode
        Public Property GroupFooterShowMode As GroupFooterShowMode
    End Class
    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedRow As Boolean = True
    End Class
    Public Class GridOptionsNavigation
        Public Property UseTabKey As Boolean = True
        Public Property EnterMoveNextColumn As Boolean
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowRowSizing As Boolean
    End Class
    Public Class GridOptionsFilter
        Public Property AllowFilterEditor As Boolean = True
    End Class

    Public Class GridView
        Inherits DevExpress.XtraGrid.Views.Base.ColumnView
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsNavigation As New GridOptionsNavigation
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property ActiveFilterEnabled As Boolean = True
        Public Property RowHeight As Integer = -1
        Public Property MinRowHeight As Integer
        Private _enabled As Boolean = True
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If GridControl Is Nothing Then Exit Property
                GridControl.Grid.ReadOnly = Not value OrElse Not AllowUpdate()
                GridControl.Grid.AllowUserToAddRows = value AndAlso AllowInsert()
                GridControl.Grid.AllowUserToDeleteRows = value AndAlso AllowDelete()
            End Set
        End Property

        Protected Overridable Function AllowUpdate() As Boolean
            Return True
        End Function
        Protected Overridable Function AllowInsert() As Boolean
            Return OptionsView.NewItemRowPosition <> NewItemRowPosition.None
        End Function
        Protected Overridable Function AllowDelete() As Boolean
            Return False
        End Function

        Public ReadOnly Property Grid As Griglia
            Get
                Return GridControl.Grid
            End Get
        End Property

        ''' <summary>The grid shows the visible columns in their VisibleIndex order.</summary>
        Public Overrides Sub BuildColumns()
            If GridControl Is Nothing Then Exit Sub
            Dim g As DataGridView = GridControl.Grid
            ' Mono keeps the first scrolled column across Clear, and paints from it while the grid
            ' has fewer columns: the grid is first scrolled back to its first column, through its
            ' scroll bar, the only way Mono's grid scrolls its columns.
            Dim hsb As HScrollBar = g.Controls.OfType(Of HScrollBar).FirstOrDefault()
            If hsb IsNot Nothing AndAlso g.Columns.Count > 0 Then
                hsb.Value = 0
                GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(hsb, {New ScrollEventArgs(ScrollEventType.First, 0)})
            End If
            g.Columns.Clear()
            For Each c In Columns.Where(Function(x) x.Visible AndAlso x.VisibleIndex >= 0).OrderBy(Function(x) x.VisibleIndex)
                g.Columns.Add(c.CreateGridColumn())
            Next
            g.ReadOnly = Not _enabled OrElse Not AllowUpdate()
            g.AllowUserToAddRows = _enabled AndAlso AllowInsert()
            g.AllowUserToDeleteRows = _enabled AndAlso AllowDelete()
            g.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            g.StandardTab = Not OptionsNavigation.UseTabKey
            ' Mono draws no text in a row lower than its font needs: the row is at least that tall.
            If RowHeight > 0 Then g.RowTemplate.Height = Math.Max(RowHeight, g.Font.Height + 8)
        End Sub

        Public ReadOnly Property Focused As Boolean
            Get
                Return GridControl IsNot Nothing AndAlso GridControl.ContainsFocus
            End Get
        End Property

        ''' <summary>Row of the data source under the grid's current cell, Nothing on the new-row line.</summary>
        Public Function GetFocusedDataRow() As DataRow
            If GridControl Is Nothing OrElse GridControl.Grid.CurrentRow Is Nothing Then Return Nothing
            Dim v As DataRowView = TryCast(GridControl.Grid.CurrentRow.DataBoundItem, DataRowView)
            If v Is Nothing Then Return Nothing
            Return v.Row
        End Function

        Public Sub MoveFirst()
            Dim g As DataGridView = GridControl.Grid
            If g.Rows.Count > 0 AndAlso g.Columns.Count > 0 Then
                g.CurrentCell = g.Rows(0).Cells(g.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
            End If
        End Sub

        ''' <summary>Ends the cell edit in progress and hands the value to the row.</summary>
        Public Sub CloseEditor()
            If GridControl Is Nothing Then Exit Sub
            GridControl.Grid.EndEdit()
        End Sub

        ''' <summary>Ends the row edit, so the data source holds the row's values.</summary>
        Public Sub UpdateCurrentRow()
            If GridControl Is Nothing Then Exit Sub
            CloseEditor()
            Dim bs As BindingSource = TryCast(GridControl.DataSource, BindingSource)
            If bs IsNot Nothing Then bs.EndEdit()
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Menu
End Namespace
Namespace Global.DevExpress.XtraTreeList
End Namespace
Namespace Global.DevExpress.Utils.Menu
End Namespace
Namespace Global.DevExpress.Utils.Extensions
End Namespace
Namespace Global.DevExpress.Utils.Svg
End Namespace
Namespace Global.DevExpress.Data.Helpers
    Public Class ExpressiveSortInfo
    End Class
End Namespace
