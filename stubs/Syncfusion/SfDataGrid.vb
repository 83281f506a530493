' Stand-in for Syncfusion Essential Studio WinForms SfDataGrid (Syncfusion.SfDataGrid.WinForms and
' Syncfusion.Data.WinForms; paid, not served): SfDataGrid with its columns, enums and events, only the
' members that frmHolidays and frmReports call. The grid hosts a WinForms DataGridView (TableControl)
' bound to the form's DataTable, so an edited cell edits the row; a combo column shows DisplayMember
' and stores ValueMember.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace Global.Syncfusion.Data
    Public Enum FilterBehavior
        StronglyTyped
        StringTyped
    End Enum

    Public Enum DataReflectionMode
        [Default]
        Display
        Value
    End Enum

    ''' <summary>The records a grid shows, in display order (sort and filter applied).</summary>
    Public Interface ICollectionViewAdv
        ReadOnly Property Records As IList
    End Interface
End Namespace

Namespace Global.Syncfusion.WinForms.ListView.Enums
    Public Enum DropDownStyle
        DropDown
        DropDownList
    End Enum
End Namespace

Namespace Global.Syncfusion.WinForms.DataGrid.Enums
    Public Enum AutoSizeColumnsMode
        None
        AllCells
        AllCellsExceptHeader
        ColumnHeader
        Fill
        LastColumnFill
    End Enum

    Public Enum EditMode
        SingleClick
        DoubleClick
    End Enum

    Public Enum PasteOptions
        None
        PasteData
    End Enum

    Public Enum SelectionUnit
        Row
        Cell
        Any
    End Enum
End Namespace

Namespace Global.Syncfusion.WinForms.DataGrid.Events
    Public Class QueryRowHeightEventArgs
        Inherits EventArgs
        Public Sub New(rowIndex As Integer, height As Integer)
            Me.RowIndex = rowIndex
            Me.Height = height
        End Sub
        ''' <summary>0 is the header row; record n is row n.</summary>
        Public ReadOnly Property RowIndex As Integer
        Public Property Height As Integer
        Public Property Handled As Boolean
    End Class
End Namespace

