' Stand-in for the ComponentOne C1TrueDBGrid control, which can't be had here; it is not the real
' library. It has only the members that QUAVOVIK calls, built on WinForms' DataGridView: the
' columns come from the data source (the designer's PropBag layout is kept, not read), the
' current row (Bookmark) feeds Columns(...).Value, a click on a column header selects that column
' (SelectedCols), FetchRowStyle colours each row as it is painted, FetchScrollTips shows a tip
' while scrolling, ExportToDelimitedFile writes the visible rows, PrintInfo.PrintPreview shows
' the grid in the print preview, SaveLayout/LoadLayout keep the column widths and order in a file.
' With FilterBar each column header holds a text box; the rows shown are those whose values contain
' the texts typed there.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

Namespace C1.Win.C1TrueDBGrid

    Public Enum TabActionEnum
        ControlNavigation
        ColumnNavigation
    End Enum

    Public Enum CellTipEnum
        NoCellTips
        Floating
    End Enum

    Public Enum ScrollBarEnum
        Horizontal
        Vertical
    End Enum

    Public Enum RowSelectorEnum
        AllRows
        SelectedRows
    End Enum

    Public Class Style
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property Font As Font
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs
        Public Property Row As Integer
        Public Property CellStyle As New Style
    End Class

    Public Class FetchScrollTipsEventArgs
        Inherits EventArgs
        Public Property ScrollBar As ScrollBarEnum
        Public Property ColIndex As Integer
        Public Property Row As Integer
        Public Property ScrollTip As String
        Public Property TipStyle As New Style
    End Class

    Public Class PreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        ''' <summary>
        ''' Location, Size and ZoomFactor are only stored in this stub and shape no preview window;
        ''' in C1TrueDBGrid they set the print preview's position, size and zoom.
        ''' </summary>
        Public Property ZoomFactor As Double
    End Class

    Public Class PrintInfo
        Public Enum RowHeightEnum
            StretchToFit
            LikeGrid
        End Enum
        Public Enum WrapTextEnum
            NoWrap
            Wrap
        End Enum
        Public Enum PageBreaksEnum
            ClipInArea
            OnSplit
        End Enum
        Public Enum FillEmptyEnum
            None
            ExtendAll
        End Enum

        Private ReadOnly grid As C1TrueDBGrid
        Private m_pagesettings As New PageSettings

        Public Property PageHeaderStyle As New Style
        Public Property PageHeader As String
        Public Property PageFooter As String
        ''' <summary>
        ''' These print settings are only stored here, and this stub's PrintPreview uses only
        ''' PageHeader, PageHeaderStyle.Font and PageSettings. C1TrueDBGrid's printing honours them,
        ''' for example the page footer and repeated column headers.
        ''' </summary>
        Public Property ShowProgressForm As Boolean
        Public Property UseGridColors As Boolean
        Public Property RepeatColumnHeaders As Boolean
        Public Property VarRowHeight As RowHeightEnum
        Public Property WrapText As WrapTextEnum
        Public Property PageBreak As PageBreaksEnum
        Public Property FillAreaWidth As FillEmptyEnum

        Friend Sub New(grid As C1TrueDBGrid)
            Me.grid = grid
        End Sub

        Public Property PageSettings As PageSettings
            Get
                Return m_pagesettings
            End Get
            Set(value As PageSettings)
                If value IsNot Nothing Then m_pagesettings = value
            End Set
        End Property

        ' The page header and an image of the grid, on one page, in the print preview.
        Public Sub PrintPreview()
            Using doc As New PrintDocument, dlg As New PrintPreviewDialog
                doc.DefaultPageSettings = PageSettings
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        Dim f = If(PageHeaderStyle.Font, grid.Font)
                        e.Graphics.DrawString(PageHeader, f, Brushes.Black, e.MarginBounds.Location)
                        Using b As New Bitmap(grid.Width, grid.Height)
                            grid.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                            e.Graphics.DrawImage(b, e.MarginBounds.Left, e.MarginBounds.Top + f.Height * 2)
                        End Using
                    End Sub
                dlg.Document = doc
                dlg.ShowDialog()
            End Using
        End Sub
    End Class

    Public Class C1DataColumn
        Private ReadOnly grid As C1TrueDBGrid
        Friend ReadOnly Column As DataGridViewColumn

        Friend Sub New(grid As C1TrueDBGrid, column As DataGridViewColumn)
            Me.grid = grid
            Me.Column = column
        End Sub

        ' The cell of the current row (Bookmark).
        Public ReadOnly Property Value As Object
            Get
                Return CellValue(grid.Bookmark)
            End Get
        End Property

        Public Function CellValue(row As Integer) As Object
            Return grid.Rows(row).Cells(Column.Index).Value
        End Function

        Public Property Caption As String
            Get
                Return Column.HeaderText
            End Get
            Set(value As String)
                Column.HeaderText = value
            End Set
        End Property

        Public ReadOnly Property DataType As Type
            Get
                Return Column.ValueType
            End Get
        End Property

        Public Property NumberFormat As String
            Get
                Return Column.DefaultCellStyle.Format
            End Get
            Set(value As String)
                Column.DefaultCellStyle.Format = value
            End Set
        End Property
    End Class

    Public Class C1DataColumnCollection
        Private ReadOnly grid As C1TrueDBGrid

        Friend Sub New(grid As C1TrueDBGrid)
            Me.grid = grid
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As C1DataColumn
            Get
                Return New C1DataColumn(grid, grid.GridColumns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As C1DataColumn
            Get
                Return New C1DataColumn(grid, grid.GridColumns(name))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return grid.GridColumns.Count
            End Get
        End Property
    End Class

    Public Class C1DisplayColumn
        Private ReadOnly column As DataGridViewColumn

        Friend Sub New(column As DataGridViewColumn)
            Me.column = column
        End Sub

        ' Width 0 hides the column; its values stay readable.
        Public Property Width As Integer
            Get
                Return If(column.Visible, column.Width, 0)
            End Get
            Set(value As Integer)
                column.Visible = value > 0
                If value > 0 Then column.Width = value
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return column.ReadOnly
            End Get
            Set(value As Boolean)
                column.ReadOnly = value
            End Set
        End Property

        ' As wide as its title and its values.
        Public Sub AutoSize()
            Dim grid = column.DataGridView
            Dim texte = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(column.Index).FormattedValue)).Concat({column.HeaderText})
            column.Width = texte.Max(Function(t) TextRenderer.MeasureText(t, grid.Font).Width) + 12
        End Sub
    End Class

    Public Class ViewRow
        Private ReadOnly row As DataGridViewRow
        Friend Sub New(row As DataGridViewRow)
            Me.row = row
        End Sub
        Public ReadOnly Property Visible As Boolean
            Get
                Return row.Visible
            End Get
        End Property
    End Class

    Public Class Split
        Private ReadOnly grid As C1TrueDBGrid

        Friend Sub New(grid As C1TrueDBGrid)
            Me.grid = grid
        End Sub

        Public ReadOnly Property DisplayColumns As New SplitList(Of C1DisplayColumn)(Function() grid.GridColumns.Count, Function(i) New C1DisplayColumn(grid.GridColumns(i)))

        Public ReadOnly Property Rows As New SplitList(Of ViewRow)(Function() grid.Rows.Count, Function(i) New ViewRow(grid.Rows(i)))
    End Class

    Public Class SplitList(Of T)
        Private ReadOnly m_count As Func(Of Integer)
        Private ReadOnly m_item As Func(Of Integer, T)

        Friend Sub New(count As Func(Of Integer), item As Func(Of Integer, T))
            m_count = count
            m_item = item
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return m_item(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_count()
            End Get
        End Property
    End Class

    Public Class C1TrueDBGrid
        Inherits DataGridView

        Private m_bookmark As Integer
        Private ReadOnly m_selectedcols As New List(Of C1DataColumn)
        Private ReadOnly m_tip As New ToolTip
        Private ReadOnly m_filter As New List(Of TextBox)

        Public Event FetchRowStyle(sender As Object, e As FetchRowStyleEventArgs)
        Public Event FetchScrollTips(sender As Object, e As FetchScrollTipsEventArgs)

        ''' <summary>
        ''' AllowDrag, CellTips, GroupByCaption and TabAction are only stored in this stub and
        ''' change nothing. In C1TrueDBGrid, CellTips shows tips over cells and TabAction lets Tab
        ''' move between columns.
        ''' </summary>
        Public Property AllowDrag As Boolean
        Public Property AlternatingRows As Boolean
        Public Property CellTips As CellTipEnum
        Public Property FetchRowStyles As Boolean
        Public Property FilterBar As Boolean
        Public Property GroupByCaption As String
        Public Property ScrollTips As Boolean
        Public Property TabAction As TabActionEnum
        Public Property PropBag As String
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property PreviewInfo As New PreviewInfo
        Public ReadOnly Property PrintInfo As PrintInfo
        Public ReadOnly Property Columns As C1DataColumnCollection

        Public Sub New()
            PrintInfo = New PrintInfo(Me)
            Columns = New C1DataColumnCollection(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            EnableHeadersVisualStyles = False
        End Sub

        Friend ReadOnly Property GridColumns As DataGridViewColumnCollection
            Get
                Return MyBase.Columns
            End Get
        End Property

        Public Property AllowUpdate As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        ' A table bound with its own name as DataMember is the list itself.
        Public Shadows Property DataMember As String
            Get
                Return MyBase.DataMember
            End Get
            Set(value As String)
                If TypeOf DataSource Is DataTable AndAlso CType(DataSource, DataTable).TableName = value Then value = ""
                MyBase.DataMember = value
            End Set
        End Property

        ''' <summary>
        ''' The index is ignored, and each call returns a new Split over the whole grid; in
        ''' C1TrueDBGrid the index picks one of the grid's splits.
        ''' </summary>
        Public Function Splits(index As Integer) As Split
            Return New Split(Me)
        End Function

        ' The current row; setting it moves the grid's current cell there. A row that isn't there
        ' (RowContaining's -1) moves nothing.
        Public Property Bookmark As Integer
            Get
                Return m_bookmark
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows.Count Then Exit Property
                m_bookmark = value
                Dim cell = Rows(value).Cells.Cast(Of DataGridViewCell).FirstOrDefault(Function(c) c.Visible)
                If cell IsNot Nothing AndAlso IsHandleCreated Then CurrentCell = cell
            End Set
        End Property

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            If CurrentCellAddress.Y >= 0 Then m_bookmark = CurrentCellAddress.Y
            MyBase.OnCurrentCellChanged(e)
        End Sub

        ' The row shown at height y, or -1.
        Public Function RowContaining(y As Integer) As Integer
            For i As Integer = 0 To Rows.Count - 1
                Dim r = GetRowDisplayRectangle(i, False)
                If r.Height > 0 AndAlso y >= r.Top AndAlso y < r.Bottom Then Return i
            Next
            Return -1
        End Function

        Public ReadOnly Property SelectedCols As List(Of C1DataColumn)
            Get
                Return m_selectedcols
            End Get
        End Property

        ' A header click selects that column; Ctrl+click adds it, a second click takes it away.
        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            Dim column = MyBase.Columns(e.ColumnIndex)
            Dim found = m_selectedcols.FirstOrDefault(Function(c) c.Column Is column)
            If (ModifierKeys And Keys.Control) <> Keys.Control Then Clear_SelectedCols()
            If found Is Nothing Then
                m_selectedcols.Add(New C1DataColumn(Me, column))
                column.HeaderCell.Style.BackColor = SystemColors.Highlight
            Else
                m_selectedcols.Remove(found)
                column.HeaderCell.Style.BackColor = Color.Empty
            End If
        End Sub

        Private Sub Clear_SelectedCols()
            For Each c In m_selectedcols
                c.Column.HeaderCell.Style.BackColor = Color.Empty
            Next
            m_selectedcols.Clear()
        End Sub

        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            m_selectedcols.Clear()
            m_bookmark = 0
            MyBase.OnDataSourceChanged(e)
        End Sub

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If FilterBar Then Filterleiste()
            ' This stub uses a fixed colour, whereas C1TrueDBGrid takes the EvenRow and OddRow
            ' styles.
            If AlternatingRows Then AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End Sub

        ' A row asks for its style whenever it is painted, so the colours follow the filter.
        Protected Overrides Sub OnRowPrePaint(e As DataGridViewRowPrePaintEventArgs)
            If FetchRowStyles Then
                Dim args As New FetchRowStyleEventArgs With {.Row = e.RowIndex}
                RaiseEvent FetchRowStyle(Me, args)
                ' Only the fore and back colours of the event's style reach the row here, and a
                ' Font set in the handler is ignored; C1TrueDBGrid applies the whole row style.
                Rows(e.RowIndex).DefaultCellStyle.ForeColor = args.CellStyle.ForeColor
                Rows(e.RowIndex).DefaultCellStyle.BackColor = args.CellStyle.BackColor
            End If
            MyBase.OnRowPrePaint(e)
        End Sub

        ' One text box per column, in the lower half of its header.
        Private Sub Filterleiste()
            If m_filter.Select(Function(t) CStr(t.Tag)).SequenceEqual(MyBase.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name)) Then Exit Sub
            For Each t In m_filter
                Controls.Remove(t)
            Next
            m_filter.Clear()
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            ColumnHeadersHeight = 50
            ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            For Each c As DataGridViewColumn In MyBase.Columns
                Dim t As New TextBox With {.Tag = c.Name}
                AddHandler t.TextChanged, AddressOf Filtern
                Controls.Add(t)
                m_filter.Add(t)
            Next
            Filter_Lage()
        End Sub

        Private Sub Filter_Lage()
            For Each t In m_filter
                Dim r = GetCellDisplayRectangle(MyBase.Columns(CStr(t.Tag)).Index, -1, False)
                t.Visible = r.Width > 4
                t.SetBounds(r.X + 1, r.Bottom - 22, r.Width - 2, 20)
            Next
        End Sub

        ' Keeps the rows of the bound view whose values contain every text typed.
        Private Sub Filtern(sender As Object, e As EventArgs)
            Dim view = TryCast(CType(BindingContext(DataSource, DataMember), CurrencyManager).List, DataView)
            If view Is Nothing Then Exit Sub
            view.RowFilter = String.Join(" AND ", m_filter.Where(Function(t) t.Text <> "").Select(
                Function(t) "Convert([" & CStr(t.Tag) & "], 'System.String') LIKE '%" & Regex.Replace(t.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") & "%'"))
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Filter_Lage()
        End Sub

        ' Hiding or showing a column moves the columns beside it.
        Protected Overrides Sub OnColumnStateChanged(e As DataGridViewColumnStateChangedEventArgs)
            MyBase.OnColumnStateChanged(e)
            Filter_Lage()
        End Sub

        Protected Overrides Sub OnScroll(e As ScrollEventArgs)
            MyBase.OnScroll(e)
            Filter_Lage()
            If Not ScrollTips Then Exit Sub
            Dim args As New FetchScrollTipsEventArgs With {.ColIndex = Math.Max(FirstDisplayedScrollingColumnIndex, 0), .Row = Math.Max(FirstDisplayedScrollingRowIndex, 0)}
            args.ScrollBar = If(e.ScrollOrientation = ScrollOrientation.HorizontalScroll, ScrollBarEnum.Horizontal, ScrollBarEnum.Vertical)
            RaiseEvent FetchScrollTips(Me, args)
            ' Only TipStyle.ForeColor is used in this stub, and its back colour and font are
            ' dropped.
            m_tip.ForeColor = args.TipStyle.ForeColor
            m_tip.Show(args.ScrollTip, Me, PointToClient(Cursor.Position), 1000)
        End Sub

        ' The layout file holds one line per column: name, width, display position.
        Public Sub SaveLayout(filename As String)
            ' This stub writes its own semicolon text format, not the layout file of C1TrueDBGrid,
            ' so layouts saved by either one cannot be read by the other.
            IO.File.WriteAllLines(filename, MyBase.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name & ";" & c.Width & ";" & c.DisplayIndex))
        End Sub

        Public Sub LoadLayout(filename As String)
            For Each line In IO.File.ReadAllLines(filename)
                Dim f = line.Split(";"c)
                If Not MyBase.Columns.Contains(f(0)) Then Continue For
                MyBase.Columns(f(0)).Width = CInt(f(1))
                MyBase.Columns(f(0)).DisplayIndex = CInt(f(2))
            Next
        End Sub

        ' Writes the visible columns of the visible rows, each value between prefix and suffix.
        Public Sub ExportToDelimitedFile(filename As String, selector As RowSelectorEnum, delim As String, prefix As String, suffix As String, headers As Boolean, encoding As String)
            Dim cols = MyBase.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Using w As New IO.StreamWriter(filename, False, System.Text.Encoding.GetEncoding(encoding))
                If headers Then w.WriteLine(String.Join(delim, cols.Select(Function(c) prefix & c.HeaderText & suffix)))
                For Each r As DataGridViewRow In Rows
                    If Not r.Visible OrElse (selector = RowSelectorEnum.SelectedRows AndAlso Not r.Selected) Then Continue For
                    w.WriteLine(String.Join(delim, cols.Select(Function(c) prefix & Convert.ToString(r.Cells(c.Index).FormattedValue) & suffix)))
                Next
            End Using
        End Sub
    End Class

End Namespace
