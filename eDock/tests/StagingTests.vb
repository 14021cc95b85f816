Imports Xunit

' The Staging tab against the stand-in: supplier S17-TEST with purchase order PO17-050 (two grades),
' customer C17-TEST with sales order SO17-050 (lots L17-0051/2 reserved) of schema/17_staging.sql. Each test
' removes the worksheets it made and puts the lots back in stock.
Public Class StagingTests

    Private Shared Function Sql(text As String) As Object
        Using c As New SqlClient.SqlConnection(cn.ConnectionString)
            c.Open()
            Using cmd As New SqlClient.SqlCommand(text, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Sub PutBack()
        Sql("UPDATE Inventory SET PackingSlipNo = '' WHERE LotNo IN ('L17-0051', 'L17-0052')")
        Sql("DELETE FROM WksDetail WHERE BuySellNo IN (SELECT BuySellNo FROM BuySell WHERE CpID IN ('S17-TEST', 'C17-TEST'))")
        Sql("DELETE FROM BuySell WHERE CpID IN ('S17-TEST', 'C17-TEST')")
    End Sub

    Private Shared Function Made(account As String) As Integer
        Return CInt(Sql("SELECT COUNT(*) FROM BuySell WHERE CpID = '" & account & "'"))
    End Function

    ' The tab by its button (shown when Settings' "create worksheets" is on), then activity, account
    ' and order chosen as a user does: each choice runs frmMain's handler (accounts, locations, orders).
    Private Shared Sub Choose(f As frmMain, activity As String, account As String, order As String)
        GCREATEWKSTAB = True
        f.cmdStaging.Visible = True
        f.cmdStaging.PerformClick()
        Assert.True(f.pnlNewWks.Visible)
        f.cboActivity.SelectedIndex = Find_ComboItem(f.cboActivity, activity)
        f.cboWksAccount.SelectedValue = account
        Assert.Equal("MAIN", f.cboWksLocation.Text)
        If order <> "" Then f.cboOrderNo.SelectedIndex = Find_ComboItem(f.cboOrderNo, order)
    End Sub

    Private Shared Function Orders(f As frmMain) As String
        Return String.Join(",", f.cboOrderNo.Items.Select(Function(i) i.Text))
    End Function

    Private Shared Function InOpenList(f As frmMain, ticket As String) As Boolean
        f.OpenSearchDate = "" : f.OpenSearchTypeReceiving = True : f.OpenSearchTypeShipping = True
        f.OpenSearchStatusOpen = True
        General.Fill_OpenLoads(f)
        Return f.lvwOpen.Items.Any(Function(it) GetField(it.Tag, 1, vbTab) = ticket)
    End Function

    ' A shipping worksheet made from sales order SO17-050 by CREATE opens on the Shipping tab with
    ' the order and its two lots picked, and is in the Open Tickets list.
    <Fact>
    Public Sub ShippingWorksheetFromSalesOrderOpensWithItsLots()
        Dim f = TestSession.LoggedOnMain()
        Try
            PutBack()
            Choose(f, "SHIPPING", "C17-TEST", "")
            Assert.Equal("SO17-050", Orders(f))
            f.cboOrderNo.SelectedIndex = 0
            f.cmdCreateWks.PerformClick()

            Dim ticket = f.ShipID
            Assert.False(String.IsNullOrEmpty(ticket))
            Assert.Equal("NEW", f.cmdCreateWks.Text)
            Assert.Equal(ticket, f.lblShipLoad.Text)
            Assert.Equal("Staging Test Customer 17", f.lblShipCustomer.Text)
            Assert.Equal("SO17-050", f.lblShipOrder.Text)
            Assert.Equal({"L17-0051", "L17-0052"}, f.lvwShipItems.Items.Select(Function(li) GetField(li.Tag, 1, vbTab)).ToArray())
            Assert.Equal(ticket, Sql("SELECT PackingSlipNo FROM Inventory WHERE LotNo = 'L17-0052'"))
            Assert.Equal("WH01", Sql("SELECT WarehouseID FROM BuySell WHERE BuySellNo = '" & ticket & "'"))
            Assert.True(InOpenList(f, ticket))
        Finally
            PutBack()
            GCREATEWKSTAB = CBool(GetSetting("eDock", "Settings", "CreateWks", "False"))
            f.Dispose()
        End Try
    End Sub

    ' A receiving worksheet made from purchase order PO17-050 by CREATE opens on the Receiving tab with
    ' the order and its two grades (contract line and price), and is in the Open Tickets list.
    <Fact>
    Public Sub ReceivingWorksheetFromPurchaseOrderOpensWithItsLines()
        Dim f = TestSession.LoggedOnMain()
        Try
            PutBack()
            Choose(f, "RECEIVING", "S17-TEST", "")
            Assert.Equal(",PO17-050", Orders(f))           ' a blank entry first: receiving may have no order
            f.cboOrderNo.SelectedIndex = 1
            f.cmdCreateWks.PerformClick()

            Dim ticket = f.ID
            Assert.False(String.IsNullOrEmpty(ticket))
            Assert.Equal("NEW", f.cmdCreateWks.Text)
            Assert.Equal(ticket, f.lblLoadNo.Text)
            Assert.Equal("Staging Test Supplier 17", f.txtSupplier.Text)
            Assert.Equal("PO17-050", f.txtOrderNo.Text)
            Assert.Equal({"OCC", "ONP"}, f.lvwItems.Items.Select(Function(li) GetField(li.Tag, 3, vbTab)).ToArray())
            Assert.Equal("PO17-050/1751/90;PO17-050/1752/55", Sql("SELECT GROUP_CONCAT(CONCAT_WS('/', PPO, PPO_ID, CAST(PPrice AS INT)) ORDER BY DetailID SEPARATOR ';') FROM WksDetail WHERE BuySellNo = '" & ticket & "'"))
            Assert.Equal("MAIN|WH01", Sql("SELECT CONCAT_WS('|', CpLocation, WarehouseID) FROM BuySell WHERE BuySellNo = '" & ticket & "'"))
            Assert.True(InOpenList(f, ticket))
        Finally
            PutBack()
            GCREATEWKSTAB = CBool(GetSetting("eDock", "Settings", "CreateWks", "False"))
            f.Dispose()
        End Try
    End Sub

    ' Nothing is made without an account or location (Save's check), nor a shipping worksheet with no
    ' order chosen (CREATE asks for one); receiving may go without an order (the blank entry): an
    ' empty worksheet.
    <Fact>
    Public Sub NoOrderChosenMakesNoShippingWorksheet()
        Dim f = TestSession.LoggedOnMain()
        Try
            PutBack()
            Choose(f, "SHIPPING", "C17-TEST", "")
            Assert.Equal(-1, f.cboOrderNo.SelectedIndex)
            Assert.True(String.IsNullOrEmpty(Staging.Save(f)))
            Assert.Equal(0, Made("C17-TEST"))
            Assert.Equal("", Sql("SELECT PackingSlipNo FROM Inventory WHERE LotNo = 'L17-0051'"))

            f.cboWksLocation.SelectedIndex = -1
            f.cboOrderNo.SelectedIndex = 0
            Assert.Null(Staging.Save(f))
            Assert.Equal(0, Made("C17-TEST"))

            Choose(f, "RECEIVING", "S17-TEST", "")
            f.cboOrderNo.SelectedIndex = 0
            Dim ticket = CStr(Staging.Save(f))
            Assert.Equal("|0", Sql("SELECT CONCAT(OrderNo, '|', (SELECT COUNT(*) FROM WksDetail d WHERE d.BuySellNo = b.BuySellNo)) FROM BuySell b WHERE BuySellNo = '" & ticket & "'"))
        Finally
            PutBack()
            GCREATEWKSTAB = CBool(GetSetting("eDock", "Settings", "CreateWks", "False"))
            f.Dispose()
        End Try
    End Sub
End Class
