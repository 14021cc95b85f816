' Loads the items of one session into a list view and can copy that list into a new Excel
' workbook. The constructor runs the stored procedure q_eDock_GetSessionList through the shared
' connection Declarations.cn and adds one eight-column row per result. While it reads, it counts
' the rows and totals column 4 for the two summary labels. The export handler reads only what the
' list view now shows and drives Excel through late-bound COM calls.
Imports System.Data.SqlClient

Public Class frmSessionItems

    Public Sub New(sID As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try

            Dim RdrLot As SqlDataReader
            Dim cmdLot As SqlCommand

            ' One buffer is reused for every row, and indices 0 to 7 are overwritten before each
            ' item is built.
            Dim lvData(1000) As String
            Dim Weight = CDec(0)
            Dim ItemCount = 0

            Dim sSQL = "EXEC q_eDock_GetSessionList @sID"

            cmdLot = New SqlCommand(sSQL, Declarations.cn)
            ' A Nothing id is sent as an empty string, so the parameter always carries a value.
            cmdLot.Parameters.AddWithValue("@sID", If(sID, String.Empty))
            ' The shared connection must be closed on entry, because opening an already open
            ' connection throws; it is closed again after reading or in the handler.
            Declarations.cn.Open()
            RdrLot = cmdLot.ExecuteReader

            ListView1.Items.Clear()
            While (RdrLot.Read = True)
                lvData(0) = RdrLot(0).ToString.Trim
                lvData(1) = RdrLot(1).ToString.Trim
                lvData(2) = RdrLot(2).ToString.Trim
                lvData(3) = RdrLot(3).ToString.Trim
                ' Columns 4 and 5 pass through PublicFunctions.CnvStgNum and are shown with group
                ' separators, so 12345 becomes "12,345".
                lvData(4) = Format(PublicFunctions.CnvStgNum(RdrLot(4).ToString.Trim), "#,##0")
                ' Each row's column 4 amount is added to the weight total that lblWeight shows.
                Weight += Format(PublicFunctions.CnvStgNum(RdrLot(4).ToString.Trim), "#,##0")
                lvData(5) = Format(PublicFunctions.CnvStgNum(RdrLot(5).ToString.Trim), "#,##0")
                lvData(6) = RdrLot(6).ToString.Trim
                lvData(7) = RdrLot(7).ToString.Trim

                ListView1.Items.Add(New ListViewItem(lvData))

                ItemCount = ItemCount + 1

            End While

            lblItemCount.Text = String.Format("Item-Count  {0}", ItemCount)
            lblWeight.Text = String.Format("Total Weight  {0} LBS", Weight)

            Declarations.cn.Close()

        Catch ex As Exception
            ' The error is reported, and the dialog still opens with the rows read so far while the
            ' labels keep their designer text.
            Declarations.cn.Close()
            MessageBox.Show(ex.Message, "Session Items", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cmdClose_Click_1(sender As Object, e As EventArgs)
        Me.Close()

    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Dim xlAppXL
        Dim xlBooksXL
        Dim xlShtXL
        Dim i As Integer
        Dim LastColumn As Integer
        Dim x As Integer
        Dim y As Integer

        Try

            ' An empty list exports nothing and never starts Excel.
            If Me.ListView1.Items.Count = 0 Then Exit Sub


            Cursor.Current = Cursors.WaitCursor

            ' If Excel cannot be created, control goes to the handler with xlAppXL still Nothing,
            ' so no Quit is attempted.
            xlAppXL = CreateObject("Excel.Application")
            xlAppXL.Application.Visible = False
            xlBooksXL = xlAppXL.Workbooks.Add
            xlAppXL.Windows(1).WindowState = 2

            ' Set the column headings and widths.
            LastColumn = 0
            ' Row 1 gets one shaded heading per list view column.
            For i = 0 To ListView1.Columns.Count - 1
                LastColumn = LastColumn + 1
                xlBooksXL.Worksheets(1).Cells(1, LastColumn).Value = ListView1.Columns(i).Text
                xlBooksXL.Worksheets(1).Cells(1, LastColumn).Interior.Color = RGB(255, 255, 153)
                xlBooksXL.Worksheets(1).Columns(LastColumn).ColumnWidth = 20
            Next

            ' Splitting below row 1 and freezing panes keeps the headings visible while scrolling.
            With xlAppXL.ActiveWindow
                .SplitColumn = 0
                .SplitRow = 1
            End With
            xlAppXL.ActiveWindow.FreezePanes = True

            ' Excel cells are 1-based and data starts under the headings, so item x, subitem y
            ' goes to cell (x+2, y+1); the first item's column 0 lands in A2.
            For x = 0 To ListView1.Items.Count - 1
                For y = 0 To (ListView1.Columns.Count - 1)
                    ' The two formatted numeric columns are written as numbers so Excel can
                    ' calculate with them; "12,345" parses to 12345.
                    If y = 4 Or y = 5 Then
                        Try
                            xlBooksXL.Worksheets(1).Cells(x + 2, y + 1).Value = Convert.ToDouble(ListView1.Items(x).SubItems(y).Text)
                        Catch ex As Exception
                            xlBooksXL.Worksheets(1).Cells(x + 2, y + 1).Value = ListView1.Items(x).SubItems(y).Text
                        End Try
                        xlBooksXL.Worksheets(1).Cells(x + 2, y + 1).Value = Convert.ToDouble(ListView1.Items(x).SubItems(y).Text)
                    Else
                        xlBooksXL.Worksheets(1).Cells(x + 2, y + 1).Value = ListView1.Items(x).SubItems(y).Text
                    End If
                Next
            Next
            ' AutoFit replaces the fixed width of 20 set with the headings.
            xlBooksXL.Worksheets(1).Columns("A:AZ").AutoFit


            ' Excel is shown only after it is filled and is left open for the user.
            xlAppXL.Application.Visible = True

            xlAppXL = Nothing
            xlBooksXL = Nothing
            xlShtXL = Nothing

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' On failure, alerts are turned off so that Quit closes the unsaved workbook without a
            ' prompt.
            If xlAppXL IsNot Nothing Then
                xlAppXL.DisplayAlerts = False
                xlAppXL.Quit()
            End If
            xlAppXL = Nothing
            xlBooksXL = Nothing
            xlShtXL = Nothing
        End Try
    End Sub


End Class
