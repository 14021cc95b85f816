Imports System.Data.SqlClient
Imports System.Reflection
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

    ' The first row of q_eDock_GetCheck as Check.Search sends it: [0] a status text or the item id, and [1].
    Private Function GetCheck(rollNo As String, itemId As String, jobId As String) As String()
        Dim c As New SqlCommand("EXEC q_eDock_GetCheck @RollNo, @ItemId, @JobID", Declarations.cn)
        c.Parameters.AddWithValue("@RollNo", rollNo)
        c.Parameters.AddWithValue("@ItemId", itemId)
        c.Parameters.AddWithValue("@JobID", jobId)
        Declarations.cn.Open()
        Try
            Using r = c.ExecuteReader()
                Assert.True(r.Read())
                Return {r(0).ToString.Trim, r(1).ToString.Trim}
            End Using
        Finally
            Declarations.cn.Close()
        End Try
    End Function

    ' The index of a physical job in the list SetUp fills (Fill_PhysicalJobs).
    Private Function JobIndex(f As frmMain, jobId As String) As Integer
        Dim i As Integer = Find_ComboValueField(f.cboChkPhysicalJob, jobId, 1)
        Assert.True(i > 0)
        Return i
    End Function

    ' An item found by roll number, edited and saved; found again by item id, it shows the edits.
    ' The same item kept in metric tons keeps its fractional net when saved from pounds.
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
            f.txtChkRollComments.Text = "Checked in by test"
            Check.Save(f, True)
            Assert.Equal("", f.txtChkItemId.Text)
            Assert.True(f.cmdChkSearch.Enabled)

            f.txtChkItemId.Text = "16001"
            Check.Search(f)
            Assert.Equal("R16-0001", f.txtChkRollNo.Text)
            Assert.Equal("B-16-09", f.txtChkLoc.Text)
            Assert.Equal("41", f.txtChkRollDiameter.Text)
            Assert.Equal("Checked in by test", f.txtChkRollComments.Text)
            Assert.Equal("1850", f.txtChkNet.Text)

            ' An item kept in metric tons ("M") shows its net in the scale unit, pounds, and is saved
            ' back in tons with its fraction: 1.5 MT stays 1.5, not a whole 2.
            Check.ClearClicked(f)
            Assert.Equal("LBS", GSCALEWTUOM)
            Rows("UPDATE Inventory SET WtUOM = 'M', NetWt = 1.5 WHERE LotNo = @LotNo", "@LotNo", "16001")
            f.txtChkRollNo.Text = "R16-0001"
            Check.Search(f)
            Assert.Equal("3307", f.txtChkNet.Text)
            Check.Save(f, True)
            Assert.Equal(1.5, CDbl(Rows("SELECT NetWt FROM Inventory WHERE LotNo = @LotNo", "@LotNo", "16001").Rows(0)(0)), 3)
        Finally
            If seed IsNot Nothing Then Restore(seed)
            Finish(f, oldSetting)
        End Try
    End Sub

    ' With physical job J16-0001 chosen, an item checked in is counted against the job, in the
    ' session typed, whose totals come back; chosen again for the loaded item, the job shows it counted.
    <Fact>
    Public Sub ItemCheckedInAPhysicalJobIsCountedAgainstItInTheSession()
        Dim oldSetting As String = Nothing, f As frmMain = Nothing
        Dim seed As DataRow = Nothing
        Try
            f = CheckTabMain(oldSetting)
            seed = Snapshot("16002")
            Dim job As Integer = JobIndex(f, "J16-0001")
            f.cboChkPhysicalJob.SelectedIndex = job
            Assert.Equal("AISLE-16", f.txtChkPJLoc.Text)
            Assert.Equal("0", HasCount("16002", "J16-0001"))

            f.txtSessionID.Text = "S16-T2"
            f.txtChkRollNo.Text = "R16-0002"
            Check.Search(f)
            Assert.Equal("16002", f.txtChkItemId.Text)
            Assert.False(f.ChkBoxIsChecked) ' not counted in an open job yet: the grey flag
            f.txtChkLoc.Text = "AISLE-16"
            Check.Save(f, True)
            Assert.Equal("1", HasCount("16002", "J16-0001"))
            Assert.Equal("S16-T2", f.txtSessionID.Text)
            Assert.Equal("1,725", f.txtSessionWeight.Text)
            Assert.Equal("1", f.txtSessionQuantity.Text)

            f.cboChkPhysicalJob.SelectedIndex = 0
            f.txtChkRollNo.Text = "R16-0002"
            Check.Search(f)
            Assert.Equal("AISLE-16", f.txtChkLoc.Text)
            f.cboChkPhysicalJob.SelectedIndex = job
            Assert.True(f.ChkBoxIsChecked)
        Finally
            If f IsNot Nothing Then Rows("DELETE FROM Inventory_PhysicalJobCount WHERE JobID = @JobID AND LotNo = @LotNo", "@JobID", "J16-0001", "@LotNo", "16002")
            If seed IsNot Nothing Then Restore(seed)
            Finish(f, oldSetting)
        End Try
    End Sub

    ' An unknown serial in a job may become a missing item (Search asks, then opens
    ' frmMissingItem in add mode). Saved as the dialog saves it, the serial is then found as a missing
    ' item of that job, opens in edit mode with its values, and is gone once deleted.
    <Fact>
    Public Sub MissingItemIsSavedOpenedForEditAndDeleted()
        Dim oldSetting As String = Nothing, f As frmMain = Nothing
        Try
            f = CheckTabMain(oldSetting)
            Assert.Equal({"No Results Found", "false"}, GetCheck("R16-9999", "", "J16-0001"))

            Dim add As New frmMissingItem("R16-9999", "false", "J16-0001", "S16-T3")
            Assert.Equal("Add Missing Item", add.Text)
            add.cboGrade.SelectedValue = "MIX"
            add.cboUnitType.SelectedIndex = Find_ComboValueField(add.cboUnitType, "BALE", 1)
            add.txtUnits.Text = "2"
            add.txtWeight.Text = "1,100"
            add.txtAttributes.Text = "No tag"
            add.txtLocation.Text = "AISLE-16"
            ' What the dialog's Save sends (it ends in a MsgBox, so it is not clicked here).
            Using com As New SqlCommand("q_eDock_SaveMissingItem", cn)
                com.CommandType = CommandType.StoredProcedure
                com.Parameters.AddWithValue("@SerialNo", add.txtSerialNo.Text)
                com.Parameters.AddWithValue("@GradeId", add.cboGrade.SelectedValue)
                com.Parameters.AddWithValue("@InvDesc", add.cboGrade.SelectedItem.Text)
                com.Parameters.AddWithValue("@UnitType", GetField(CStr(add.cboUnitType.SelectedValue), 1, vbTab))
                com.Parameters.AddWithValue("@Units", CnvStgNum(add.txtUnits.Text))
                com.Parameters.AddWithValue("@UserID", GUSERID)
                com.Parameters.AddWithValue("@WarehouseCPID", GetWarehouseCPID(GWAREHOUSENM))
                com.Parameters.AddWithValue("@JobID", "J16-0001")
                com.Parameters.AddWithValue("@SessionID", add.txtSessionID.Text)
                com.Parameters.AddWithValue("@Weight", CnvStgNum(add.txtWeight.Text))
                com.Parameters.AddWithValue("@Quantity", CnvStgNum(add.txtUnits.Text))
                com.Parameters.AddWithValue("@Attributes", add.txtAttributes.Text)
                com.Parameters.AddWithValue("@Location", add.txtLocation.Text)
                cn.Open()
                com.ExecuteNonQuery()
                cn.Close()
            End Using
            add.Dispose()

            Assert.Equal({"Exists in PJC", "true"}, GetCheck("R16-9999", "", "J16-0001"))
            Assert.Equal({"Exists in PJC", "false"}, GetCheck("R16-9999", "", ""))
            Dim edit As New frmMissingItem("R16-9999", "true", "J16-0001", "")
            Assert.Equal("Edit Item", edit.Text)
            Assert.Equal("MIX", edit.cboGrade.SelectedValue)
            Assert.Equal("BALE", GetField(CStr(edit.cboUnitType.SelectedValue), 1, vbTab))
            Assert.Equal("2", edit.txtUnits.Text)
            Assert.Equal("1100", edit.txtWeight.Text)
            Assert.Equal("No tag", edit.txtAttributes.Text)
            Assert.Equal("S16-T3", edit.txtSessionID.Text)
            Assert.Equal("AISLE-16", edit.txtLocation.Text)

            ' What the dialog's Delete link sends after its question.
            Using com As New SqlCommand("q_eDock_DeleteMissingItem", cn)
                com.CommandType = CommandType.StoredProcedure
                com.Parameters.AddWithValue("@SerialNo", edit.txtSerialNo.Text)
                cn.Open()
                com.ExecuteNonQuery()
                cn.Close()
            End Using
            edit.Dispose()
            Assert.Equal({"No Results Found", "false"}, GetCheck("R16-9999", "", "J16-0001"))
        Finally
            If f IsNot Nothing Then Rows("DELETE FROM Inventory_PhysicalJobMissing WHERE SerialNo = @SerialNo", "@SerialNo", "R16-9999")
            Finish(f, oldSetting)
        End Try
    End Sub

    ' A session id typed (txtSessionID's Leave) shows the session's totals; its items are
    ' listed, and exported to the Excel stand-in, whose window shows the headings and the rows.
    <Fact>
    Public Sub SessionItemsAreListedAndExportedToExcel()
        Dim oldSetting As String = Nothing, f As frmMain = Nothing
        Dim items As frmSessionItems = Nothing, book As System.Windows.Forms.Form = Nothing
        Try
            f = CheckTabMain(oldSetting)
            f.txtSessionID.Text = "S16-0001"
            GetType(frmMain).GetMethod("txtSessionID_Leave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.txtSessionID, EventArgs.Empty})
            Assert.Equal("3,350", f.txtSessionWeight.Text)
            Assert.Equal("3", f.txtSessionQuantity.Text)

            ' As cmdSessionItems builds it (it then shows it as a dialog).
            items = New frmSessionItems(f.txtSessionID.Text)
            Assert.Equal(2, items.ListView1.Items.Count)
            Assert.Equal("Item-Count  2", items.lblItemCount.Text)
            Assert.Equal("Total Weight  3350 LBS", items.lblWeight.Text)
            items.Show()
            items.cmdExport.PerformClick()
            System.Windows.Forms.Application.DoEvents()

            book = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Single(Function(x) x.Text.EndsWith(" - Excel"))
            Dim grid = CType(book.Controls(0), System.Windows.Forms.DataGridView)
            Assert.Equal(3, grid.Rows.Count)
            Assert.Equal("Item-ID", grid.Rows(0).Cells(0).Value)
            Assert.Equal("Specs", grid.Rows(0).Cells(7).Value)
            Assert.Equal("16003", grid.Rows(1).Cells(0).Value)
            Assert.Equal("R16-0003", grid.Rows(1).Cells(1).Value)
            Assert.Equal(2400.0, grid.Rows(1).Cells(4).Value)
            Assert.Equal(2.0, grid.Rows(1).Cells(5).Value)
            Assert.Equal("M16-0001", grid.Rows(2).Cells(1).Value)
            Assert.Equal("Mixed Paper", grid.Rows(2).Cells(3).Value)
            Assert.Equal(950.0, grid.Rows(2).Cells(4).Value)
        Finally
            If book IsNot Nothing Then book.Close()
            If items IsNot Nothing Then items.Close()
            Finish(f, oldSetting)
        End Try
    End Sub

    ' The status rows of q_eDock_GetCheck that Check.Search answers with a message (a MsgBox), and the
    ' count flag: an item checked with no job and the flag off is saved as not received.
    <Fact>
    Public Sub SearchStatusesAndTheCheckFlag()
        Dim oldSetting As String = Nothing, f As frmMain = Nothing
        Dim seed As DataRow = Nothing
        Try
            f = CheckTabMain(oldSetting)
            Assert.Equal("No Search Terms Entered", GetCheck("", "", "")(0))
            Assert.Equal("Different Results", GetCheck("R16-0001", "16002", "")(0))
            Assert.Equal("16001", GetCheck("R16-0001", "16001", "")(0))
            Assert.Equal({"No Results Found", "false"}, GetCheck("R16-9998", "", ""))
            Assert.Equal({"No Results Found", "false"}, GetCheck("", "16999", ""))
            Assert.Equal({"Exists in PJC", "true"}, GetCheck("M16-0001", "", "J16-0001"))

            seed = Snapshot("16001")
            f.txtChkRollNo.Text = "R16-0001"
            Check.Search(f)
            Assert.True(f.ChkBoxIsChecked)
            f.ChkBoxIsChecked = False ' what the flag button does when clicked with no job chosen
            Check.Save(f, True)
            Assert.False(CBool(Rows("SELECT IsReceived FROM Inventory WHERE LotNo = @LotNo", "@LotNo", "16001").Rows(0)(0)))
        Finally
            If seed IsNot Nothing Then Restore(seed)
            Finish(f, oldSetting)
        End Try
    End Sub
End Class
