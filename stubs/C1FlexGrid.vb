' Stand-in for ComponentOne C1.Win.C1FlexGrid: the C1FlexGrid control and the types DALVIREN uses
' with it, built on the framework's DataGridView. Grid row 0 is the fixed header row (shown as the
' DataGridView column headers, holding the captions); grid row r is DataGridView row r - 1. Columns
' map one to one; the first Cols.Fixed columns are row headers (frozen, not editable).
Imports System.IO

Namespace C1.Win.C1FlexGrid

    Public Enum AllowDraggingEnum
        None
    End Enum

    Public Enum AllowSortingEnum
        None
    End Enum

    Public Enum SelectionModeEnum
        [Default]
        RowRange
    End Enum

    Public Enum DrawModeEnum
        Normal
        OwnerDraw
    End Enum

    <Flags()> Public Enum ScrollFlags
        None = 0
        AlwaysVisible = 1
    End Enum

    Public Enum FileFormatEnum
        TextTab
        TextCustom
    End Enum

    <Flags()> Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer, Col As Integer
        Public Cancel As Boolean
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            MyBase.New(row, col)
        End Sub
    End Class

    ''' <summary>
    ''' This class carries no data. C1's RangeEventArgs gives the old and new visible ranges to
    ''' AfterScroll handlers.
    ''' </summary>
    Public Class RangeEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Here a handler can only change Text. C1's event also gives the Graphics, cell bounds and
    ''' style, so a handler can paint the cell itself.
    ''' </summary>
    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer, Col As Integer
        Public Text As String
        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal text As String)
            Me.Row = row : Me.Col = col : Me.Text = text
        End Sub
    End Class

    ''' <summary>
    ''' Only BackColor exists in this stub. C1's CellStyle also holds font, fore color, alignment,
    ''' format and more.
    ''' </summary>
    Public Class CellStyle
        Public Property BackColor As Color
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)
        Public Function Add(ByVal name As String) As CellStyle
            If Not _styles.ContainsKey(name) Then _styles(name) = New CellStyle
            Return _styles(name)
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
            Get
                Return _styles(name)
            End Get
        End Property
    End Class

    Public Class CellRange
        Private ReadOnly _g As C1FlexGrid, _r1, _c1, _r2, _c2 As Integer
        Private _style As CellStyle
        Friend Sub New(ByVal g As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            _g = g : _r1 = r1 : _c1 = c1 : _r2 = r2 : _c2 = c2
        End Sub
        Public Property Style As CellStyle
            Get
                Return _style
            End Get
            Set(ByVal value As CellStyle)
                ' The stub copies BackColor into each cell once and skips row 0. In C1 the range
                ' keeps a reference to the style, so later changes to that CellStyle still reach
                ' the cells.
                _style = value
                For r As Integer = Math.Max(_r1, 1) To _r2
                    For c As Integer = _c1 To _c2
                        _g.Cell(r, c).Style.BackColor = value.BackColor
                    Next
                Next
            End Set
        End Property
    End Class

    Public Class Row
        Private ReadOnly _g As C1FlexGrid, _i As Integer
        Friend Sub New(ByVal g As C1FlexGrid, ByVal i As Integer)
            _g = g : _i = i
        End Sub
        ' The caption is the text of the row's first (fixed) column.
        Public Property Caption As String
            Get
                Return Convert.ToString(_g(_i, 0))
            End Get
            Set(ByVal value As String)
                _g(_i, 0) = value
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly _g As C1FlexGrid
        Friend Sub New(ByVal g As C1FlexGrid)
            _g = g
        End Sub
        ' Count includes the fixed header row.
        Public Property Count As Integer
            Get
                Return _g.DgvRows.Count + 1
            End Get
            Set(ByVal value As Integer)
                _g.RowCount = Math.Max(value - 1, 0)
            End Set
        End Property
        ''' <summary>
        ''' This is fixed at 1 and cannot be set in the stub. C1 lets Rows.Fixed be set to any
        ''' number of header rows.
        ''' </summary>
        Public ReadOnly Property Fixed As Integer
            Get
                Return 1
            End Get
        End Property
        Public Property DefaultSize As Integer
            Get
                Return _g.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                _g.RowTemplate.Height = value
            End Set
        End Property
        Public Function Add() As Row
            Return New Row(_g, _g.DgvRows.Add() + 1)
        End Function
        Public Sub Insert(ByVal index As Integer)
            _g.DgvRows.Insert(index - 1, 1)
        End Sub
        Public Sub Remove(ByVal index As Integer)
            _g.DgvRows.RemoveAt(index - 1)
        End Sub
        Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
            For i As Integer = 1 To count
                _g.DgvRows.RemoveAt(index - 1)
            Next
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return New Row(_g, index)
            End Get
        End Property
    End Class

    Public Class Column
        Inherits DataGridViewTextBoxColumn
        Public Sub New()
            CellTemplate = New FlexCell
            SortMode = DataGridViewColumnSortMode.NotSortable
        End Sub
        Public Property Caption As String
            Get
                Return HeaderText
            End Get
            Set(ByVal value As String)
                HeaderText = value
            End Set
        End Property
        ' "|A|B|C": editing a cell of the column offers A, B and C.
        Public Property ComboList As String = ""
    End Class

    Public Class ColumnCollection
        Private ReadOnly _g As C1FlexGrid
        Private _fixed As Integer = 1
        Friend Sub New(ByVal g As C1FlexGrid)
            _g = g
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _g.ColumnCount
            End Get
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(ByVal value As Integer)
                ' Columns below the new count are frozen and greyed. Raising or lowering Fixed
                ' later never unfreezes a column. In C1, columns that drop out of the fixed range
                ' become normal scrollable columns again.
                _fixed = value
                For Each c As DataGridViewColumn In _g.Columns
                    If c.Index < value Then
                        c.Frozen = True
                        c.DefaultCellStyle.BackColor = SystemColors.Control
                    End If
                Next
            End Set
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return DirectCast(_g.Columns(index), Column)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Return DirectCast(_g.Columns(name), Column)
            End Get
        End Property
    End Class

    ' Text cell whose editor is an editable combo box when its column has a ComboList.
    Friend Class FlexCell
        Inherits DataGridViewTextBoxCell
        Private ReadOnly Property List As String
            Get
                Dim c As Column = TryCast(OwningColumn, Column)
                Return If(c Is Nothing, "", c.ComboList)
            End Get
        End Property
        Public Overrides ReadOnly Property EditType As Type
            Get
                ' Any non-empty list gives an editable combo box. In C1, "A|B|C" without a leading
                ' "|" gives a drop-down list that accepts only its items, and only "|A|B|C" is
                ' editable.
                If List <> "" Then Return GetType(ComboEditor)
                Return MyBase.EditType
            End Get
        End Property
        ' Mono's text cell would swap in its own text box here, so on Mono the combo box that the
        ' grid created from EditType is set up without the base call.
        Private Shared ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            Dim cb As ComboEditor = TryCast(DataGridView.EditingControl, ComboEditor)
            If cb Is Nothing OrElse Not OnMono Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            If cb IsNot Nothing Then
                cb.EditingControlDataGridView = DataGridView
                cb.ApplyCellStyleToEditingControl(dataGridViewCellStyle)
                cb.Items.Clear()
                For Each s As String In List.Split("|"c)
                    If s <> "" Then cb.Items.Add(s)
                Next
                cb.Text = Convert.ToString(initialFormattedValue)
            End If
        End Sub
        ' Space on a combo cell is left to the KeyDown handler (it steps through the list).
        Public Overrides Function KeyEntersEditMode(ByVal e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.Space AndAlso List <> "" Then Return False
            Return MyBase.KeyEntersEditMode(e)
        End Function
    End Class

    Friend Class ComboEditor
        Inherits ComboBox
        Implements IDataGridViewEditingControl
        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = Convert.ToString(value)
            End Set
        End Property
        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.Default
            End Get
        End Property
        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property
        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = dataGridViewCellStyle.Font
        End Sub
        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End
                    Return True
                Case Keys.Up, Keys.Down
                    Return DroppedDown
            End Select
            Return Not dataGridViewWantsInputKey
        End Function
        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Text
        End Function
        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then Me.SelectAll()
        End Sub
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            EditingControlValueChanged = True
            If EditingControlDataGridView IsNot Nothing Then EditingControlDataGridView.NotifyCurrentCellDirty(True)
        End Sub
    End Class

    Public Class C1FlexGrid
        Inherits DataGridView

        Public Event RowColChange(ByVal sender As Object, ByVal e As EventArgs)
        Public Event BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        ' Raised by C1 when the user adds a row through the new-row line, which this grid does not offer.
        Public Event AfterAddRow(ByVal sender As Object, ByVal e As RowColEventArgs)
        Public Event ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
        Public Event AfterScroll(ByVal sender As Object, ByVal e As RangeEventArgs)
        Public Event OwnerDrawCell(ByVal sender As Object, ByVal e As OwnerDrawCellEventArgs)

        Private ReadOnly _rows As RowCollection, _cols As ColumnCollection
        Private ReadOnly _styles As New CellStyleCollection
        Private _columnInfo As String = "", _selectionMode As SelectionModeEnum
        Private _dataSource As Object, _extendLastCol As Boolean
        Private _editing As Boolean, _oldValue As Object, _pending As Object, _hasPending As Boolean

        Public Property AllowEditing As Boolean = True
        ''' <summary>
        ''' The stub stores AllowDragging, AllowSorting, ScrollOptions and StyleInfo but never reads
        ''' them, so they change nothing. In C1 these properties control column dragging,
        ''' header-click sorting, scroll bars and style definitions.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property DrawMode As DrawModeEnum
        Public Property ScrollOptions As ScrollFlags
        Public Property StyleInfo As String
        Public Property AutoResize As Boolean
        Public Property ClipSeparators As String = vbTab & vbCr

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            RowHeadersVisible = False
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
        End Sub

        Friend ReadOnly Property DgvRows As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        Friend Function Cell(ByVal row As Long, ByVal col As Integer) As DataGridViewCell
            Return MyBase.Rows(CInt(row) - 1).Cells(col)
        End Function

        Public Shadows ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _cols
            End Get
        End Property

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property

        ' Row 0 gives the column captions; an empty cell (or one set to "") gives Nothing. Rows come as Long or Integer.
        Default Public Shadows Property Item(ByVal row As Long, ByVal col As Integer) As Object
            Get
                If row = 0 Then Return _cols(col).Caption
                Dim v As Object = Cell(row, col).Value
                Return If(IsDBNull(v), Nothing, v)
            End Get
            Set(ByVal value As Object)
                If row = 0 Then _cols(col).Caption = Convert.ToString(value) Else Cell(row, col).Value = If(TypeOf value Is String AndAlso value = "", Nothing, value)
            End Set
        End Property

        Default Public Shadows Property Item(ByVal row As Long, ByVal colName As String) As Object
            Get
                Return Me(row, _cols(colName).Index)
            End Get
            Set(ByVal value As Object)
                Me(row, _cols(colName).Index) = value
            End Set
        End Property

        Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
            Return New CellRange(Me, r1, c1, r2, c2)
        End Function

        ' Setting Row moves the cursor to that row (same column when it can), selecting it and
        ' raising RowColChange.
        Public Property Row As Integer
            Get
                Return If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex + 1)
            End Get
            Set(ByVal value As Integer)
                If value < 1 Then CurrentCell = Nothing : Return
                Dim c As Integer = Col
                If c < _cols.Fixed OrElse Not Columns(c).Visible Then
                    c = -1
                    For i As Integer = ColumnCount - 1 To 0 Step -1
                        If Columns(i).Visible AndAlso (i >= _cols.Fixed OrElse c = -1) Then c = i
                    Next
                End If
                CurrentCell = Cell(value, c)
            End Set
        End Property

        ''' <summary>
        ''' Col, and RowSel below, are read-only here. In C1 both can be set to move the cursor or
        ''' extend the selection.
        ''' </summary>
        Public ReadOnly Property Col As Integer
            Get
                Return If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex)
            End Get
        End Property

        ' The end of the selected row range that is not Row.
        Public ReadOnly Property RowSel As Integer
            Get
                Dim r As Integer = Row, lo As Integer = r, hi As Integer = r
                For Each x As DataGridViewRow In SelectedRows
                    lo = Math.Min(lo, x.Index + 1) : hi = Math.Max(hi, x.Index + 1)
                Next
                Return If(r = lo, hi, lo)
            End Get
        End Property

        Public Property TopRow As Integer
            Get
                Return FirstDisplayedScrollingRowIndex + 1
            End Get
            Set(ByVal value As Integer)
                If value >= 1 AndAlso value < _rows.Count AndAlso value - 1 <> FirstDisplayedScrollingRowIndex Then
                    FirstDisplayedScrollingRowIndex = value - 1
                End If
            End Set
        End Property

        ' The active editor while a cell is being edited, else Nothing.
        Public ReadOnly Property Editor As Control
            Get
                Return EditingControl
            End Get
        End Property

        Public Shadows Property SelectionMode As SelectionModeEnum
            Get
                Return _selectionMode
            End Get
            Set(ByVal value As SelectionModeEnum)
                _selectionMode = value
                MyBase.SelectionMode = If(value = SelectionModeEnum.RowRange, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        Public Property ExtendLastCol As Boolean
            Get
                Return _extendLastCol
            End Get
            Set(ByVal value As Boolean)
                ' The last column is widened only when this property is set and after
                ' AutoSizeCols. It is not widened on later resizes, whereas C1 keeps the last
                ' column filling the grid.
                _extendLastCol = value
                If value Then ExtendLast()
            End Set
        End Property

        ' Format (agreed with the .resx files): TAB-separated entries, an optional first "Fixed:<n>",
        ' then "<index>{Key:Value;...}" with keys Name, Caption, ComboList (quoted strings), Visible, Width.
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(ByVal value As String)
                _columnInfo = value
                Columns.Clear()
                Dim fixedCols As Integer = 1
                Dim entries As New List(Of KeyValuePair(Of Integer, String))
                For Each s As String In value.Split(ControlChars.Tab)
                    s = s.Trim()
                    Dim open As Integer = s.IndexOf("{"c)
                    If s.StartsWith("Fixed:") Then
                        fixedCols = CInt(s.Substring(6))
                    ElseIf open > 0 Then
                        entries.Add(New KeyValuePair(Of Integer, String)(CInt(s.Substring(0, open)), s.Substring(open + 1, s.LastIndexOf("}"c) - open - 1)))
                        While ColumnCount <= entries(entries.Count - 1).Key
                            Columns.Add(New Column)
                        End While
                    End If
                Next
                For Each en As KeyValuePair(Of Integer, String) In entries
                    Dim col As Column = _cols(en.Key)
                    Dim quoted As Boolean = False, start As Integer = 0
                    For i As Integer = 0 To en.Value.Length
                        If i < en.Value.Length AndAlso en.Value(i) = """"c Then quoted = Not quoted
                        If i = en.Value.Length OrElse (en.Value(i) = ";"c AndAlso Not quoted) Then
                            Dim kv As String = en.Value.Substring(start, i - start)
                            start = i + 1
                            Dim colon As Integer = kv.IndexOf(":"c)
                            If colon < 0 Then Continue For
                            Dim v As String = kv.Substring(colon + 1).Trim()
                            If v.StartsWith("""") Then v = v.Substring(1, v.Length - 2)
                            Select Case kv.Substring(0, colon).Trim()
                                Case "Name" : col.Name = v
                                Case "Caption" : col.Caption = v
                                Case "ComboList" : col.ComboList = v
                                Case "Visible" : col.Visible = CBool(v)
                                Case "Width" : col.Width = CInt(v)
                            End Select
                        End If
                    Next
                Next
                _cols.Fixed = fixedCols
            End Set
        End Property

        ' A DataTable: the grid takes its columns (after the fixed ones) and its rows.
        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                ' The DataTable's values are copied into cells once. Later edits in the grid do
                ' not reach the table, and changes to the table do not reach the grid. C1 binds
                ' live to its data source.
                _dataSource = value
                MyBase.Rows.Clear()
                While ColumnCount > _cols.Fixed
                    Columns.RemoveAt(ColumnCount - 1)
                End While
                Dim t As DataTable = TryCast(value, DataTable)
                If t Is Nothing Then Return
                For Each dc As DataColumn In t.Columns
                    Dim c As New Column
                    c.Name = dc.ColumnName
                    c.Caption = dc.Caption
                    Columns.Add(c)
                Next
                For Each dr As DataRow In t.Rows
                    Dim r As Integer = MyBase.Rows.Add() + 1
                    For k As Integer = 0 To t.Columns.Count - 1
                        Me(r, _cols.Fixed + k) = dr(k)
                    Next
                Next
                If AutoResize Then AutoSizeCols(_cols.Fixed, ColumnCount - 1, 0)
            End Set
        End Property

        Public Sub AutoSizeCols(ByVal col1 As Integer, ByVal col2 As Integer, ByVal extraSpace As Integer)
            For c As Integer = col1 To col2
                AutoResizeColumn(c, DataGridViewAutoSizeColumnMode.AllCells)
                Columns(c).Width += extraSpace
            Next
            If _extendLastCol Then ExtendLast()
        End Sub

        Private Sub ExtendLast()
            Dim last As DataGridViewColumn = Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None)
            If last Is Nothing Then Return
            Dim spare As Integer = ClientSize.Width - Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - 2
            If spare > 0 Then last.Width += spare
        End Sub

        ' Tab-separated text (TextCustom: separated by the first of ClipSeparators), one line per row;
        ' IncludeFixedCells adds the caption row and fixed columns.
        Public Sub SaveGrid(ByVal fileName As String, ByVal format As FileFormatEnum, ByVal flags As FileFlags)
            Dim fixedToo As Boolean = (flags And FileFlags.IncludeFixedCells) <> 0
            Dim c0 As Integer = If(fixedToo, 0, _cols.Fixed)
            Dim sb As New System.Text.StringBuilder
            For r As Integer = If(fixedToo, 0, 1) To _rows.Count - 1
                Dim cells(ColumnCount - c0 - 1) As String
                For c As Integer = c0 To ColumnCount - 1
                    cells(c - c0) = Convert.ToString(Me(r, c))
                Next
                sb.Append(String.Join(If(format = FileFormatEnum.TextCustom, ClipSeparators(0), vbTab), cells)).Append(vbCrLf)
            Next
            File.WriteAllText(fileName, sb.ToString())
        End Sub

        Public Sub LoadGrid(ByVal fileName As String, ByVal format As FileFormatEnum, ByVal flags As FileFlags)
            Dim fixedToo As Boolean = (flags And FileFlags.IncludeFixedCells) <> 0
            Dim c0 As Integer = If(fixedToo, 0, _cols.Fixed), r0 As Integer = If(fixedToo, 0, 1)
            Dim lines() As String = File.ReadAllLines(fileName)
            MyBase.Rows.Clear()
            For Each line As String In lines
                ' Lines are always split on tabs, even for TextCustom. Both SaveGrid and C1 use
                ' the first character of ClipSeparators for that format.
                While ColumnCount < c0 + line.Split(ControlChars.Tab).Length
                    Columns.Add(New Column)
                End While
            Next
            _rows.Count = lines.Length + r0
            For r As Integer = 0 To lines.Length - 1
                Dim cells() As String = lines(r).Split(ControlChars.Tab)
                For c As Integer = 0 To cells.Length - 1
                    Me(r + r0, c + c0) = If(cells(c) = "", Nothing, cells(c))
                Next
            Next
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnScroll(ByVal e As ScrollEventArgs)
            MyBase.OnScroll(e)
            RaiseEvent AfterScroll(Me, New RangeEventArgs)
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            If Not AllowEditing OrElse e.ColumnIndex < _cols.Fixed Then
                e.Cancel = True
            Else
                Dim a As New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex)
                RaiseEvent BeforeEdit(Me, a)
                e.Cancel = a.Cancel
            End If
            MyBase.OnCellBeginEdit(e)
            _editing = Not e.Cancel
            _oldValue = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        End Sub

        ' ValidateEdit sees the typed text in Editor.Text and may change it; what it leaves there is
        ' stored when the edit ends, or the old value when it sets Cancel.
        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            If _editing AndAlso EditingControl IsNot Nothing Then
                Dim a As New ValidateEditEventArgs(e.RowIndex + 1, e.ColumnIndex)
                RaiseEvent ValidateEdit(Me, a)
                ' When Cancel is set, the stub ends the edit and restores the old value. In C1,
                ' Cancel in ValidateEdit keeps the editor open on the typed text.
                _pending = If(a.Cancel, _oldValue, If(EditingControl.Text = "", Nothing, EditingControl.Text))
                _hasPending = True
            End If
            MyBase.OnCellValidating(e)
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            _editing = False
            If _hasPending Then
                _hasPending = False
                MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _pending
            End If
            MyBase.OnCellEndEdit(e)
        End Sub

        ' With DrawMode OwnerDraw, OwnerDrawCell may replace the text shown in a cell.
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            ' Only the displayed text can be replaced. Nothing is painted through the event, and
            ' the cell being edited is skipped so the editor shows the stored value.
            If DrawMode = DrawModeEnum.OwnerDraw AndAlso e.RowIndex >= 0 AndAlso Not (_editing AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = e.RowIndex AndAlso CurrentCell.ColumnIndex = e.ColumnIndex) Then
                Dim text As String = Convert.ToString(e.Value)
                Dim a As New OwnerDrawCellEventArgs(e.RowIndex + 1, e.ColumnIndex, text)
                RaiseEvent OwnerDrawCell(Me, a)
                If a.Text <> text Then
                    e.Value = a.Text
                    e.FormattingApplied = True
                End If
            End If
            MyBase.OnCellFormatting(e)
        End Sub
    End Class

End Namespace
