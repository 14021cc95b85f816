Imports System.Data.SqlClient
Imports Xunit

' The Check tab against the stand-in's seed (schema/16_check.sql): rolls R16-0001 (item 16001) and
' R16-0002 (16002) and bale R16-0003 (16003) in WH01; open physical job J16-0001 at AISLE-16; count
' session S16-0001 holding the bale and missing item M16-0001. Rows a test changes are put back.
Public Class CheckTests

    ' A logged-on frmMain with Settings' Check tab switched on (the registry value is put back).
    Private Function CheckTabMain(ByRef oldSetting As String) As frmMain
        oldSetting = GetSetting("eDock", "Settings", "CheckTab", CStr(False))
        SaveSetting("eDock", "Settings", "CheckTab", CStr(True))
        Dim f As frmMain = TestSession.LoggedOnMain()
        Assert.True(f.chkCheckTab.Checked)
        Assert.True(GCHECKTAB)
        Return f
    End Function

    Private Sub Finish(f As frmMain, oldSetting As String)
        SaveSetting("eDock", "Settings", "CheckTab", oldSetting)
        If f IsNot Nothing Then f.Dispose()
    End Sub

    ' Runs SQL on a connection of its own (values as parameters: name, value, name, value...).
    Private Function Rows(sql As String, ParamArray nameValues() As Object) As DataTable
        Dim t As New DataTable
        Using c As New SqlConnection(Declarations.cn.ConnectionString)
            Dim cmd As New SqlCommand(sql, c)
            For k = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(k)), nameValues(k + 1))
            Next
            c.Open()
            t.Load(cmd.ExecuteReader())
        End Using
        Return t
    End Function

    ' An inventory row as it is now, and a way to write it back.
    Private Function Snapshot(lotNo As String) As DataRow
        Return Rows("SELECT * FROM Inventory WHERE LotNo = @LotNo", "@LotNo", lotNo).Rows(0)
    End Function

    Private Sub Restore(row As DataRow)
        Dim sets As New List(Of String), args As New List(Of Object)
        For Each col As DataColumn In row.Table.Columns
            sets.Add("[" & col.ColumnName & "] = @v" & col.Ordinal)
            args.Add("@v" & col.Ordinal) : args.Add(row(col))
        Next
        args.Add("@LotNo") : args.Add(row("LotNo"))
        Rows("UPDATE Inventory SET " & String.Join(", ", sets) & " WHERE LotNo = @LotNo", args.ToArray())
    End Sub

    ' Job 1: an item found by roll number, edited and saved; found again by item id, it shows the edits.
    <Fact>
    Public Sub ItemFoundByRollNoIsEditedSavedAndShownByItemId()
        Dim oldSetting As String = Nothing, f As frmMain = Nothing
        Dim seed As DataRow = Nothing
        Try
            f = CheckTabMain(oldSetting)
            seed = Snapshot("16001")
            f.txtChkRollNo.Text = "R16-0001"
            Check.Search(f)
            Assert.Equal("16001", f.txtChkItemId.Text)
            Assert.Equal("ONP", f.cboChkGrade.SelectedValue)
            Assert.Equal("Roll", f.txtChkMode.Text)
            Assert.Equal("A-16-01", f.txtChkLoc.Text)
            Assert.Equal("1850", f.txtChkNet.Text)
            Assert.Equal("1", f.txtChkUnits.Text)
            Assert.Equal("40", f.txtChkRollDiameter.Text)
            Assert.Equal("IN", f.cboChkRollDiameterUOM.Text)
            Assert.Equal("Seed roll one", f.txtChkComments.Text)
            Assert.False(f.cmdChkSearch.Enabled)
            Assert.True(f.cmdChkSave.Enabled)

            f.txtChkLoc.Text = "B-16-09"
            f.txtChkRollDiameter.Text = "41"
            f.txtChkComments.Text = "Checked in by test"
            Check.Save(f, True)
            Assert.Equal("", f.txtChkItemId.Text)
            Assert.True(f.cmdChkSearch.Enabled)

            f.txtChkItemId.Text = "16001"
            Check.Search(f)
            Assert.Equal("R16-0001", f.txtChkRollNo.Text)
            Assert.Equal("B-16-09", f.txtChkLoc.Text)
            Assert.Equal("41", f.txtChkRollDiameter.Text)
            Assert.Equal("Checked in by test", f.txtChkComments.Text)
            Assert.Equal("1850", f.txtChkNet.Text)
        Finally
            If seed IsNot Nothing Then Restore(seed)
            Finish(f, oldSetting)
        End Try
    End Sub
End Class