Namespace Global.Syncfusion.WinForms.DataGrid
    Public Class RowAutoFitOptions
    End Class

    Public Class GridAutoSizeController
        Private ReadOnly grid As SfDataGrid
        Friend Sub New(grid As SfDataGrid)
            Me.grid = grid
        End Sub
        ''' <summary>The height that fits the wrapped text of record row rowIndex (1-based).</summary>
        Public Function GetAutoRowHeight(rowIndex As Integer, options As RowAutoFitOptions, ByRef autoHeight As Integer) As Boolean
            Dim rows = grid.TableControl.Rows
            If rowIndex < 1 OrElse rowIndex > rows.Count Then Return False
            ' Measured here: Mono's GetPreferredHeight does not wrap the text.
            autoHeight = rows(rowIndex - 1).Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.Visible).Select(Function(c) TextRenderer.MeasureText(
                Convert.ToString(c.FormattedValue), c.InheritedStyle.Font, New Size(Math.Max(1, c.Size.Width - 1), 0),
                If(c.InheritedStyle.WrapMode = DataGridViewTriState.True, TextFormatFlags.WordBreak Or TextFormatFlags.NoPadding, TextFormatFlags.SingleLine)).Height + 4).DefaultIfEmpty(0).Max()
            Return True
        End Function
    End Class

    ''' <summary>Column base: what every column type shares.</summary>
    Public MustInherit Class GridColumn
        Friend Owner As SfDataGrid
        Private _headerText As String
        Public Property HeaderText As String
            Get
                Return If(_headerText, MappingName)
            End Get
            Set(value As String)
                _headerText = value
                Owner?.RebuildColumns()
            End Set
        End Property
        Public Property MappingName As String
        ''' <summary>Points; NaN leaves the grid's default width.</summary>
        Public Property Width As Double = Double.NaN
        ''' <summary>
        ''' RebuildColumns never reads this, so a column can grow wider than it. SfDataGrid does not
        ''' let the column's width exceed this value.
        ''' </summary>
        Public Property MaximumWidth As Double = Double.NaN
        Public Property AllowEditing As Boolean = True
        Public Property AllowGrouping As Boolean = True
        Public Property AllowResizing As Boolean = True
        Public Property AllowTextWrapping As Boolean
        Public Property AutoSizeColumnsMode As Enums.AutoSizeColumnsMode = Enums.AutoSizeColumnsMode.None
        Public Property FilterBehavior As Syncfusion.Data.FilterBehavior
        ''' <summary>
        ''' Ignored here: combo columns cannot be sorted, and other columns sort by their bound
        ''' value. SfDataGrid uses this to choose between sorting by display text and sorting by
        ''' value.
        ''' </summary>
        Public Property SortMode As Syncfusion.Data.DataReflectionMode
        Public Property ShowFilterRowOptions As Boolean = True
        Public Property Visible As Boolean = True

        Friend Overridable Function CreateViewColumn(boundType As Type) As DataGridViewColumn
            Return New DataGridViewTextBoxColumn()
        End Function

        ''' <summary>The text the grid shows for a cell value (used by the exports).</summary>
        Friend Overridable Function DisplayText(value As Object) As String
            Return If(value Is Nothing OrElse IsDBNull(value), "", Convert.ToString(value))
        End Function
    End Class

    Public Class GridTextColumn
        Inherits GridColumn
    End Class

    Public Class GridDateTimeColumn
        Inherits GridColumn
        ''' <summary>A .NET date format; empty means the short date pattern ("d").</summary>
        Public Property Format As String
        ''' <summary>
        ''' Ignored in this stub, whose cell is a plain text box. SfDataGrid's date editor keeps the
        ''' user from choosing a date later than this.
        ''' </summary>
        Public Property MaxDateTime As Date = Date.MaxValue

        Friend ReadOnly Property EffectiveFormat As String
            Get
                Return If(String.IsNullOrEmpty(Format), "d", Format)
            End Get
        End Property

        Friend Overrides Function CreateViewColumn(boundType As Type) As DataGridViewColumn
            Dim c = New DataGridViewTextBoxColumn()
            c.DefaultCellStyle.Format = EffectiveFormat
            Return c
        End Function

        Friend Overrides Function DisplayText(value As Object) As String
            If TypeOf value Is Date Then Return CDate(value).ToString(EffectiveFormat)
            Return MyBase.DisplayText(value)
        End Function
    End Class

    Public Class GridComboBoxColumn
        Inherits GridColumn
        Public Property DisplayMember As String
        Public Property ValueMember As String
        Public Property DataSource As Object
        ''' <summary>
        ''' Ignored here, so the cell offers only the listed display texts. In SfDataGrid, DropDown
        ''' lets the user type a value that is not in the list.
        ''' </summary>
        Public Property DropDownStyle As Syncfusion.WinForms.ListView.Enums.DropDownStyle

        ''' <summary>(value, display) pairs read from DataSource.</summary>
        Private Function Items() As List(Of KeyValuePair(Of Object, String))
            Dim result As New List(Of KeyValuePair(Of Object, String))
            If DataSource Is Nothing Then Return result
            Dim props = ListBindingHelper.GetListItemProperties(DataSource)
            Dim vp = If(String.IsNullOrEmpty(ValueMember), Nothing, props.Find(ValueMember, True))
            Dim dp = If(String.IsNullOrEmpty(DisplayMember), Nothing, props.Find(DisplayMember, True))
            For Each item In ListBindingHelper.GetList(DataSource)
                Dim v = If(vp Is Nothing, item, vp.GetValue(item))
                result.Add(New KeyValuePair(Of Object, String)(v, Convert.ToString(If(dp Is Nothing, item, dp.GetValue(item)))))
            Next
            Return result
        End Function

        ''' <summary>The drop-down lists the display texts; the cell maps the stored value to its text and
        ''' the chosen text back to its value, converted to the bound column's type.</summary>
        Friend Overrides Function CreateViewColumn(boundType As Type) As DataGridViewColumn
            Dim valueType = If(boundType Is Nothing, Nothing, If(Nullable.GetUnderlyingType(boundType), boundType))
            Dim map = Items().Select(Function(p) New KeyValuePair(Of Object, String)(
                If(valueType Is Nothing OrElse p.Key Is Nothing OrElse IsDBNull(p.Key), p.Key, Convert.ChangeType(p.Key, valueType)), p.Value)).ToList()
            Dim c As New DataGridViewComboBoxColumn() With {.CellTemplate = New MappedComboBoxCell(), .Tag = map,
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton, .FlatStyle = FlatStyle.Standard}
            c.Items.AddRange(map.Select(Function(p) CObj(p.Value)).ToArray())
            Return c
        End Function

        Private Class MappedComboBoxCell
            Inherits DataGridViewComboBoxCell
            Private ReadOnly Property Map As List(Of KeyValuePair(Of Object, String))
                Get
                    Return If(TryCast(OwningColumn?.Tag, List(Of KeyValuePair(Of Object, String))), New List(Of KeyValuePair(Of Object, String)))
                End Get
            End Property
            Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                    valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
                Dim hit = Map.FirstOrDefault(Function(p) Convert.ToString(p.Key) = Convert.ToString(value))
                Return If(hit.Value, If(value Is Nothing OrElse IsDBNull(value), "", Convert.ToString(value)))
            End Function
            Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle,
                    formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
                Dim text = Convert.ToString(formattedValue)
                For Each p In Map
                    If p.Value = text Then Return p.Key
                Next
                Return Value
            End Function
        End Class
        Friend Overrides Function DisplayText(value As Object) As String
            For Each p In Items()
                If Convert.ToString(p.Key) = Convert.ToString(value) Then Return p.Value
            Next
            Return MyBase.DisplayText(value)
        End Function
    End Class

    ''' <summary>The grid's column collection; Item(mappingName) finds a column by its mapping.</summary>
    Public Class Columns
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly owner As SfDataGrid
        Friend Sub New(owner As SfDataGrid)
            Me.owner = owner
        End Sub
        Default Public Overloads ReadOnly Property Item(mappingName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.MappingName, mappingName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.Owner = owner
            owner.RebuildColumns()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As GridColumn)
            MyBase.SetItem(index, item)
            item.Owner = owner
            owner.RebuildColumns()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            owner.RebuildColumns()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each c In Me : c.Owner = Nothing : Next
            MyBase.ClearItems()
            owner.RebuildColumns()
        End Sub
    End Class

    Public Class SfDataGrid
        Inherits Control
        Implements ISupportInitialize

        Private _dataSource As Object
        Private _editMode As Enums.EditMode = Enums.EditMode.DoubleClick
        Private _selectionUnit As Enums.SelectionUnit = Enums.SelectionUnit.Row
        Private _allowEditing As Boolean = True
        Private initializing As Boolean

        Public Event QueryRowHeight(sender As Object, e As Global.Syncfusion.WinForms.DataGrid.Events.QueryRowHeightEventArgs)

        Public Sub New()
            Columns = New Columns(Me)
            AutoSizeController = New GridAutoSizeController(Me)
            TableControl = New DataGridView() With {
                .Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .BackgroundColor = SystemColors.Window,
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            Controls.Add(TableControl)
            AddHandler TableControl.CellEndEdit, AddressOf CommitRow
            AddHandler TableControl.CurrentCellDirtyStateChanged, AddressOf CommitComboChoice
            AddHandler TableControl.DataError, Sub(s, e) e.ThrowException = False
            AddHandler TableControl.DataBindingComplete, Sub(s, e) ApplyRowHeights()
        End Sub

        ''' <summary>The hosted WinForms grid that shows and edits the rows.</summary>
        Public ReadOnly Property TableControl As DataGridView
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property AutoSizeController As GridAutoSizeController
        Public Property AutoGenerateColumns As Boolean = True
        ''' <summary>
        ''' AllowGrouping, AllowResizingHiddenColumns, ShowBusyIndicator and ShowGroupDropArea are
        ''' only stored in this stub and nothing reads them. In SfDataGrid, ShowGroupDropArea shows
        ''' a drop area above the grid, and AllowGrouping lets a column header dragged there group
        ''' the rows.
        ''' </summary>
        Public Property AllowGrouping As Boolean = True
        ''' <summary>
        ''' Only stored here, so no filter UI appears and no filter is applied. SfDataGrid shows a
        ''' filter icon in each column header when this is true.
        ''' </summary>
        Public Property AllowFiltering As Boolean
        Public Property AllowResizingHiddenColumns As Boolean
        Public Property ShowBusyIndicator As Boolean
        Public Property ShowGroupDropArea As Boolean
        ''' <summary>
        ''' Never read in this stub, so pasting from the clipboard does nothing. SfDataGrid writes
        ''' clipboard data into the cells when this is PasteData.
        ''' </summary>
        Public Property PasteOption As Enums.PasteOptions = Enums.PasteOptions.PasteData

        Public Property AllowEditing As Boolean
            Get
                Return _allowEditing
            End Get
            Set(value As Boolean)
                _allowEditing = value
                RebuildColumns()
            End Set
        End Property

        Public Property AllowDraggingColumns As Boolean
            Get
                Return TableControl.AllowUserToOrderColumns
            End Get
            Set(value As Boolean)
                TableControl.AllowUserToOrderColumns = value
            End Set
        End Property

        Public Property AllowResizingColumns As Boolean
            Get
                Return TableControl.AllowUserToResizeColumns
            End Get
            Set(value As Boolean)
                TableControl.AllowUserToResizeColumns = value
            End Set
        End Property

        Public Property EditMode As Enums.EditMode
            Get
                Return _editMode
            End Get
            Set(value As Enums.EditMode)
                _editMode = value
                TableControl.EditMode = If(value = Enums.EditMode.SingleClick, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
            End Set
        End Property

        Public Property SelectionUnit As Enums.SelectionUnit
            Get
                Return _selectionUnit
            End Get
            Set(value As Enums.SelectionUnit)
                _selectionUnit = value
                TableControl.SelectionMode = If(value = Enums.SelectionUnit.Row, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        ''' <summary>A DataTable (or any list); with AutoGenerateColumns a column is added for each
        ''' field that no column maps yet.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                If AutoGenerateColumns AndAlso value IsNot Nothing Then
                    For Each p As PropertyDescriptor In ListBindingHelper.GetListItemProperties(value)
                        If Columns(p.Name) Is Nothing Then
                            Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                            Dim c As GridColumn = If(t Is GetType(Date), New GridDateTimeColumn(), New GridTextColumn())
                            c.MappingName = p.Name
                            Columns.Add(c)
                        End If
                    Next
                End If
                TableControl.DataSource = Nothing
                RebuildColumns()
                TableControl.DataSource = value
            End Set
        End Property

        ''' <summary>The records in display order.</summary>
        Public ReadOnly Property View As Syncfusion.Data.ICollectionViewAdv
            Get
                Return New RecordsView(Me)
            End Get
        End Property

        Private Class RecordsView
            Implements Syncfusion.Data.ICollectionViewAdv
            Private ReadOnly grid As SfDataGrid
            Public Sub New(grid As SfDataGrid)
                Me.grid = grid
            End Sub
            ''' <summary>
            ''' The items are the data source's own rows (DataRowView for a DataTable). SfDataGrid's
            ''' Records holds RecordEntry objects, whose Data property gives the row.
            ''' </summary>
            Public ReadOnly Property Records As IList Implements Syncfusion.Data.ICollectionViewAdv.Records
                Get
                    If grid.DataSource Is Nothing Then Return New ArrayList()
                    Return ListBindingHelper.GetList(grid.DataSource)  ' a DataTable gives its DefaultView
                End Get
            End Property
        End Class

        ''' <summary>The value of one field of a record (a DataRowView or any object).</summary>
        Friend Function FieldValue(record As Object, mappingName As String) As Object
            Dim p = TypeDescriptor.GetProperties(record).Find(mappingName, True)
            Return If(p Is Nothing, Nothing, p.GetValue(record))
        End Function

        Friend Sub RebuildColumns()
            If initializing Then Return
            Dim props = If(_dataSource Is Nothing, Nothing, ListBindingHelper.GetListItemProperties(_dataSource))
            TableControl.Columns.Clear()
            For Each c In Columns
                Dim p = If(props Is Nothing OrElse c.MappingName Is Nothing, Nothing, props.Find(c.MappingName, True))
                Dim v = c.CreateViewColumn(p?.PropertyType)
                v.Name = c.MappingName
                v.DataPropertyName = c.MappingName
                v.HeaderText = c.HeaderText
                v.Visible = c.Visible
                v.ReadOnly = Not (_allowEditing AndAlso c.AllowEditing)
                v.Resizable = If(c.AllowResizing, DataGridViewTriState.True, DataGridViewTriState.False)
                v.SortMode = If(TypeOf v Is DataGridViewComboBoxColumn, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Automatic)
                If c.AllowTextWrapping Then v.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                If Not Double.IsNaN(c.Width) Then v.Width = CInt(c.Width)
                Select Case c.AutoSizeColumnsMode
                    Case Enums.AutoSizeColumnsMode.Fill, Enums.AutoSizeColumnsMode.LastColumnFill : v.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    Case Enums.AutoSizeColumnsMode.AllCells : v.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    Case Enums.AutoSizeColumnsMode.AllCellsExceptHeader : v.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                    Case Enums.AutoSizeColumnsMode.ColumnHeader : v.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                End Select
                TableControl.Columns.Add(v)
            Next
        End Sub

        ''' <summary>As SfDataGrid does, an ended cell edit is written into the row at once.</summary>
        Private Sub CommitRow(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= TableControl.Rows.Count Then Return
            TryCast(TableControl.Rows(e.RowIndex).DataBoundItem, IEditableObject)?.EndEdit()
        End Sub

        Private Sub CommitComboChoice(sender As Object, e As EventArgs)
            If TableControl.IsCurrentCellDirty AndAlso TypeOf TableControl.CurrentCell Is DataGridViewComboBoxCell Then
                TableControl.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ''' <summary>Sizes the auto-size columns, then asks QueryRowHeight for each record row (1-based)
        ''' and applies handled heights.</summary>
        Private Sub ApplyRowHeights()
            ' Mono's DataGridView does not apply a column's own AutoSizeMode (other than Fill) itself.
            For Each c As DataGridViewColumn In TableControl.Columns
                If c.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells OrElse c.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader Then TableControl.AutoResizeColumn(c.Index, c.AutoSizeMode)
            Next
            For i = 0 To TableControl.Rows.Count - 1
                Dim row = TableControl.Rows(i)
                Dim args As New Global.Syncfusion.WinForms.DataGrid.Events.QueryRowHeightEventArgs(i + 1, row.Height)
                RaiseEvent QueryRowHeight(Me, args)
                If args.Handled AndAlso args.Height > 0 Then row.Height = args.Height
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initializing = False
            RebuildColumns()
        End Sub
    End Class
End Namespace
