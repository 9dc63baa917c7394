' Stand-in for DevExpress.XtraGrid (DevExpress WinForms), not the real library: written from its callers in this repository.
' The grid is a DataGridView bound to DataSource, with one column per visible GridColumn of its view.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    ''' <summary>
    ''' Cells are not edited in place: a click (or Space) on a check column focuses the row, sets a CheckEdit to the
    ''' toggled value, raises the column's RepositoryItemCheckEdit.CheckedChanged with it and writes the value.
    ''' </summary>
    Public Class GridControl
        Inherits DataGridView

        Public Const InvalidRowHandle As Integer = Integer.MinValue

        Private _view As GridView
        Private _pending As Boolean
        Private ReadOnly _checkEditor As New CheckEdit

        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Sub New()
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            [ReadOnly] = True
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            BackgroundColor = SystemColors.Window
        End Sub

        Public Property MainView As BaseView
            Get
                Return _view
            End Get
            Set(value As BaseView)
                If value Is _view Then Return
                ' Any view that is not a GridView makes this cast throw, whereas DevExpress also
                ' accepts other views, such as a CardView, as the main view.
                _view = CType(value, GridView)
                If _view IsNot Nothing Then _view.GridControl = Me
                ColumnsChanged()
            End Set
        End Property

        Friend Sub ColumnsChanged()
            If _pending Then Return
            _pending = True
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf EnsureColumns))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            EnsureColumns()
        End Sub

        Friend Sub EnsureColumns()
            If Not _pending OrElse _view Is Nothing Then Return
            _pending = False
            Columns.Clear()
            RowHeadersVisible = _view.OptionsView.ShowIndicator
            AutoSizeColumnsMode = If(_view.OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            ' The one-argument overload: Mono 6.8 throws NotImplementedException for the three-argument one.
            Dim fields = If(DataSource Is Nothing, Nothing, ListBindingHelper.GetListItemProperties(DataSource))
            For Each gc In _view.Columns.Where(Function(c) c.Visible)
                ' Boolean fields show a check box, as do columns edited by a RepositoryItemCheckEdit.
                Dim isCheck = TypeOf gc.ColumnEdit Is RepositoryItemCheckEdit OrElse
                    (gc.ColumnEdit Is Nothing AndAlso fields?.Find(gc.FieldName, True)?.PropertyType Is GetType(Boolean))
                Dim col As DataGridViewColumn = If(isCheck, New DataGridViewCheckBoxColumn(), New DataGridViewTextBoxColumn())
                col.Name = gc.FieldName
                col.DataPropertyName = gc.FieldName
                col.HeaderText = gc.Caption
                col.Width = Math.Max(gc.Width, 5)
                col.Tag = gc
                ' Only Center is mapped here; Near, Far and Default keep the DataGridView
                ' alignment, while DevExpress also aligns cell text left or right as set.
                Select Case gc.AppearanceCell.TextOptions.HAlignment
                    Case HorzAlignment.Center
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End Select
                Columns.Add(col)
            Next
        End Sub

        Friend Sub FocusRow(row As Integer)
            EnsureColumns()
            If row >= 0 AndAlso row < Rows.Count AndAlso ColumnCount > 0 Then
                CurrentCell = Rows(row).Cells(0)
            Else
                CurrentCell = Nothing
            End If
        End Sub

        Private Function ColumnAt(index As Integer) As GridColumn
            Return If(index >= 0 AndAlso index < ColumnCount, TryCast(Columns(index).Tag, GridColumn), Nothing)
        End Function

        Private Sub Toggle(row As Integer, column As Integer)
            Dim gc = ColumnAt(column)
            Dim item = TryCast(gc?.ColumnEdit, RepositoryItemCheckEdit)
            If row < 0 OrElse item Is Nothing OrElse Not _view.CanEdit(gc) Then Return
            Dim value = _view.GetRowCellValue(row, gc.FieldName)
            _checkEditor.Checked = Not (TypeOf value Is Boolean AndAlso CBool(value))
            item.RaiseCheckedChanged(_checkEditor)
            Dim drv = TryCast(_view.GetRow(row), DataRowView)
            ' Only DataRowView rows get the new value; for other list items CheckedChanged is
            ' raised but nothing is stored, whereas DevExpress posts the edit to any editable data
            ' source.
            If drv IsNot Nothing Then drv(gc.FieldName) = _checkEditor.Checked
        End Sub

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.Button = MouseButtons.Left Then Toggle(e.RowIndex, e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Space AndAlso CurrentCell IsNot Nothing Then
                Toggle(CurrentCell.RowIndex, CurrentCell.ColumnIndex)
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If _view Is Nothing OrElse e.RowIndex < 0 Then Return
            Dim a = _view.RowAppearance(e.RowIndex)
            If Not a.BackColor.IsEmpty Then e.CellStyle.BackColor = a.BackColor
            If Not a.ForeColor.IsEmpty Then e.CellStyle.ForeColor = a.ForeColor
        End Sub

        ''' <summary>Progress columns: a bar filled to the value's share of Minimum..Maximum, with "N %" on it.</summary>
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            Dim bar = If(e.RowIndex < 0, Nothing, TryCast(ColumnAt(e.ColumnIndex)?.ColumnEdit, RepositoryItemProgressBar))
            If bar Is Nothing Then Return
            Dim v As Double
            Double.TryParse(Convert.ToString(e.Value), v)
            Dim share = Math.Max(0, Math.Min(1, (v - bar.Minimum) / Math.Max(1, bar.Maximum - bar.Minimum)))
            e.PaintBackground(e.CellBounds, True)
            Dim r = e.CellBounds
            r.Inflate(-2, -2)
            e.Graphics.FillRectangle(Brushes.LightSkyBlue, r.X, r.Y, CInt(r.Width * share), r.Height)
            If bar.ShowTitle Then
                Dim title = If(bar.PercentView, CInt(share * 100) & " %", v.ToString())
                TextRenderer.DrawText(e.Graphics, title, e.CellStyle.Font, r, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
            e.Handled = True
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String

        ''' <summary>
        ''' Empty here; in DevExpress, BeginInit and EndInit bracket designer initialization so the
        ''' view defers its updates until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Class RowStyleEventArgs
        Inherits EventArgs

        Public Sub New(rowHandle As Integer, appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Appearance = appearance
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject
    End Class

    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
    End Class

    Public Class GridOptionsView
        Public Property ColumnAutoWidth As Boolean = True
        ''' <summary>
        ''' ShowAutoFilterRow and ShowGroupPanel here, and EnableAppearanceFocusedCell below, are
        ''' stored but never read, so no filter row, group panel or focused-cell highlight appears,
        ''' unlike in DevExpress.
        ''' </summary>
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
    End Class

    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    ''' <summary>Row handles are the positions in the grid's data list (all rows are shown, no filter).</summary>
    Public Class GridView
        Inherits BaseView

        Private _grid As GridControl

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection

        Public Event RowStyle As RowStyleEventHandler

        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                If value Is _grid Then Return
                _grid = value
                If value IsNot Nothing Then value.MainView = Me
            End Set
        End Property

        Friend Sub ColumnsChanged()
            If _grid IsNot Nothing Then _grid.ColumnsChanged()
        End Sub

        Private ReadOnly Property List As IList
            Get
                If _grid Is Nothing OrElse _grid.DataSource Is Nothing Then Return Nothing
                Return TryCast(ListBindingHelper.GetList(_grid.DataSource, _grid.DataMember), IList)
            End Get
        End Property

        Public Function GetRow(rowHandle As Integer) As Object
            Dim rows = List
            If rows Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= rows.Count Then Return Nothing
            Return rows(rowHandle)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim row = GetRow(rowHandle)
            If row Is Nothing Then Return Nothing
            Return TypeDescriptor.GetProperties(row).Find(fieldName, True)?.GetValue(row)
        End Function

        Public ReadOnly Property DataRowCount As Integer
            Get
                Dim rows = List
                Return If(rows Is Nothing, 0, rows.Count)
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                If _grid Is Nothing OrElse _grid.CurrentCell Is Nothing Then Return Global.DevExpress.XtraGrid.GridControl.InvalidRowHandle
                ' The handle is the DataGridView row index; in DevExpress, handles follow the
                ' view's sorting and grouping and are negative for group rows.
                Return _grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If _grid IsNot Nothing Then _grid.FocusRow(value)
            End Set
        End Property

        Public Sub RefreshData()
            ' Only repaints the grid; in DevExpress, RefreshData reloads the rows from the data
            ' source.
            If _grid IsNot Nothing Then _grid.Invalidate()
        End Sub

        Public Sub ClearSelection()
            If _grid IsNot Nothing Then _grid.ClearSelection()
        End Sub

        Friend Function CanEdit(column As GridColumn) As Boolean
            Return OptionsBehavior.Editable AndAlso Not OptionsBehavior.ReadOnly AndAlso column.OptionsColumn.AllowEdit
        End Function

        Friend Function RowAppearance(rowHandle As Integer) As AppearanceObject
            Dim a As New AppearanceObject
            RaiseEvent RowStyle(Me, New RowStyleEventArgs(rowHandle, a))
            Return a
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
    End Class

    Public Class GridColumn
        Friend View As GridView
        Private _fieldName As String
        Private _caption As String
        Private _width As Integer = 75
        Private _visible As Boolean
        Private _edit As RepositoryItem

        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property AppearanceCell As New AppearanceObject

        Private Sub Changed()
            If View IsNot Nothing Then View.ColumnsChanged()
        End Sub

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = value
                Changed()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return _edit
            End Get
            Set(value As RepositoryItem)
                _edit = value
                Changed()
            End Set
        End Property

        Public Sub BestFit()
            If View Is Nothing OrElse View.GridControl Is Nothing Then Return
            Dim grid = View.GridControl
            grid.EnsureColumns()
            If grid.Columns.Contains(_fieldName) Then grid.AutoResizeColumn(grid.Columns(_fieldName).Index, DataGridViewAutoSizeColumnMode.AllCells)
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits ItemCollection(Of GridColumn)

        Private ReadOnly _view As GridView

        Friend Sub New(view As GridView)
            _view = view
            AddHandler Changed, Sub(s, e) view.ColumnsChanged()
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) c.FieldName = fieldName)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = _view
            MyBase.InsertItem(index, item)
        End Sub
    End Class

End Namespace
