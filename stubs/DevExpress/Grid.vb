' Stand-in for the DevExpress WinForms grid (XtraGrid) on two Windows Forms DataGridViews: the main view and its detail level.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid
    Public Enum ColumnSortMode
        [Default]
        Value
        DisplayText
        Custom
    End Enum
    Public Enum FormatConditionEnum
        None
        Equal
        NotEqual
    End Enum

    Public Class StyleFormatCondition
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public Property ApplyToRow As Boolean
        Public Property Column As GridColumn
        Public Property Condition As FormatConditionEnum
        Public Property Value1 As Object
    End Class

    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = ""
        Public ReadOnly Property Nodes As New List(Of GridLevelNode)
    End Class

    ''' <summary>A DataGridView that shows a GridView's columns and holds its painting while locked.</summary>
    Friend Class Dgv
        Inherits DataGridView
        Friend Lock As Integer, Building As Boolean, View As GridView
        Public Sub New(name As String)
            Me.Name = name
            DoubleBuffered = True
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = True
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Lock = 0 Then MyBase.OnPaint(e)
        End Sub
        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If View IsNot Nothing AndAlso e.ColumnIndex >= 0 Then View.Colour(Me, e.RowIndex, TryCast(Columns(e.ColumnIndex).Tag, GridColumn), e.CellStyle)
        End Sub
        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            Dim cb = TryCast(e.Control, ComboBox)
            If cb Is Nothing Then Return
            RemoveHandler cb.SelectedIndexChanged, AddressOf Picked
            AddHandler cb.SelectedIndexChanged, AddressOf Picked
        End Sub
        ''' <summary>A choice in the editing combo box is stored at once.</summary>
        Private Sub Picked(sender As Object, e As EventArgs)
            If EditCell.Quiet OrElse Not IsCurrentCellInEditMode OrElse Not TypeOf CurrentCell Is EditCell Then Return
            NotifyCurrentCellDirty(True)
            CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub
        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If Not Building AndAlso TypeOf e.Column.Tag Is GridColumn Then DirectCast(e.Column.Tag, GridColumn).w = e.Column.Width
        End Sub
        Protected Overrides Sub OnColumnDisplayIndexChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnDisplayIndexChanged(e)
            If Building Then Return
            For Each c As DataGridViewColumn In Columns
                If TypeOf c.Tag Is GridColumn Then DirectCast(c.Tag, GridColumn).vi = c.DisplayIndex
            Next
        End Sub
    End Class

    ''' <summary>A cell edited with the column's repository item: shows its text, offers its entries, raises EditValueChanging.</summary>
    Friend Class EditCell
        Inherits DataGridViewComboBoxCell
        ''' <summary>While set, a new selection in the editing combo box is not a choice of the user.</summary>
        Friend Shared Quiet As Boolean
        Private ReadOnly Property Col As GridColumn
            Get
                Return TryCast(OwningColumn?.Tag, GridColumn)
            End Get
        End Property
        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
            If Col Is Nothing Then Return ""
            Dim g = TryCast(DataGridView, Dgv)
            If g?.View IsNot Nothing Then g.View.Colour(g, rowIndex, Col, cellStyle)
            Return Col.Text(value)
        End Function
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            Quiet = True
            Try
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
                Dim cb = DirectCast(DataGridView.EditingControl, ComboBox)
                Dim es = Col.ColumnEdit.Entries(OwningColumn.ValueType)
                Dim v = GetValue(rowIndex)
                cb.Items.Clear()
                cb.Items.AddRange(es.ToArray())
                cb.SelectedIndex = es.FindIndex(Function(x) RepositoryItem.Same(x.V, v))
            Finally
                Quiet = False
            End Try
        End Sub
        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            Dim ov = GetValue(RowIndex), cb = TryCast(DataGridView?.EditingControl, ComboBox)
            Dim en = TryCast(cb?.SelectedItem, Entry)
            If en Is Nothing OrElse RepositoryItem.Same(ov, en.V) Then Return ov
            Dim a As New ChangingEventArgs(ov, en.V)
            Col.ColumnEdit.OnChanging(a)
            If Not a.Cancel Then Return en.V
            Quiet = True
            cb.SelectedIndex = cb.Items.OfType(Of Entry).ToList().FindIndex(Function(x) RepositoryItem.Same(x.V, ov))
            Quiet = False
            Return ov
        End Function
    End Class

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize
        Friend ReadOnly G As New Dgv("MainGrid"), D As New Dgv("DetailGrid")
        Friend DV As DataView
        Private ds As Object, mv As BaseView, init As Boolean
        Public ReadOnly Property LevelTree As New GridLevelNode
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Sub New()
            G.Dock = DockStyle.Fill
            D.Dock = DockStyle.Bottom
            D.Height = 170
            D.Visible = False
            G.RowHeadersWidth = 28
            Controls.Add(G)
            Controls.Add(D)
            AddHandler G.CurrentCellChanged, Sub() Main?.RowMoved()
            ' Mono's DataGridView raises no RowHeaderMouseClick: a click on the row header comes as MouseClick.
            AddHandler G.MouseClick, Sub(s, e)
                                         Dim hit = G.HitTest(e.X, e.Y)
                                         If hit.Type = DataGridViewHitTestType.RowHeader Then Toggle(hit.RowIndex)
                                     End Sub
            AddHandler G.RowPostPaint, Sub(s, e)
                                           If Rel() IsNot Nothing AndAlso e.RowIndex < DV.Count Then e.Graphics.DrawString(If(Main.Expanded.Contains(DV(e.RowIndex).Row), "-", "+"), G.Font, Brushes.Black, e.RowBounds.Left + 16, e.RowBounds.Top + 3)
                                       End Sub
        End Sub
        Private ReadOnly Property Main As GridView
            Get
                Return TryCast(mv, GridView)
            End Get
        End Property
        Public Property MainView As BaseView
            Get
                Return mv
            End Get
            Set(v As BaseView)
                mv = v
                If v IsNot Nothing Then v.GridControl = Me
                Refill()
            End Set
        End Property
        ''' <summary>A DataTable (shown through a DataView of it) or a DataView.</summary>
        Public Property DataSource As Object
            Get
                Return ds
            End Get
            Set(v As Object)
                ds = v
                ' Anything but a DataTable or a DataView, such as a list or a BindingSource,
                ' leaves DV Nothing and the grid empty, unlike DevExpress, which also binds IList
                ' and IListSource sources.
                DV = If(TryCast(v, DataView), If(TypeOf v Is DataTable, New DataView(DirectCast(v, DataTable)), Nothing))
                If DV IsNot Nothing AndAlso Main IsNot Nothing Then
                    ' The sort from SortInfo reaches the DataView only here and in ShowDetail, so
                    ' entries added to SortInfo later do not re-sort the main grid, unlike
                    ' DevExpress, where a SortInfo change sorts the view at once.
                    DV.Sort = Main.SortString(DV.Table)
                    Main.ApplyFilter()
                End If
                Refill()
            End Set
        End Property
        Friend Sub Refill()
            If init OrElse Main Is Nothing Then Return
            Main.Fill(G, DV)
            G.RowHeadersVisible = Rel() IsNot Nothing
            Main.RowMoved()
            ShowDetail()
        End Sub
        ''' <summary>The level tree's relation where the data has it.</summary>
        Private Function Rel() As String
            Dim n = LevelTree.Nodes.FirstOrDefault()
            If n Is Nothing OrElse DV Is Nothing OrElse Not DV.Table.ChildRelations.Contains(n.RelationName) Then Return Nothing
            Return n.RelationName
        End Function
        ''' <summary>Shows the child rows of the focused row below the main grid while that row is expanded.</summary>
        Friend Sub ShowDetail()
            If Main Is Nothing Then Return
            ' Only the first level node and its relation are used, and nested nodes are ignored.
            ' However many rows are expanded, only the focused row's children show, in one grid
            ' docked below. DevExpress instead opens each expanded row's detail inside the main
            ' grid.
            Dim row = Main.RowAt(Main.FocusedRowHandle), r = Rel(), t = TryCast(LevelTree.Nodes.FirstOrDefault()?.LevelTemplate, GridView)
            Dim show = r IsNot Nothing AndAlso t IsNot Nothing AndAlso row IsNot Nothing AndAlso Main.Expanded.Contains(row.Row)
            If show Then
                Dim cv = row.CreateChildView(r)
                cv.Sort = t.SortString(cv.Table)
                t.Fill(D, cv)
            End If
            D.Visible = show
        End Sub
        Private Sub Toggle(h As Integer)
            If h < 0 OrElse Rel() Is Nothing Then Return
            Main.FocusedRowHandle = h
            If Main.Expanded.Contains(DV(h).Row) Then Main.CollapseMasterRow(h) Else Main.ExpandMasterRow(h)
        End Sub
        Public Sub BeginUpdate()
            ' Only the main grid's painting is held; the detail grid keeps painting, unlike
            ' DevExpress, where BeginUpdate locks the whole control until EndUpdate.
            G.Lock += 1
        End Sub
        Public Sub EndUpdate()
            G.Lock = Math.Max(0, G.Lock - 1)
            If G.Lock = 0 Then G.Invalidate()
        End Sub
        Public Sub ForceInitialize()
            G.Invalidate()
            ShowDetail()
        End Sub
        ''' <summary>A preview of the main view's rows as filtered and sorted now, with its visible columns.</summary>
        Public Sub ShowPrintPreview()
            If Main Is Nothing OrElse DV Is Nothing Then Return
            Dim cols = Main.VisibleColumns()
            Dim rows = DV.Cast(Of DataRowView).Select(Function(r) cols.Select(Function(c) c.Cell(r)).ToArray()).ToList()
            ' The preview gets plain cell texts, with no format-condition colours or detail rows,
            ' unlike DevExpress, which previews the grid through its printing system with the
            ' view's appearance.
            Dim f As New XtraPrinting.PrintPreviewForm(cols.Select(Function(c) c.Caption).ToArray(), rows)
            f.Show(FindForm())
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            init = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            init = False
            Refill()
        End Sub
    End Class

    ''' <summary>The column chooser: the view's columns with a check box each (checked = visible).</summary>
    Public Class CustomizationForm
        Inherits Form
        Public ReadOnly Property ColumnList As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
        Friend Sub New(v As GridView)
            Text = "Spaltenauswahl"
            Size = New Size(240, 400)
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            For Each c In v.Columns
                ColumnList.Items.Add(c.Caption, c.Visible)
            Next
            AddHandler ColumnList.ItemCheck, Sub(s, e) v.Columns(e.Index).Visible = e.NewValue = CheckState.Checked
            Controls.Add(ColumnList)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumnSortInfo
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As Data.ColumnSortOrder
        Public Sub New(column As GridColumn, sortOrder As Data.ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)
        Private ReadOnly v As GridView
        Friend Sub New(view As GridView)
            v = view
        End Sub
        Public Sub AddRange(cols As GridColumn())
            For Each c In cols
                Add(c)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) c.FieldName = fieldName)
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = v
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class GridColumn
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Public Property Name As String = ""
        Public Property ColumnEdit As RepositoryItem
        ''' <summary>
        ''' Stored only: rows always sort by the DataView's values, unlike DevExpress, where
        ''' DisplayText sorts by the shown text and Custom raises CustomColumnSort.
        ''' </summary>
        Public Property SortMode As ColumnSortMode
        Public ReadOnly Property DisplayFormat As New Utils.FormatInfo
        Public ReadOnly Property OptionsColumn As New Utils.BaseOptions
        Friend View As GridView, vis As Boolean, vi As Integer = -1, w As Integer = 75

        ''' <summary>Hidden columns have VisibleIndex -1; a column made visible goes to the end.</summary>
        Public Property Visible As Boolean
            Get
                Return vis
            End Get
            Set(v As Boolean)
                If v = vis Then Return
                vis = v
                vi = If(Not v, -1, If(View Is Nothing, 0, View.Columns.Max(Function(c) c.vi) + 1))
                View?.Sync()
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return vi
            End Get
            Set(v As Integer)
                ' Other columns keep their indexes, so two columns can share one and then keep
                ' collection order, unlike DevExpress, which shifts the other columns to keep the
                ' visible order without gaps.
                vi = v
                vis = v >= 0
                View?.Sync()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return w
            End Get
            Set(v As Integer)
                w = v
                View?.Sync()
            End Set
        End Property
        ''' <summary>Sizes the column to its caption and the text of its cells.</summary>
        Public Sub BestFit()
            Dim f = If(View?.GridControl?.Font, Control.DefaultFont)
            Dim m = TextRenderer.MeasureText(Caption, f).Width
            If View?.DV IsNot Nothing Then
                For Each r As DataRowView In View.DV
                    m = Math.Max(m, TextRenderer.MeasureText(Cell(r), f).Width)
                Next
            End If
            Width = m + 16
        End Sub
        Friend Function Text(v As Object) As String
            If ColumnEdit IsNot Nothing Then Return ColumnEdit.Text(v)
            If TypeOf v Is IFormattable AndAlso DisplayFormat.FormatString <> "" Then Return DirectCast(v, IFormattable).ToString(DisplayFormat.FormatString, Nothing)
            Return Convert.ToString(v)
        End Function
        Friend Function Cell(r As DataRowView) As String
            Return If(r.DataView.Table.Columns.Contains(FieldName), Text(r(FieldName)), "")
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
    End Class

    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property GridControl As GridControl
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            GridControl?.Refill()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Class GridView
        Inherits BaseView
        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property SortInfo As New List(Of GridColumnSortInfo)
        Public ReadOnly Property FormatConditions As New List(Of StyleFormatCondition)
        Public ReadOnly Property OptionsBehavior As New Utils.BaseOptions
        Public ReadOnly Property OptionsCustomization As New Utils.BaseOptions
        Public ReadOnly Property OptionsDetail As New Utils.BaseOptions
        Public ReadOnly Property OptionsMenu As New Utils.BaseOptions
        Public ReadOnly Property OptionsSelection As New Utils.BaseOptions
        Public ReadOnly Property OptionsView As New Utils.BaseOptions
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Event FocusedRowChanged As EventHandler(Of FocusedRowChangedEventArgs)
        Friend ReadOnly Expanded As New HashSet(Of DataRow)
        Private flt As String = "", fltOn As Boolean = True, last As Integer = Integer.MinValue

        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub
        Private ReadOnly Property IsMain As Boolean
            Get
                Return GridControl IsNot Nothing AndAlso GridControl.MainView Is Me
            End Get
        End Property
        ''' <summary>The rows of the main view: row handle = index in this DataView.</summary>
        Friend ReadOnly Property DV As DataView
            Get
                Return If(IsMain, GridControl.DV, Nothing)
            End Get
        End Property
        ''' <summary>DataView RowFilter syntax.</summary>
        Public Property ActiveFilterString As String
            Get
                Return flt
            End Get
            Set(v As String)
                flt = If(v, "")
                ApplyFilter()
            End Set
        End Property
        Public Property ActiveFilterEnabled As Boolean
            Get
                Return fltOn
            End Get
            Set(v As Boolean)
                fltOn = v
                ApplyFilter()
            End Set
        End Property
        Friend Sub ApplyFilter()
            If DV Is Nothing Then Return
            GridControl.G.Building = True
            Try
                DV.RowFilter = If(fltOn, flt, "")
            Finally
                GridControl.G.Building = False
            End Try
            RowMoved()
        End Sub
        Friend Function SortString(t As DataTable) As String
            Return String.Join(",", SortInfo.Where(Function(s) t.Columns.Contains(s.Column.FieldName)).Select(Function(s) "[" & s.Column.FieldName & "]" & If(s.SortOrder = Data.ColumnSortOrder.Descending, " DESC", " ASC")))
        End Function
        Friend Function VisibleColumns() As GridColumn()
            Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToArray()
        End Function
        Friend Sub Sync()
            GridControl?.Refill()
        End Sub
        ''' <summary>Puts this view's visible columns into g and binds it to src.</summary>
        Friend Sub Fill(g As Dgv, src As DataView)
            g.Building = True
            g.View = Me
            g.Columns.Clear()
            For Each c In VisibleColumns()
                ' Any repository item becomes a drop-down of its entries, unlike DevExpress, where
                ' the item's own type decides the editor, such as a text box, a check box or a
                ' spin edit.
                Dim dc = If(c.ColumnEdit Is Nothing, New DataGridViewTextBoxColumn, New DataGridViewColumn(New EditCell))
                dc.Name = c.FieldName
                dc.DataPropertyName = c.FieldName
                dc.HeaderText = c.Caption
                dc.Width = Math.Max(c.Width, 10)
                dc.Tag = c
                If src IsNot Nothing AndAlso src.Table.Columns.Contains(c.FieldName) Then dc.ValueType = src.Table.Columns(c.FieldName).DataType
                dc.ReadOnly = Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly
                dc.DefaultCellStyle.Format = c.DisplayFormat.FormatString
                dc.SortMode = If(OptionsCustomization.AllowSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                g.Columns.Add(dc)
            Next
            g.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            If g.DataSource IsNot src Then g.DataSource = src
            g.Building = False
        End Sub
        ''' <summary>Row colours of the format conditions whose column value equals Value1.</summary>
        Friend Sub Colour(g As DataGridView, r As Integer, col As GridColumn, st As DataGridViewCellStyle)
            Dim src = TryCast(g.DataSource, DataView)
            If src Is Nothing OrElse r < 0 OrElse r >= src.Count Then Return
            For Each f In FormatConditions
                ' Only Equal conditions apply, and only their BackColor; NotEqual conditions never
                ' colour, unlike DevExpress, which applies NotEqual and the whole appearance,
                ' including fore colour and font.
                If f.Condition = FormatConditionEnum.Equal AndAlso f.Column IsNot Nothing AndAlso (f.ApplyToRow OrElse f.Column Is col) AndAlso src.Table.Columns.Contains(f.Column.FieldName) AndAlso RepositoryItem.Same(src(r)(f.Column.FieldName), f.Value1) Then st.BackColor = f.Appearance.BackColor
            Next
        End Sub
        ''' <summary>Raises FocusedRowChanged when the current row has changed (not while the grid is being rebuilt).</summary>
        Friend Sub RowMoved()
            Dim h = FocusedRowHandle
            If h = last OrElse GridControl.G.Building Then Return
            Dim p = last
            last = h
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(p, h))
            GridControl.ShowDetail()
        End Sub

        Public Property FocusedRowHandle As Integer
            Get
                Dim y = If(IsMain, GridControl.G.CurrentCellAddress.Y, -1)
                Return If(y < 0, Integer.MinValue, y)
            End Get
            Set(h As Integer)
                Dim g = GridControl.G
                If h >= 0 AndAlso h < g.Rows.Count AndAlso g.Columns.Count > 0 Then g.CurrentCell = g(Math.Max(g.CurrentCellAddress.X, 0), h)
            End Set
        End Property
        ''' <summary>The main view's row at handle h, Nothing where there is none.</summary>
        Friend Function RowAt(h As Integer) As DataRowView
            If DV Is Nothing OrElse h < 0 OrElse h >= DV.Count Then Return Nothing
            Return DV(h)
        End Function
        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Return RowAt(FocusedRowHandle)?.Item(fieldName)
        End Function
        Public Sub SetFocusedRowCellValue(fieldName As String, value As Object)
            Dim h = FocusedRowHandle, r = RowAt(h)
            If r Is Nothing Then Return
            ' The value goes straight into the DataRow with no conversion through the column and
            ' raises no event, unlike DevExpress, which raises CellValueChanged for it.
            r.Row(fieldName) = If(value, DBNull.Value)
            GridControl.G.InvalidateRow(h)
        End Sub
        Public Sub ExpandMasterRow(rowHandle As Integer)
            Dim r = RowAt(rowHandle)
            If r Is Nothing Then Return
            Expanded.Add(r.Row)
            GridControl.ShowDetail()
        End Sub
        Public Sub CollapseMasterRow(rowHandle As Integer)
            Dim r = RowAt(rowHandle)
            If r Is Nothing Then Return
            Expanded.Remove(r.Row)
            GridControl.ShowDetail()
        End Sub
        ''' <summary>One visible column for each DataColumn of the table.</summary>
        Public Sub PopulateColumns(table As DataTable)
            Columns.Clear()
            For Each dc As DataColumn In table.Columns
                Dim c As New GridColumn With {.FieldName = dc.ColumnName, .Caption = dc.ColumnName, .Name = "col" & dc.ColumnName}
                Columns.Add(c)
                c.VisibleIndex = Columns.Count - 1
            Next
        End Sub
        Public Sub ShowCustomization()
            ' Every column is listed with a check box that shows or hides it at once, unlike
            ' DevExpress, whose customization form lists only hidden columns, which are brought
            ' back by dragging them onto the header.
            Dim f As New CustomizationForm(Me)
            f.Show(GridControl?.FindForm())
        End Sub

        Private Shared Function LayoutTable() As DataTable
            Dim t As New DataTable("Column")
            t.Columns.Add("Name")
            t.Columns.Add("VisibleIndex", GetType(Integer))
            t.Columns.Add("Visible", GetType(Boolean))
            t.Columns.Add("Width", GetType(Integer))
            Return t
        End Function
        ''' <summary>Each column's VisibleIndex, Visible and Width by its Name.</summary>
        Public Sub SaveLayoutToStream(stream As Stream)
            ' Sort, filter and view options are not saved, unlike DevExpress, whose layout holds
            ' those too. The file is DataTable XML, so layouts written by this stub and by
            ' DevExpress can't be swapped.
            Dim t = LayoutTable()
            For Each c In Columns
                t.Rows.Add(c.Name, c.vi, c.vis, c.w)
            Next
            t.WriteXml(stream)
        End Sub
        Public Sub RestoreLayoutFromStream(stream As Stream)
            Dim t = LayoutTable()
            t.ReadXml(stream)
            For Each r As DataRow In t.Rows
                Dim c = Columns.FirstOrDefault(Function(x) x.Name = r("Name").ToString())
                If c Is Nothing Then Continue For
                c.vi = CInt(r("VisibleIndex"))
                c.vis = CBool(r("Visible"))
                c.w = CInt(r("Width"))
            Next
            Sync()
        End Sub
        Public Sub SaveLayoutToXml(xmlFile As String)
            Using f = File.Create(xmlFile)
                SaveLayoutToStream(f)
            End Using
        End Sub
        Public Sub RestoreLayoutFromXml(xmlFile As String)
            Using f = File.OpenRead(xmlFile)
                RestoreLayoutFromStream(f)
            End Using
        End Sub
    End Class
End Namespace
