' Stand-in for FarPoint.Win.Spread (no registry serves it): a sheet of text cells shown in a
' DataGridView, with only the members that Form1 and its designer call.
Imports System.ComponentModel

Namespace FarPoint.Win.Spread.Model

    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

End Namespace

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    Public Class CellClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Sub New(ByVal row As Integer, ByVal column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

    Public Class Column
        Public Property Label As String
        Public Property Width As Single = 60
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property Resizable As Boolean = True
    End Class

    Public Class ColumnCollection
        Private ReadOnly items As New List(Of Column)

        Public ReadOnly Property [Default] As New Column

        Public Function [Get](ByVal index As Integer) As Column
            While items.Count <= index
                items.Add(New Column)
            End While
            Return items(index)
        End Function
    End Class

    ' A cell of the column header: its value is the column's label.
    Public Class HeaderCell
        Private ReadOnly column As Column

        Friend Sub New(ByVal column As Column)
            Me.column = column
        End Sub

        Public Property Value As Object
            Get
                Return column.Label
            End Get
            Set(ByVal value As Object)
                column.Label = Convert.ToString(value)
            End Set
        End Property
    End Class

    Public Class HeaderCells
        Private ReadOnly columns As ColumnCollection

        Friend Sub New(ByVal columns As ColumnCollection)
            Me.columns = columns
        End Sub

        ''' <summary>
        ''' The row argument is ignored, so every header row reads and writes the column's one
        ''' label, unlike Spread, where each column-header row keeps its own cell values.
        ''' </summary>
        Public Function [Get](ByVal row As Integer, ByVal column As Integer) As HeaderCell
            Return New HeaderCell(columns.Get(column))
        End Function
    End Class

    Public Class ColumnHeader
        Public Property AutoSortIndex As Integer
        Public ReadOnly Property Cells As HeaderCells

        Friend Sub New(ByVal columns As ColumnCollection)
            Cells = New HeaderCells(columns)
        End Sub
    End Class

    Public Class RowHeader
        Public ReadOnly Property Columns As New ColumnCollection
    End Class

    Public Class SheetView
        Implements ISupportInitialize

        Private ReadOnly rows As New List(Of String())
        Private mColumnCount As Integer
        Friend Owner As FpSpread

        Public Property SheetName As String
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public ReadOnly Property Columns As New ColumnCollection
        Public ReadOnly Property ColumnHeader As ColumnHeader
        Public ReadOnly Property RowHeader As New RowHeader

        Public Sub New()
            ColumnHeader = New ColumnHeader(Columns)
        End Sub

        ' Empties the sheet.
        Public Sub Reset()
            rows.Clear()
            mColumnCount = 0
            Changed()
        End Sub

        Public Property ColumnCount As Integer
            Get
                Return mColumnCount
            End Get
            Set(ByVal value As Integer)
                mColumnCount = value
                Changed()
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return rows.Count
            End Get
            Set(ByVal value As Integer)
                While rows.Count < value
                    rows.Add(New String() {})
                End While
                rows.RemoveRange(value, rows.Count - value)
                Changed()
            End Set
        End Property

        Public Sub SetText(ByVal row As Integer, ByVal column As Integer, ByVal value As String)
            Dim cells As String() = rows(row)
            If cells.Length <= column Then
                Array.Resize(cells, column + 1)
                rows(row) = cells
            End If
            cells(column) = value
            Changed()
        End Sub

        Public Function GetText(ByVal row As Integer, ByVal column As Integer) As String
            Return CellText(rows(row), column)
        End Function

        ' Orders the rows by the text of one column, as the sheet shows it; empty cells go last.
        Public Sub AutoSortColumn(ByVal column As Integer)
            Dim sorted As List(Of String()) = rows.OrderBy(Function(r) CellText(r, column) = "") _
                .ThenBy(Function(r) CellText(r, column), StringComparer.CurrentCultureIgnoreCase).ToList()
            rows.Clear()
            rows.AddRange(sorted)
            Changed()
        End Sub

        Private Shared Function CellText(ByVal cells As String(), ByVal column As Integer) As String
            If column < cells.Length AndAlso cells(column) IsNot Nothing Then Return cells(column)
            Return ""
        End Function

        Private Sub Changed()
            If Owner IsNot Nothing Then Owner.ShowSheet()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub
    End Class

    Public Class SheetViewCollection
        Inherits ObjectModel.Collection(Of SheetView)

        Private ReadOnly owner As FpSpread

        Friend Sub New(ByVal owner As FpSpread)
            Me.owner = owner
        End Sub

        Public Sub AddRange(ByVal sheets As SheetView())
            For Each sheet As SheetView In sheets
                Add(sheet)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SheetView)
            item.Owner = owner
            MyBase.InsertItem(index, item)
            owner.ShowSheet()
        End Sub
    End Class

    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' The grid is read-only, so users cannot edit cells in this stub, unlike Spread, whose
        ''' cells are editable by default.
        ''' </summary>
        Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}

        Public ReadOnly Property Sheets As SheetViewCollection
        Public Event CellClick As EventHandler(Of CellClickEventArgs)

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
            Controls.Add(grid)
            AddHandler grid.CellValueNeeded, Sub(s, e) e.Value = ActiveSheet.GetText(e.RowIndex, e.ColumnIndex)
            ' Clicks on header cells raise nothing here, unlike Spread, whose CellClick also fires
            ' for the column and row headers and flags them in its event arguments.
            AddHandler grid.CellClick, Sub(s, e) If e.RowIndex >= 0 Then RaiseEvent CellClick(Me, New CellClickEventArgs(e.RowIndex, e.ColumnIndex))
        End Sub

        Public ReadOnly Property ActiveSheet As SheetView
            Get
                ' This is always the first sheet in this stub and has no setter; in Spread,
                ' ActiveSheet follows the active sheet index and can be assigned.
                Return Sheets(0)
            End Get
        End Property

        ' Shows the active sheet: its column labels and widths, and its rows.
        Friend Sub ShowSheet()
            Dim sheet As SheetView = ActiveSheet
            If grid.ColumnCount <> sheet.ColumnCount Then grid.ColumnCount = sheet.ColumnCount
            For c As Integer = 0 To sheet.ColumnCount - 1
                grid.Columns(c).HeaderText = sheet.Columns.Get(c).Label
                grid.Columns(c).Width = CInt(sheet.Columns.Get(c).Width)
            Next
            If grid.RowCount <> sheet.RowCount Then grid.RowCount = sheet.RowCount
            grid.Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowSheet()
        End Sub
    End Class

End Namespace
