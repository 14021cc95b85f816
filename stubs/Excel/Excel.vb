' Stand-in for Microsoft Excel's automation objects (CreateObject("Excel.Application")). Excel is a
' host program that can't be had here; this is a plain working replacement written from eDock's
' late-bound calls (frmSessionItems cmdExport_Click). It keeps the cell values and, once made
' visible, shows them in a plain window with a DataGridView. Mono's CreateObject finds the class by
' its ProgId in the program's folder.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly books As New List(Of Workbook)
        Private shown As Boolean

        Public Sub New()
            Workbooks = New Workbooks(books)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks

        ''' <summary>Window of the index-th (1-based) workbook.</summary>
        Public ReadOnly Property Windows(index As Integer) As Window
            Get
                Return books(index - 1).Window
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                If books.Count = 0 Then Return Nothing
                Return books(books.Count - 1).Window
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(value As Boolean)
                shown = value
                For Each b In books
                    b.Window.Display(value)
                Next
            End Set
        End Property

        ''' <summary>Kept only so the caller can set it; the stand-in asks nothing on quitting.</summary>
        Public Property DisplayAlerts As Boolean = True

        ''' <summary>Closes the workbooks' windows and drops the workbooks.</summary>
        Public Sub Quit()
            Visible = False
            books.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly books As List(Of Workbook)

        Friend Sub New(list As List(Of Workbook))
            books = list
        End Sub

        Public Function Add() As Workbook
            Dim b As New Workbook("Book" & (books.Count + 1))
            books.Add(b)
            Return b
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly sheets As New List(Of Worksheet)
        Friend ReadOnly Window As Window
        Friend ReadOnly Name As String

        Friend Sub New(bookName As String)
            Name = bookName
            sheets.Add(New Worksheet())
            Window = New Window(Me)
        End Sub

        Public ReadOnly Property Worksheets(index As Integer) As Worksheet
            Get
                Return sheets(index - 1)
            End Get
        End Property
    End Class

    ''' <summary>The cells of a sheet, keyed by (row, column), plus per-column widths.</summary>
    Public Class Worksheet
        Friend ReadOnly Values As New Dictionary(Of Point, Object)
        Friend ReadOnly Colors As New Dictionary(Of Point, Object)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        Friend ReadOnly AutoFitColumns As New HashSet(Of Integer)

        Public ReadOnly Property Cells(row As Integer, column As Integer) As Range
            Get
                Return New Range(Me, row, column, column)
            End Get
        End Property

        ''' <summary>A column number (1 = A) or a letter range such as "A:AZ".</summary>
        Public ReadOnly Property Columns(index As Object) As Range
            Get
                If TypeOf index Is String Then
                    Dim p() As String = CStr(index).Split(":"c)
                    Return New Range(Me, 0, ColumnNumber(p(0)), ColumnNumber(p(p.Length - 1)))
                End If
                Return New Range(Me, 0, CInt(index), CInt(index))
            End Get
        End Property

        Private Shared Function ColumnNumber(letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.Trim().ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function
    End Class

    ''' <summary>One cell (row > 0) or whole columns (row = 0) of a sheet.</summary>
    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly row, firstColumn, lastColumn As Integer

        Friend Sub New(ws As Worksheet, r As Integer, c1 As Integer, c2 As Integer)
            sheet = ws
            row = r
            firstColumn = c1
            lastColumn = c2
            ' A range over whole columns keeps its fill only for its first column at row 0, which
            ' the grid never shows, unlike Excel, which colours every cell of those columns.
            Interior = New Interior(ws, New Point(c1, r))
        End Sub

        Public ReadOnly Property Interior As Interior

        ''' <summary>
        ''' Only the cell at the first column of this row is read or written, unlike Excel, where
        ''' setting Value on a multi-cell range fills every cell of it.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                sheet.Values.TryGetValue(New Point(firstColumn, row), v)
                Return v
            End Get
            Set(v As Object)
                sheet.Values(New Point(firstColumn, row)) = v
            End Set
        End Property

        ''' <summary>Width in characters of the columns.</summary>
        Public Property ColumnWidth As Double
            Get
                Dim w As Double = 8.43
                sheet.Widths.TryGetValue(firstColumn, w)
                Return w
            End Get
            Set(w As Double)
                For c = firstColumn To lastColumn
                    sheet.Widths(c) = w
                    sheet.AutoFitColumns.Remove(c)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Excel sizes the columns once, to their content at the time of the call. This stub only
        ''' records the columns and sizes them whenever the window is shown. A later ColumnWidth set
        ''' drops the record.
        ''' </summary>
        Public Sub AutoFit()
            For c = firstColumn To lastColumn
                sheet.AutoFitColumns.Add(c)
            Next
        End Sub
    End Class

    ''' <summary>Fill of a cell; Color is an RGB() value.</summary>
    Public Class Interior
        Private ReadOnly sheet As Worksheet
        Private ReadOnly cell As Point

        Friend Sub New(ws As Worksheet, p As Point)
            sheet = ws
            cell = p
        End Sub

        Public Property Color As Object
            Get
                Dim c As Object = Nothing
                sheet.Colors.TryGetValue(cell, c)
                Return c
            End Get
            Set(value As Object)
                sheet.Colors(cell) = value
            End Set
        End Property
    End Class

    ''' <summary>The window of a workbook: a form with a grid of its first sheet's cells.</summary>
    Public Class Window
        Private ReadOnly book As Workbook
        Private form As Form

        Friend Sub New(b As Workbook)
            book = b
        End Sub

        ''' <summary>
        ''' WindowState is only stored here and never applied to the form, unlike Excel, which
        ''' minimizes or maximizes its window.
        ''' </summary>
        Public Property WindowState As Integer
        Public Property SplitColumn As Integer
        Public Property SplitRow As Integer
        Public Property FreezePanes As Boolean

        Friend Sub Display(visible As Boolean)
            If Not visible Then
                If form IsNot Nothing Then form.Hide()
                Exit Sub
            End If
            If form Is Nothing OrElse form.IsDisposed Then
                form = New Form With {.Text = book.Name & " - Excel", .Size = New Size(900, 600)}
                form.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False})
            End If
            Fill(CType(form.Controls(0), DataGridView), book.Worksheets(1))
            form.Show()
        End Sub

        Private Sub Fill(grid As DataGridView, ws As Worksheet)
            Dim rows As Integer = 0, cols As Integer = 0
            For Each p In ws.Values.Keys
                rows = Math.Max(rows, p.Y)
                cols = Math.Max(cols, p.X)
            Next
            grid.Rows.Clear()
            grid.Columns.Clear()
            For c = 1 To cols
                Dim name As String = If(c > 26, ChrW(64 + (c - 1) \ 26), "") & ChrW(65 + (c - 1) Mod 26)
                Dim col As DataGridViewColumn = grid.Columns(grid.Columns.Add(name, name))
                col.SortMode = DataGridViewColumnSortMode.NotSortable
                If ws.Widths.ContainsKey(c) Then col.Width = CInt(ws.Widths(c) * 7 + 5)
            Next
            If rows > 0 Then grid.Rows.Add(rows)
            For Each kv In ws.Values
                grid.Rows(kv.Key.Y - 1).Cells(kv.Key.X - 1).Value = kv.Value
            Next
            For Each kv In ws.Colors
                If kv.Key.Y > 0 AndAlso kv.Key.Y <= rows AndAlso kv.Key.X <= cols Then
                    grid.Rows(kv.Key.Y - 1).Cells(kv.Key.X - 1).Style.BackColor = ColorTranslator.FromOle(CInt(kv.Value))
                End If
            Next
            For r = 1 To rows
                grid.Rows(r - 1).HeaderCell.Value = CStr(r)
            Next
            For Each c In ws.AutoFitColumns
                If c <= cols Then grid.AutoResizeColumn(c - 1, DataGridViewAutoSizeColumnMode.AllCells)
            Next
            If FreezePanes AndAlso SplitRow > 0 AndAlso SplitRow <= rows Then grid.Rows(SplitRow - 1).Frozen = True
            If FreezePanes AndAlso SplitColumn > 0 AndAlso SplitColumn <= cols Then grid.Columns(SplitColumn - 1).Frozen = True
            grid.RowHeadersWidth = 60
        End Sub
    End Class

End Namespace
