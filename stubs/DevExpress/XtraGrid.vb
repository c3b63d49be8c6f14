' Stand-in for DevExpress.XtraGrid: a GridControl shows its DataSource's rows through its MainView.
' A GridView is a DataGridView; a CardView paints one card per row and raises the custom-draw events.
' Row handles are positions in the view's rows (a DataView of a DataTable/DataView/DataSet, or an IList).
Imports System.ComponentModel

Namespace DevExpress.XtraGrid

    Public Class GridControl
        Inherits System.Windows.Forms.Panel
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Private _view As Views.Base.BaseView
        Private _source As Object
        Public ReadOnly Property ViewCollection As New ViewCollection
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public Event ViewRegistered As ViewOperationEventHandler

        ''' <summary>
        ''' In this stub, MainView stays Nothing until a DataSource is assigned, and only then is a
        ''' GridView created for it. In DevExpress, a new GridControl already has a GridView as its
        ''' main view.
        ''' </summary>
        Public Property MainView As Views.Base.BaseView
            Get
                Return _view
            End Get
            Set(ByVal value As Views.Base.BaseView)
                If _view IsNot Nothing Then Controls.Remove(_view.Display)
                _view = value
                If value Is Nothing Then Exit Property
                If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                value.GridControl = Me
                value.Display.Dock = DockStyle.Fill
                AddHandler value.Display.MouseClick, Sub(s, e) OnMouseClick(e)
                Controls.Add(value.Display)
                value.SetSource(_source)
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                _source = value
                If _view Is Nothing AndAlso value IsNot Nothing Then
                    MainView = New Views.Grid.GridView
                    RaiseEvent ViewRegistered(Me, New ViewOperationEventArgs(_view))
                ElseIf _view IsNot Nothing Then
                    _view.SetSource(value)
                End If
            End Set
        End Property

        Public Property DataMember As String = ""

        Public Sub RefreshDataSource()
            If _view IsNot Nothing Then _view.SetSource(_source)
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, so properties set between them are
        ''' applied at once instead of after EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of Views.Base.BaseView)
        Public Sub AddRange(ByVal views() As Views.Base.BaseView)
            For Each v As Views.Base.BaseView In views
                If Not Contains(v) Then Add(v)
            Next
        End Sub
    End Class

    Public Class RepositoryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        Public Sub AddRange(ByVal items() As DevExpress.XtraEditors.Repository.RepositoryItem)
            For Each r As DevExpress.XtraEditors.Repository.RepositoryItem In items
                Add(r)
            Next
        End Sub
    End Class

    Public Class ViewOperationEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As Views.Base.BaseView
        Public Sub New(ByVal view As Views.Base.BaseView)
            Me.View = view
        End Sub
    End Class
    Public Delegate Sub ViewOperationEventHandler(ByVal sender As Object, ByVal e As ViewOperationEventArgs)

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class GridColumn
        Private _visible As Boolean = True, _caption As String = "", _width As Integer = 75, _visibleIndex As Integer = -1
        Private _edit As DevExpress.XtraEditors.Repository.RepositoryItem
        Friend View As Views.Base.ColumnView
        Public Property FieldName As String = ""
        Public Property Name As String = ""
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return _edit
            End Get
            Set(ByVal value As DevExpress.XtraEditors.Repository.RepositoryItem)
                _edit = value : Changed()
            End Set
        End Property
        Public Property Tag As Object
        Public ReadOnly Property DisplayFormat As New DevExpress.Utils.FormatInfo

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value : Changed()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value : Changed()
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return If(_visible, _visibleIndex, -1)
            End Get
            Set(ByVal value As Integer)
                _visibleIndex = value : _visible = value >= 0 : Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value : Changed()
            End Set
        End Property
        Public Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
            Set(ByVal value As Integer)
                If View IsNot Nothing AndAlso value <> AbsoluteIndex Then View.Columns.Move(Me, value)
            End Set
        End Property
        Private Sub Changed()
            If View IsNot Nothing Then View.ColumnsChanged()
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly _view As Views.Base.ColumnView
        Public Sub New(ByVal view As Views.Base.ColumnView)
            _view = view
        End Sub
        ''' <summary>The column bound to this field, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal fieldName As String) As GridColumn
            Get
                For Each c As GridColumn In Me
                    If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property
        Public Function ColumnByFieldName(ByVal fieldName As String) As GridColumn
            Return Item(fieldName)
        End Function
        Public Function ColumnByName(ByVal name As String) As GridColumn
            For Each c As GridColumn In Me
                If c.Name = name Then Return c
            Next
            Return Nothing
        End Function
        Public Function AddField(ByVal fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Caption = fieldName, .Name = "col" & fieldName.Replace(" ", "")}
            Add(c)
            Return c
        End Function
        Public Sub AddRange(ByVal cols() As GridColumn)
            For Each c As GridColumn In cols
                Add(c)
            Next
        End Sub
        ''' <summary>Puts the column at this position (its AbsoluteIndex).</summary>
        Friend Sub Move(ByVal c As GridColumn, ByVal index As Integer)
            MyBase.RemoveItem(IndexOf(c))
            MyBase.InsertItem(Math.Max(0, Math.Min(index, Count)), c)
            _view.ColumnsChanged()
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridColumn)
            item.View = _view
            ' In this stub, a column added without a VisibleIndex is shown and placed at the end
            ' of the visible order, even one made by AddField. In DevExpress, a newly added column
            ' stays hidden until Visible or VisibleIndex is set.
            If item.VisibleIndex < 0 AndAlso item.Visible Then item.VisibleIndex = Count
            MyBase.InsertItem(index, item)
            _view.ColumnsChanged()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            _view.ColumnsChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _view.ColumnsChanged()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ScrollVisibility
        Never
        Always
        [Auto]
    End Enum

    ''' <summary>A view of a GridControl's rows. Display is the control that shows them.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property GridControl As GridControl
        Friend MustOverride ReadOnly Property Display As Control
        Friend MustOverride Sub SetSource(ByVal source As Object)
        Public Event DataSourceChanged As EventHandler
        Protected Sub OnDataSourceChanged()
            RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A view with columns: the rows, their values and the focused row and column.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView
        Private _rows As IList
        Private _focusedRow As Integer = GridControl.InvalidRowHandle
        Private _focusedColumn As Columns.GridColumn
        Private _autoColumns As Boolean
        Public ReadOnly Property Columns As Columns.GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New ColumnViewOptionsBehavior(Me)
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event FocusedColumnChanged As FocusedColumnChangedEventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler

        Public Sub New()
            Columns = New Columns.GridColumnCollection(Me)
        End Sub

        ''' <summary>The rows in display order (a DataView for tables), or Nothing.</summary>
        Public ReadOnly Property DataSource As Object
            Get
                Return _rows
            End Get
        End Property

        Friend Overrides Sub SetSource(ByVal source As Object)
            Dim rows As IList = Nothing
            If TypeOf source Is DataSet Then
                Dim ds As DataSet = source
                Dim member As String = If(GridControl IsNot Nothing, GridControl.DataMember, "")
                If ds.Tables.Count > 0 Then source = If(member <> "" AndAlso ds.Tables.Contains(member), ds.Tables(member), ds.Tables(0))
            End If
            If TypeOf source Is DataTable Then
                rows = CType(source, DataTable).DefaultView
            ElseIf TypeOf source Is IListSource Then
                rows = CType(source, IListSource).GetList()
            ElseIf TypeOf source Is IList Then
                rows = source
            ElseIf source IsNot Nothing AndAlso TypeOf source Is IEnumerable Then
                rows = New ArrayList
                For Each o As Object In CType(source, IEnumerable) : rows.Add(o) : Next
            End If
            _rows = rows
            If (Columns.Count = 0 OrElse _autoColumns) AndAlso rows IsNot Nothing Then PopulateColumns()
            ShowRows()
            If RowCount > 0 AndAlso (_focusedRow < 0 OrElse _focusedRow >= RowCount) Then _focusedRow = 0
            If RowCount = 0 Then _focusedRow = GridControl.InvalidRowHandle
            OnDataSourceChanged()
        End Sub

        ''' <summary>Makes one column per field of the rows (the table's columns, or the items' properties).</summary>
        Public Sub PopulateColumns()
            Columns.Clear()
            If _rows Is Nothing Then Exit Sub
            For Each p As PropertyDescriptor In Fields()
                Columns.AddField(p.Name)
            Next
            _autoColumns = False
        End Sub

        Private Function Fields() As PropertyDescriptorCollection
            If TypeOf _rows Is ITypedList Then Return CType(_rows, ITypedList).GetItemProperties(Nothing)
            If _rows.Count > 0 AndAlso _rows(0) IsNot Nothing Then Return TypeDescriptor.GetProperties(_rows(0))
            Return New PropertyDescriptorCollection(Nothing)
        End Function

        Friend Function FieldType(ByVal fieldName As String) As Type
            If _rows Is Nothing Then Return GetType(Object)
            Dim p As PropertyDescriptor = Fields().Find(fieldName, True)
            Return If(p Is Nothing, GetType(Object), p.PropertyType)
        End Function

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(_rows Is Nothing, 0, _rows.Count)
            End Get
        End Property

        Public Function IsValidRowHandle(ByVal rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < RowCount
        End Function

        ''' <summary>The row object: a DataRowView for tables, the list item otherwise.</summary>
        Public Function GetRow(ByVal rowHandle As Integer) As Object
            Return If(IsValidRowHandle(rowHandle), _rows(rowHandle), Nothing)
        End Function

        Public Function GetDataRow(ByVal rowHandle As Integer) As DataRow
            Dim r As Object = GetRow(rowHandle)
            Return If(TypeOf r Is DataRowView, CType(r, DataRowView).Row, Nothing)
        End Function

        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(FocusedRowHandle)
        End Function

        ''' <summary>column is a GridColumn or a field name.</summary>
        Public Function GetRowCellValue(ByVal rowHandle As Integer, ByVal column As Object) As Object
            Dim r As Object = GetRow(rowHandle)
            If r Is Nothing Then Return Nothing
            Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(r).Find(FieldOf(column), True)
            Return If(p Is Nothing, Nothing, p.GetValue(r))
        End Function

        Public Function GetRowCellDisplayText(ByVal rowHandle As Integer, ByVal column As Object) As String
            Dim v As Object = GetRowCellValue(rowHandle, column)
            Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString)
        End Function

        Public Function GetFocusedRowCellValue(ByVal column As Object) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function

        Public Sub SetRowCellValue(ByVal rowHandle As Integer, ByVal column As Object, ByVal value As Object)
            Dim r As Object = GetRow(rowHandle)
            If r Is Nothing Then Exit Sub
            Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(r).Find(FieldOf(column), True)
            If p Is Nothing Then Exit Sub
            p.SetValue(r, If(value, DBNull.Value))
            If TypeOf r Is DataRowView Then CType(r, DataRowView).EndEdit()
            RaiseCellValueChanged(rowHandle, If(TypeOf column Is Columns.GridColumn, column, Columns(FieldOf(column))), value)
            RefreshData()
        End Sub

        Private Shared Function FieldOf(ByVal column As Object) As String
            If TypeOf column Is Columns.GridColumn Then Return CType(column, Columns.GridColumn).FieldName
            Return CStr(column)
        End Function

        Public Property FocusedRowHandle As Integer
            Get
                Return _focusedRow
            End Get
            Set(ByVal value As Integer)
                If value = _focusedRow Then Exit Property
                Dim prev As Integer = _focusedRow
                _focusedRow = value
                ShowFocus()
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, value))
            End Set
        End Property

        Public Property FocusedColumn As Columns.GridColumn
            Get
                Return _focusedColumn
            End Get
            Set(ByVal value As Columns.GridColumn)
                If value Is _focusedColumn Then Exit Property
                Dim prev As Columns.GridColumn = _focusedColumn
                _focusedColumn = value
                ShowFocus()
                RaiseEvent FocusedColumnChanged(Me, New FocusedColumnChangedEventArgs(prev, value))
            End Set
        End Property

        ''' <summary>
        ''' In this stub, RefreshData only repaints the display; it does not re-read the rows, the
        ''' row count or the columns. DevExpress reloads the data from the source here.
        ''' </summary>
        Public Sub RefreshData()
            Display.Invalidate()
        End Sub

        Protected Sub RaiseCellValueChanged(ByVal rowHandle As Integer, ByVal column As Columns.GridColumn, ByVal value As Object)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, column, value))
        End Sub
        Protected Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
        Protected Sub RaiseDoubleClick()
            RaiseEvent DoubleClick(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The display shows the rows (after a new source or new columns).</summary>
        Protected MustOverride Sub ShowRows()
        ''' <summary>The display shows the focused row and column.</summary>
        Protected Overridable Sub ShowFocus()
            Display.Invalidate()
        End Sub
        Friend Overridable Sub ColumnsChanged()
            ShowRows()
        End Sub
        Friend Overridable Sub OptionsChanged()
        End Sub
    End Class

    Public Class ColumnViewOptionsBehavior
        Private ReadOnly _view As ColumnView
        Private _editable As Boolean = True
        Public Sub New(ByVal view As ColumnView)
            _view = view
        End Sub
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(ByVal value As Boolean)
                _editable = value
                _view.OptionsChanged()
            End Set
        End Property
    End Class

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(ByVal prev As Integer, ByVal focused As Integer)
            PrevFocusedRowHandle = prev : FocusedRowHandle = focused
        End Sub
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)

    Public Class FocusedColumnChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedColumn As Columns.GridColumn
        Public ReadOnly Property FocusedColumn As Columns.GridColumn
        Public Sub New(ByVal prev As Columns.GridColumn, ByVal focused As Columns.GridColumn)
            PrevFocusedColumn = prev : FocusedColumn = focused
        End Sub
    End Class
    Public Delegate Sub FocusedColumnChangedEventHandler(ByVal sender As Object, ByVal e As FocusedColumnChangedEventArgs)

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As Columns.GridColumn
        Public ReadOnly Property Value As Object
        Public Sub New(ByVal rowHandle As Integer, ByVal column As Columns.GridColumn, ByVal value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub
    End Class
    Public Delegate Sub CellValueChangedEventHandler(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)

    ''' <summary>Drawing of one cell: set Appearance, or draw on Graphics and set Handled.</summary>
    Public Class RowCellCustomDrawEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As Columns.GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property DisplayText As String
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean
        Public ReadOnly Property Graphics As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
        Public Sub New(ByVal cache As DevExpress.Utils.Drawing.GraphicsCache, ByVal bounds As Rectangle, ByVal appearance As DevExpress.Utils.AppearanceObject,
                       ByVal rowHandle As Integer, ByVal column As Columns.GridColumn, ByVal value As Object, ByVal text As String)
            Me.Cache = cache : Me.Bounds = bounds : Me.Appearance = appearance
            Me.RowHandle = rowHandle : Me.Column = column : CellValue = value : DisplayText = text
        End Sub
    End Class
    Public Delegate Sub RowCellCustomDrawEventHandler(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs)

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>Rows and columns in a DataGridView bound to the view's rows.</summary>
    Public Class GridView
        Inherits Base.ColumnView
        Private ReadOnly _grid As New DataGridView
        Private _showing As Boolean
        Private _changed As DataGridViewCellEventArgs

        Public Sub New()
            _grid.AutoGenerateColumns = False
            _grid.AllowUserToAddRows = False
            _grid.AllowUserToDeleteRows = False
            _grid.RowHeadersWidth = 24
            _grid.SelectionMode = DataGridViewSelectionMode.CellSelect
            AddHandler _grid.CurrentCellChanged, AddressOf GridCurrentCellChanged
            AddHandler _grid.CellValueChanged, AddressOf GridCellValueChanged
            AddHandler _grid.CellEndEdit, AddressOf GridCellEndEdit
            AddHandler _grid.CellFormatting, AddressOf GridCellFormatting
            AddHandler _grid.Click, Sub() RaiseClick()
            AddHandler _grid.DoubleClick, Sub() RaiseDoubleClick()
            AddHandler _grid.DataError, Sub(s, e) e.ThrowException = False
            AddHandler _grid.CellMouseUp, AddressOf GridCellMouseUp
        End Sub

        Friend Overrides ReadOnly Property Display As Control
            Get
                Return _grid
            End Get
        End Property

        Protected Overrides Sub ShowRows()
            _showing = True
            Try
                Dim same As Boolean = _grid.Columns.Count = Columns.Count
                For i As Integer = 0 To Math.Min(_grid.Columns.Count, Columns.Count) - 1
                    If _grid.Columns(i).Tag IsNot Columns(i) Then same = False
                Next
                If Not same Then
                    _grid.DataSource = Nothing
                    _grid.Columns.Clear()
                    For Each c As Columns.GridColumn In Columns
                        Dim col As DataGridViewColumn
                        Dim t As Type = FieldType(c.FieldName)
                        If GetType(Image).IsAssignableFrom(t) OrElse t Is GetType(Byte()) Then
                            col = New DataGridViewImageColumn
                        ElseIf t Is GetType(Boolean) Then
                            col = New DataGridViewCheckBoxColumn
                        Else
                            col = New DataGridViewTextBoxColumn
                        End If
                        col.DataPropertyName = c.FieldName
                        col.Tag = c
                        col.SortMode = DataGridViewColumnSortMode.Automatic
                        _grid.Columns.Add(col)
                    Next
                End If
                For Each col As DataGridViewColumn In _grid.Columns
                    Dim c As Columns.GridColumn = col.Tag
                    col.HeaderText = c.Caption
                    col.Visible = c.Visible
                    col.Width = c.Width
                    Dim fmt As String = c.DisplayFormat.FormatString
                    If fmt = "" AndAlso c.ColumnEdit IsNot Nothing Then fmt = c.ColumnEdit.DisplayFormat.FormatString
                    col.DefaultCellStyle.Format = fmt
                    If c.Visible Then col.DisplayIndex = Math.Min(Math.Max(c.VisibleIndex, 0), _grid.Columns.Count - 1)
                Next
                If _grid.DataSource IsNot DataSource Then _grid.DataSource = DataSource
                OptionsChanged()
            Finally
                _showing = False
            End Try
            ShowFocus()
        End Sub

        Protected Overrides Sub ShowFocus()
            If _showing OrElse Not IsValidRowHandle(FocusedRowHandle) OrElse FocusedRowHandle >= _grid.Rows.Count Then Exit Sub
            Dim col As Integer = If(FocusedColumn Is Nothing, -1, Columns.IndexOf(FocusedColumn))
            If col < 0 OrElse Not _grid.Columns(col).Visible Then
                If _grid.CurrentCell IsNot Nothing Then col = _grid.CurrentCell.ColumnIndex
                If col < 0 Then
                    Dim first As DataGridViewColumn = _grid.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
                    If first Is Nothing Then Exit Sub
                    col = first.Index
                End If
            End If
            _showing = True
            Try
                _grid.CurrentCell = _grid.Rows(FocusedRowHandle).Cells(col)
            Catch ex As InvalidOperationException
            Catch ex As ArgumentOutOfRangeException
                ' Mono's grid refuses a cell while it shows no rows (hidden); its current cell stays as it was.
            Finally
                _showing = False
            End Try
        End Sub

        Friend Overrides Sub OptionsChanged()
            _grid.ReadOnly = Not OptionsBehavior.Editable
        End Sub

        Private Sub GridCurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _showing OrElse _grid.CurrentCell Is Nothing Then Exit Sub
            ' A click on a row selects it before the focus moves, as the click's MouseUp will.
            Dim bChanged As Boolean = False
            If Control.MouseButtons <> MouseButtons.None AndAlso Control.ModifierKeys = Keys.None Then
                bChanged = Not (mySelected.Count = 1 AndAlso mySelected.Contains(_grid.CurrentCell.RowIndex))
                mySelected.Clear() : mySelected.Add(_grid.CurrentCell.RowIndex)
            End If
            _showing = True
            Try
                FocusedRowHandle = _grid.CurrentCell.RowIndex
                FocusedColumn = CType(_grid.Columns(_grid.CurrentCell.ColumnIndex).Tag, Columns.GridColumn)
            Finally
                _showing = False
            End Try
            ' The selection changes after the focus, as a click on another row does.
            If bChanged Then RaiseSelectionChanged()
        End Sub

        ' A value typed into a cell is reported once the cell has left edit mode (the handler may reload the rows).
        Private Sub GridCellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If _showing OrElse e.RowIndex < 0 Then Exit Sub
            _changed = e
            If Not _grid.IsCurrentCellInEditMode Then GridCellEndEdit(sender, e)
        End Sub

        ' Raised after the grid has done with the Enter, Tab or click that ended the edit, so a handler that reloads the rows does not pull them from under it.
        Private Sub GridCellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If _changed Is Nothing Then Exit Sub
            e = _changed : _changed = Nothing
            Dim c As Columns.GridColumn = _grid.Columns(e.ColumnIndex).Tag
            Dim v As Object = _grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            _grid.BeginInvoke(New MethodInvoker(Sub() RaiseCellValueChanged(e.RowIndex, c, v)))
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Card

    ''' <summary>One card per row, left to right then down: a caption bar and the visible fields.</summary>
    Public Class CardView
        Inherits Base.ColumnView
        Private ReadOnly _panel As New CardPanel(Me)
        Public Property CardWidth As Integer = 160
        Public Property CardCaptionFormat As String = "Record N {0}"
        Public Event CustomDrawCardCaption As CardCaptionCustomDrawEventHandler
        Public Event CustomDrawCardFieldValue As Base.RowCellCustomDrawEventHandler
        Private Const CaptionHeight As Integer = 20, LineHeight As Integer = 18, Gap As Integer = 8

        Friend Overrides ReadOnly Property Display As Control
            Get
                Return _panel
            End Get
        End Property

        Protected Overrides Sub ShowRows()
            _panel.Invalidate()
        End Sub

        Private Function FieldHeight(ByVal rowHandle As Integer, ByVal c As Columns.GridColumn) As Integer
            Dim img As Image = TryCast(GetRowCellValue(rowHandle, c), Image)
            Return If(img Is Nothing, LineHeight, img.Height + 4)
        End Function

        ''' <summary>The bounds of each card, in row order.</summary>
        Private Function Layout() As List(Of Rectangle)
            Dim cards As New List(Of Rectangle)
            Dim x As Integer = Gap, y As Integer = Gap, rowBottom As Integer = Gap
            For h As Integer = 0 To RowCount - 1
                Dim height As Integer = CaptionHeight + 4
                For Each c As Columns.GridColumn In Columns
                    If c.Visible Then height += FieldHeight(h, c)
                Next
                If x > Gap AndAlso x + CardWidth > _panel.ClientSize.Width Then x = Gap : y = rowBottom + Gap
                cards.Add(New Rectangle(x, y, CardWidth, height))
                rowBottom = Math.Max(rowBottom, y + height)
                x += CardWidth + Gap
            Next
            _panel.AutoScrollMinSize = New Size(0, rowBottom + Gap)
            Return cards
        End Function

        Friend Sub PaintCards(ByVal g As Graphics)
            Dim cards As List(Of Rectangle) = Layout()
            g.TranslateTransform(_panel.AutoScrollPosition.X, _panel.AutoScrollPosition.Y)
            Dim cache As New DevExpress.Utils.Drawing.GraphicsCache(g)
            For h As Integer = 0 To cards.Count - 1
                Dim card As Rectangle = cards(h)
                g.FillRectangle(Brushes.White, card)
                g.DrawRectangle(If(h = FocusedRowHandle, Pens.Black, Pens.Gray), card)
                Dim cap As New CardCaptionCustomDrawEventArgs(cache, New Rectangle(card.X, card.Y, card.Width, CaptionHeight), New DevExpress.Utils.AppearanceObject, h)
                RaiseEvent CustomDrawCardCaption(Me, cap)
                If Not cap.Handled Then
                    g.FillRectangle(SystemBrushes.Control, cap.Bounds)
                    cap.Appearance.DrawString(cache, String.Format(CardCaptionFormat, h + 1), cap.Bounds)
                End If
                Dim y As Integer = card.Y + CaptionHeight + 2
                For Each c As Columns.GridColumn In Columns
                    If Not c.Visible Then Continue For
                    Dim v As Object = GetRowCellValue(h, c)
                    Dim bounds As New Rectangle(card.X + 2, y, card.Width - 4, FieldHeight(h, c))
                    Dim e As New Base.RowCellCustomDrawEventArgs(cache, bounds, New DevExpress.Utils.AppearanceObject, h, c, v, GetRowCellDisplayText(h, c))
                    RaiseEvent CustomDrawCardFieldValue(Me, e)
                    If Not e.Handled Then
                        If TypeOf v Is Image Then
                            g.DrawImage(CType(v, Image), bounds.X, bounds.Y + 2, CType(v, Image).Width, CType(v, Image).Height)
                        Else
                            e.Appearance.DrawString(cache, e.DisplayText, bounds)
                        End If
                    End If
                    y += bounds.Height
                Next
            Next
        End Sub

        Friend Sub ClickAt(ByVal p As Point)
            Dim cards As List(Of Rectangle) = Layout()
            p.Offset(-_panel.AutoScrollPosition.X, -_panel.AutoScrollPosition.Y)
            For h As Integer = 0 To cards.Count - 1
                If cards(h).Contains(p) Then FocusedRowHandle = h
            Next
            RaiseClick()
        End Sub

        Private Class CardPanel
            Inherits Panel
            Private ReadOnly _view As CardView
            Public Sub New(ByVal view As CardView)
                _view = view
                DoubleBuffered = True
                AutoScroll = True
                BackColor = Color.WhiteSmoke
            End Sub
            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                MyBase.OnPaint(e)
                _view.PaintCards(e.Graphics)
            End Sub
            Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
                MyBase.OnMouseClick(e)
                _view.ClickAt(e.Location)
            End Sub
            Protected Overrides Sub OnResize(ByVal e As EventArgs)
                MyBase.OnResize(e)
                Invalidate()
            End Sub
        End Class
    End Class

    Public Class CardCaptionCustomDrawEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean
        Public ReadOnly Property Graphics As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
        Public Sub New(ByVal cache As DevExpress.Utils.Drawing.GraphicsCache, ByVal bounds As Rectangle, ByVal appearance As DevExpress.Utils.AppearanceObject, ByVal rowHandle As Integer)
            Me.Cache = cache : Me.Bounds = bounds : Me.Appearance = appearance : Me.RowHandle = rowHandle
        End Sub
    End Class
    Public Delegate Sub CardCaptionCustomDrawEventHandler(ByVal sender As Object, ByVal e As CardCaptionCustomDrawEventArgs)

End Namespace

' ---- Help desk: row selection of a grid view (the category filters read the selected rows).
Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView
        Private ReadOnly mySelected As New SortedSet(Of Integer)

        ''' <summary>The rows the user or the code selected (none until then).</summary>
        Public Function GetSelectedRows() As Integer()
            ' In this stub, with nothing selected, the result is empty. In DevExpress, when
            ' multiple selection is off, GetSelectedRows returns the focused row instead.
            Return mySelected.Where(Function(h) IsValidRowHandle(h)).ToArray()
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Public Event SelectionChanged As DevExpress.Data.SelectionChangedEventHandler

        Public Sub SelectRow(ByVal rowHandle As Integer)
            If mySelected.Add(rowHandle) Then RaiseSelectionChanged()
        End Sub

        Public Sub UnselectRow(ByVal rowHandle As Integer)
            If mySelected.Remove(rowHandle) Then RaiseSelectionChanged()
        End Sub

        Public Sub ClearSelection()
            _grid.ClearSelection()
            If mySelected.Count = 0 Then Exit Sub
            mySelected.Clear()
            RaiseSelectionChanged()
        End Sub

        ''' <summary>The selected rows' visible cells as text: a tab between cells, a line per row.</summary>
        Public Sub CopyToClipboard()
            Dim cols = Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList
            Dim lines As New List(Of String)
            For Each h As Integer In GetSelectedRows()
                lines.Add(String.Join(vbTab, cols.Select(Function(c) GetRowCellDisplayText(h, c))))
            Next
            If lines.Count > 0 Then Clipboard.SetText(String.Join(vbCrLf, lines))
        End Sub

        Private Sub RaiseSelectionChanged()
            RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
        End Sub

        ''' <summary>A click in the grid makes its selected cells' rows the selected rows.</summary>
        Private Sub GridCellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            Dim rows As New SortedSet(Of Integer)
            For Each myCell As DataGridViewCell In _grid.SelectedCells
                rows.Add(myCell.RowIndex)
            Next
            If rows.SetEquals(mySelected) Then Exit Sub
            mySelected.Clear()
            mySelected.UnionWith(rows)
            RaiseSelectionChanged()
        End Sub
    End Class

End Namespace

' ---- Machine processing lists: cell and row styles, column handles.
Namespace DevExpress.XtraGrid.Columns

    Partial Public Class GridColumn
        Public ReadOnly Property ColumnHandle As Integer
            Get
                Return AbsoluteIndex
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView
        Public Event RowStyle As RowStyleEventHandler
        Public Event RowCellStyle As RowCellStyleEventHandler

        ''' <summary>Each cell shown takes the row's style, then the cell's (back and fore colour).</summary>
        Private Sub GridCellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim myLook As New DevExpress.Utils.AppearanceObject
            RaiseEvent RowStyle(Me, New RowStyleEventArgs(e.RowIndex, myLook))
            RaiseEvent RowCellStyle(Me, New RowCellStyleEventArgs(e.RowIndex, CType(_grid.Columns(e.ColumnIndex).Tag, Columns.GridColumn), myLook))
            If myLook.BackColor <> Color.Empty Then e.CellStyle.BackColor = myLook.BackColor
            e.CellStyle.ForeColor = myLook.ForeColor
        End Sub

        Public Function IsRowSelected(ByVal rowHandle As Integer) As Boolean
            Return mySelected.Contains(rowHandle)
        End Function

        Public Sub SelectAll()
            For i As Integer = 0 To RowCount - 1
                mySelected.Add(i)
            Next
            _grid.SelectAll()
            RaiseSelectionChanged()
        End Sub
    End Class

    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Sub New(ByVal rowHandle As Integer, ByVal appearance As DevExpress.Utils.AppearanceObject)
            Me.RowHandle = rowHandle : Me.Appearance = appearance
        End Sub
    End Class
    Public Delegate Sub RowStyleEventHandler(ByVal sender As Object, ByVal e As RowStyleEventArgs)

    Public Class RowCellStyleEventArgs
        Inherits RowStyleEventArgs
        Public ReadOnly Property Column As Columns.GridColumn
        Public Sub New(ByVal rowHandle As Integer, ByVal column As Columns.GridColumn, ByVal appearance As DevExpress.Utils.AppearanceObject)
            MyBase.New(rowHandle, appearance)
            Me.Column = column
        End Sub
    End Class
    Public Delegate Sub RowCellStyleEventHandler(ByVal sender As Object, ByVal e As RowCellStyleEventArgs)

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Partial Public Class GridColumn
        ''' <summary>
        ''' GroupIndex and SortOrder are only stored in this stub, and no view reads them. In
        ''' DevExpress, setting them groups and sorts the view's rows.
        ''' </summary>
        Public Property GroupIndex As Integer = -1
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.None
    End Class

    Public Class GridColumnSortInfo
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
        Public Sub New(ByVal column As GridColumn, ByVal sortOrder As DevExpress.Data.ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
    End Class

End Namespace

Namespace DevExpress.Data

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub SelectionChangedEventHandler(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

End Namespace
