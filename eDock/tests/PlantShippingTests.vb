Imports System.Data.SqlClient
Imports Xunit

' Plant shipping in bulk mode, against the stand-in with the seed of
' stubs/SqlServer/schema/15_plant_shipping.sql: sales order S15-0001 (release 1 = shipment 1501 with
' two lines and carrier CARR01), S15-0002 on hold, release 3 on the closed shipment 1503. A test that
' saves works on a release of its own (T15), which it adds and takes away again.
Public Class PlantShippingTests
    Private Const TestRel As String = "T15"

    ' frmMain logged on in bulk mode, as frmSetRecyclingMode leaves the registry.
    Private Shared Function BulkMain() As frmMain
        SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "1")
        Dim f = TestSession.LoggedOnMain()
        Assert.True(GEDOCKRECYCLINGMODE)
        Return f
    End Function

    Private Shared Sub Exec(sql As String)
        If cn.State <> ConnectionState.Open Then cn.Open()
        Call New SqlCommand(sql, cn).ExecuteNonQuery()
        cn.Close()
    End Sub

    Private Shared Function Scalar(sql As String) As Object
        If cn.State <> ConnectionState.Open Then cn.Open()
        Dim v = New SqlCommand(sql, cn).ExecuteScalar()
        cn.Close()
        Return v
    End Function

    ' A registry setting as it was: its old value, or none when it had none.
    Private Const Absent As String = "(absent)"
    Private Shared Sub Restore(section As String, key As String, old As String)
        If old <> Absent Then
            SaveSetting("eDock", section, key, old)
        ElseIf GetSetting("eDock", section, key, Absent) <> Absent Then
            DeleteSetting("eDock", section, key)
        End If
    End Sub

    Private Shared Sub PutBack(oldMode As String, oldGlobal As Boolean)
        Restore("Settings", "GEDOCKRECYCLINGMODE", oldMode)
        GEDOCKRECYCLINGMODE = oldGlobal
    End Sub

    ' Open Tickets row click and txtPSBuySellNo/txtPSRelNo Leave: the order number loads its first
    ' release with header, lines, totals and carrier; another release of the order loads on the
    ' release number.
    <Fact>
    Public Sub OrderAndReleaseLoadWithTheirLines()
        Dim oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", Absent), oldGlobal = GEDOCKRECYCLINGMODE
        Dim f As frmMain = Nothing
        Try
            f = BulkMain()
            PlantShipping.Properties(f, "S15-0001", "")
            Assert.Equal("1501", f.ShipID)
            Assert.Equal("1501", f.txtPSBuySellNo.Text)
            Assert.Equal("1", f.txtPSRelNo.Text)
            Assert.Equal("S15-0001", f.lblPSOrder.Text)
            Assert.Equal("Lakeside Paper Mill", f.lblPSAddr1.Text)
            Assert.Equal("OPEN", f.cboPSStatus.Text)
            Assert.Equal(2, f.lvwPSItems.Items.Count)
            Assert.Equal("Old Corrugated Containers", f.lvwPSItems.Items(0)(0))
            Assert.Equal("22,000 LBS", f.lvwPSItems.Items(0)(1))
            Assert.Equal("38,000 LBS", f.lblPSTotalNetWt.Text)
            Assert.Equal("36", f.lblPSUnits.Text)
            Assert.Equal("TR-1501", f.txtPSEquipNo.Text)
            Assert.Equal("Demo Carrier", f.txtPSCarrier.Text)
            Assert.True(f.SavedShip)

            ' cmdPSRefresh reloads the shipment shown.
            PlantShipping.Properties(f, f.ShipID, "")
            Assert.Equal("1501", f.txtPSBuySellNo.Text)
            Assert.Equal(2, f.lvwPSItems.Items.Count)
        Finally
            If f IsNot Nothing Then f.Dispose()
            PutBack(oldMode, oldGlobal)
        End Try
    End Sub
    Private Shared Sub RemoveTestShipment()
        Dim ship = "(SELECT BuySellNo FROM BuySell WHERE OrderNo = 'S15-0001' AND RelNo = '" & TestRel & "')"
        For Each t In {"WksDetail", "WKSDelivery", "ContainerShipping", "WksGLAcctDist"}
            Exec("DELETE FROM " & t & " WHERE BuySellNo IN " & ship)
        Next
        Exec("DELETE FROM SystemLocking WHERE ObjectID IN " & ship)
        Exec("DELETE FROM BuySell WHERE OrderNo = 'S15-0001' AND RelNo = '" & TestRel & "'")
        Exec("DELETE FROM SalesOrderRelease WHERE SalesOrderNo = 'S15-0001' AND RelNo = '" & TestRel & "'")
    End Sub

    ' cmdPSNew, a release typed in, cmdPSAddItem with the order's grades, weights with and without the
    ' adjustment, cmdPSItemSave (which saves the shipment), a note, carrier, equipment, seal and
    ' booking saved with cmdPSSave, the seal printed on the ticket, BOL and packing list; the shipment
    ' loads again with all of it; a row opened, its adjustment turned off and saved; a row taken away
    ' and the shipment saved.
    <Fact>
    Public Sub ShipmentWithItemsSavesAndLoadsBack()
        Dim oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", Absent), oldGlobal = GEDOCKRECYCLINGMODE
        Dim oldUnit = GetSetting("eDock", "Detail", "UnitType", Absent), oldShipUnit = GetSetting("eDock", "DISPATCH_SHIP", "UnitType", Absent)
        Dim oldShipWhse = GetSetting("eDock", "DISPATCH_SHIP", "Warehouse", Absent)
        Dim f As frmMain = Nothing, no As String = "", direct As Boolean = GPRINTDIRECTTOPRINTER
        Try
            f = BulkMain()
            RemoveTestShipment()
            Exec("INSERT INTO SalesOrderRelease (SalesOrderNo, RelNo, WarehouseID) VALUES ('S15-0001', '" & TestRel & "', 'WH01')")

            PlantShipping.Clear(f)
            PlantShipping.Properties(f, "S15-0001", TestRel)
            no = f.ShipID
            Assert.True(CLng(no) >= 10000)
            Assert.Equal(TestRel, f.txtPSRelNo.Text)
            Assert.Equal("S15-0001", f.lblPSOrder.Text)
            Assert.Equal(0, f.lvwPSItems.Items.Count)
            ' Carrier, equipment, seal and booking filled in before any item.
            f.cboPSCarrier.SelectedIndex = Find_ComboValueField(f.cboPSCarrier, "CARR01", 1)
            f.txtPSEquipNo.Text = "TRL-15"
            f.txtPSSealNo.Text = "SEAL-15"
            f.txtPSBooking.Text = "BK-15"

            ' First item: the order's OCC line, 1,500 gross, 2 units with 45 tare each.
            PlantShipping.Item_Add(f)
            Assert.Equal(2, f.cboPSItemGrade.Items.Count)
            f.cboPSItemGrade.SelectedIndex = 0
            Assert.Equal(1501, CInt(f.PPO_ID))
            Assert.Equal(95, CInt(f.Price))
            f.txtPSItemWt.Text = "1500"
            f.txtPSItemUnits.Text = "2"
            f.txtPSItemEquipWt.Text = "45"
            f.chkPSItemAdjust.Checked = True
            Assert.Equal("90", f.txtPSItemEquipAdjWt.Text)
            Assert.Equal("1,410", f.txtPSItemNetWt.Text)
            Assert.True(PlantShipping.Item_Insert(f, False, False))
            ' Its save, with only this new line, writes the container record in the scale's unit (LBS: L).
            Assert.Equal("L", Scalar("SELECT WtUOM FROM ContainerShipping WHERE BuySellNo = '" & no & "' AND ContainerNo = 'TRL-15'"))
            ' Second item: ONP, 800 with no adjustment; the detail closes.
            f.cboPSItemGrade.SelectedIndex = 1
            f.chkPSItemAdjust.Checked = False
            f.txtPSItemWt.Text = "800"
            f.txtPSItemUnits.Text = "1"
            Assert.Equal("800", f.txtPSItemNetWt.Text)
            Assert.True(PlantShipping.Item_Insert(f, True, False))
            Assert.Equal(2, f.lvwPSItems.Items.Count)
            Assert.Equal("2,300 LBS", f.lblPSTotalWt.Text)
            Assert.Equal("90 LBS", f.lblPSAdjustment.Text)
            Assert.Equal("2,210 LBS", f.lblPSTotalNetWt.Text)
            Assert.Equal("3", f.lblPSUnits.Text)

            ' Header: the note as EditNote leaves it, carrier, equipment, seal, booking; cmdPSSave.
            f.PSNotes = "Load from door 3"
            f.cboPSCarrier.SelectedIndex = Find_ComboValueField(f.cboPSCarrier, "CARR01", 1)
            Assert.Equal("Demo Carrier", f.txtPSCarrier.Text)
            f.txtPSEquipNo.Text = "TRL-15"
            f.txtPSSealNo.Text = "SEAL-15"
            f.txtPSBooking.Text = "BK-15"
            PlantShipping.Save(f)
            Assert.True(f.SavedShip)
            Assert.Equal(2210, CInt(Scalar("SELECT NetWt FROM BuySell WHERE BuySellNo = '" & no & "'")))
            Assert.Equal("5100", Scalar("SELECT GLAcct FROM WKSDelivery WHERE BuySellNo = '" & no & "'"))
            Assert.Equal("SEAL-15", Scalar("SELECT SealNo FROM ContainerShipping WHERE BuySellNo = '" & no & "' AND ContainerNo = 'TRL-15'"))
            ' cmdPSTicket, cmdPSBOL and cmdPSPackingList: each PDF they write shows the seal saved.
            GPRINTDIRECTTOPRINTER = False
            Receiving.PrintScaleTicket(no, "Shipping", False, True)
            Shipping.PrintBOL(no, False)
            Shipping.PrintPackingList(no, False)
            For Each d In {"ShippingTicket", "BOL", "PACKINGLIST"}
                Assert.Contains("(SEAL-15) Tj", Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(IO.Path.GetTempPath() & d & no & ".pdf")))
            Next

            ' cmdPSNew, then the shipment number typed in: everything comes back.
            ReleaseLock(f.lblPSTicketNo.Text)
            PlantShipping.Clear(f)
            Assert.Equal(0, f.lvwPSItems.Items.Count)
            Assert.Equal("", f.txtPSEquipNo.Text)
            f.PSNotes = ""
            PlantShipping.Properties(f, no, "")
            Assert.Equal(no, f.ShipID)
            Assert.Equal(2, f.lvwPSItems.Items.Count)
            Assert.Equal("Old Corrugated Containers", f.lvwPSItems.Items(0)(0))
            Assert.Equal("1,410 LBS", f.lvwPSItems.Items(0)(1))
            Assert.Equal("2,210 LBS", f.lblPSTotalNetWt.Text)
            Assert.Equal("90 LBS", f.lblPSAdjustment.Text)
            Assert.Equal("Load from door 3", f.PSNotes)
            Assert.Equal(23, f.cmdPSNote.ImageIndex)
            Assert.Equal("Demo Carrier", f.txtPSCarrier.Text)
            Assert.Equal("TRL-15", f.txtPSEquipNo.Text)
            Assert.Equal("SEAL-15", f.txtPSSealNo.Text)
            Assert.Equal("BK-15", f.txtPSBooking.Text)

            ' A row click opens the first item with its adjustment; turned off and saved.
            f.lvwPSItems.SelectedItem = f.lvwPSItems.Items(0)
            PlantShipping.Item_Properties(f, False)
            Assert.True(f.chkPSItemAdjust.Checked)
            Assert.Equal("1,500", f.txtPSItemWt.Text)
            Assert.Equal("90", f.txtPSItemEquipAdjWt.Text)
            f.chkPSItemAdjust.Checked = False
            Assert.Equal("1,500", f.txtPSItemNetWt.Text)
            Assert.True(PlantShipping.Item_Insert(f, True, False))
            Assert.Equal("0 LBS", f.lblPSAdjustment.Text)
            Assert.Equal("2,300 LBS", f.lblPSTotalNetWt.Text)
            Assert.Equal(2300, CInt(Scalar("SELECT NetWt FROM BuySell WHERE BuySellNo = '" & no & "'")))

            ' cmdPSItemClose reloads the stored shipment: a removal queued on the old list goes with it.
            f.lvwPSItems.SelectedItem = f.lvwPSItems.Items(1)
            PlantShipping.Item_Properties(f, False)
            f.arrShipRemove.Add(f.DetailID)
            f.lvwPSItems.Items.Remove(f.lvwPSItems.SelectedItem)
            PlantShipping.Properties(f, f.ShipID, "")
            Assert.Empty(f.arrShipRemove)
            Assert.Equal(2, f.lvwPSItems.Items.Count)

            ' The second row taken away as cmdPSItemDelete does after its question, then cmdPSSave.
            f.lvwPSItems.SelectedItem = f.lvwPSItems.Items(1)
            PlantShipping.Item_Properties(f, False)
            f.arrShipRemove.Add(f.DetailID)
            f.lvwPSItems.Items.Remove(f.lvwPSItems.SelectedItem)
            PlantShipping.RecalcWt(f)
            PlantShipping.Save(f)
            PlantShipping.Properties(f, no, "")
            Assert.Equal(1, f.lvwPSItems.Items.Count)
            Assert.Equal("1,500 LBS", f.lblPSTotalNetWt.Text)
            Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM WksDetail WHERE BuySellNo = '" & no & "'")))

            ' The line as a roll priced per MSF (code F), width and length in millimetres: cmdPSSave
            ' prices it through CalcPrice, 1,000 mm x 304,800 mm = 3,281 sq ft at 40 = 131.24.
            Dim rollLine = GetField(CStr(f.lvwPSItems.Items(0).Tag), 4, vbTab)
            Exec("UPDATE WksDetail SET SPrice = 40, SPriceUOM = 'F', RollWd = 1000, RollWdUOM = 'MM', LinearLen = 304800, " &
                 "LengthUOM = 'MM' WHERE DetailID = " & rollLine)
            PlantShipping.Save(f)
            Assert.Equal(131.24D, CDec(Scalar("SELECT SFxAmount FROM WksDetail WHERE DetailID = " & rollLine)))
        Finally
            GPRINTDIRECTTOPRINTER = direct
            For Each v In System.Windows.Forms.Application.OpenForms.OfType(Of frmDocumentViewer).ToList()
                v.Close() : v.Dispose()
            Next
            For Each d In {"Shipping Ticket", "BOL", "PACKINGLIST"}
                If no <> "" Then General.DeleteDocument(no, d, "")
            Next
            If f IsNot Nothing Then
                RemoveTestShipment()
                f.Dispose()
            End If
            Restore("Detail", "UnitType", oldUnit)
            Restore("DISPATCH_SHIP", "UnitType", oldShipUnit)
            Restore("DISPATCH_SHIP", "Warehouse", oldShipWhse)
            PutBack(oldMode, oldGlobal)
        End Try
    End Sub
    ' The first result set of q_GetDispatchWksInfoMulti, as Properties reads it before its message:
    ' a prompt stops the load (order on hold, release not on the order, closed shipment); an
    ' unknown number has no prompt and no header ("not available for shipping"). With pessimistic
    ' locking a shipment another user holds is refused (CheckLock names the holder, CreateLock fails),
    ' and a shipment refused on opening leaves no lock on itself or on the shipment open before it.
    <Fact>
    Public Sub PromptOrAnotherUsersLockStopsTheLoad()
        Dim oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", Absent), oldGlobal = GEDOCKRECYCLINGMODE
        Dim oldPess = GPESSLOCKING, oldLockDept = GLOCKDEFDEPT, oldDept = GDEFDEPT, oldLast = GLASTSHIPPING
        Dim f As frmMain = Nothing
        Try
            f = BulkMain()
            For Each c In {({"S15-0002", "", "Sales order S15-0002 is on hold and can not be shipped."}),
                           ({"S15-0001", "9", "Release 9 is not on sales order S15-0001."}),
                           ({"1501", "3", "Shipment 1503 is closed and can not be changed."}),
                           ({"S15-9999", "", ""})}
                Dim cmd As New SqlCommand("EXEC q_GetDispatchWksInfoMulti @BuySellNo, @RelNo, ''", cn)
                cmd.Parameters.AddWithValue("@BuySellNo", c(0))
                cmd.Parameters.AddWithValue("@RelNo", c(1))
                cn.Open()
                Dim dr = cmd.ExecuteReader()
                Assert.True(dr.Read())
                Assert.Equal(c(2), CnvText(dr.Item(0)))
                dr.NextResult()
                Assert.False(dr.Read())
                cn.Close()
            Next

            Exec("INSERT INTO SystemLocking (Object, ObjectNm, ObjectID, UserID) VALUES ('EDOCK', 'BUYSELL', '1501', 'C15-OTHER')")
            Assert.Equal("C15-OTHER", CheckLock("1501"))
            Assert.False(CreateLock("1501"))
            Exec("DELETE FROM SystemLocking WHERE ObjectNm = 'BUYSELL' AND ObjectID = '1501'")
            Assert.Equal("TrueQ", CheckLock("1501"))
            Assert.True(CreateLock("1501"))
            Assert.Equal("TrueQ", CheckLock("1501"))
            Exec("DELETE FROM SystemLocking WHERE ObjectNm = 'BUYSELL' AND ObjectID = '1501'")

            ' The test release's shipment, of another department (02).
            RemoveTestShipment()
            Exec("INSERT INTO SalesOrderRelease (SalesOrderNo, RelNo, WarehouseID) VALUES ('S15-0001', '" & TestRel & "', 'WH01')")
            PlantShipping.Properties(f, "S15-0001", TestRel)
            Dim other = f.ShipID
            Assert.True(CLng(other) >= 10000)
            Exec("UPDATE BuySell SET COID = '02' WHERE BuySellNo = '" & other & "'")
            ' With pessimistic locking and the user kept to department 01, shipment 1501 is opened
            ' (and locked), then a refused one: another department's, one on hold, an unknown number.
            ' Its message is answered; the form is cleared and neither shipment stays locked.
            GPESSLOCKING = True : GLOCKDEFDEPT = True : GDEFDEPT = "01"
            For Each c In {({other, "Shipping"}), ({"S15-0002", "Checking"}), ({"S15-9999", "Checking"})}
                PlantShipping.Properties(f, "1501", "")
                Assert.Equal("1501", f.ShipID)
                Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM SystemLocking WHERE ObjectNm = 'BUYSELL' AND ObjectID = '1501'")))
                Dim shown As New List(Of String)
                Dim answer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler answer.Tick,
                    Sub()
                        For Each box In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                            shown.Add(box.Text)
                            box.DialogResult = System.Windows.Forms.DialogResult.OK
                        Next
                    End Sub
                answer.Start()
                PlantShipping.Properties(f, c(0), "")
                answer.Dispose()
                Assert.Equal({c(1)}, shown)
                Assert.Equal("", f.txtPSBuySellNo.Text)
                Assert.Equal("", GLASTSHIPPING)
                Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM SystemLocking WHERE ObjectID IN ('1501', '" & c(0) & "')")))
            Next
        Finally
            GPESSLOCKING = oldPess : GLOCKDEFDEPT = oldLockDept : GDEFDEPT = oldDept : GLASTSHIPPING = oldLast
            If f IsNot Nothing Then
                Exec("DELETE FROM SystemLocking WHERE ObjectNm = 'BUYSELL' AND ObjectID IN ('1501', 'S15-0002', 'S15-9999')")
                RemoveTestShipment()
                f.Dispose()
            End If
            PutBack(oldMode, oldGlobal)
        End Try
    End Sub

    ' cmdPSItemRead: the floor scale of the settings (a network scale on stubs/Scale, started here on
    ' $SCALE_PORT or a free port) gives the item's weight, and the net follows it.
    <Fact>
    Public Sub FloorScaleReadGivesTheItemWeight()
        Dim oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", Absent), oldGlobal = GEDOCKRECYCLINGMODE
        Dim oldInteg = GetSetting("eDock", "Settings", "ScaleIntegration", Absent), oldFloor = GetSetting("eDock", "Settings", "FloorScaleID", Absent)
        Dim oldFloorNm = GetSetting("eDock", "Settings", "FloorScaleNm", Absent)
        Dim f As frmMain = Nothing
        Dim scale As Process = Nothing
        Dim weightFile = IO.Path.GetTempFileName()
        Try
            Dim port As Integer
            If Environ("SCALE_PORT") <> "" Then
                port = CInt(Environ("SCALE_PORT"))
            Else
                Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                l.Start()
                port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
                l.Stop()
            End If
            IO.File.WriteAllText(weightFile, "1250")
            Dim exe = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(PlantShippingTests).Assembly.CodeBase).LocalPath),
                                                          "../../../../../stubs/Scale/bin/Debug/net48/Scale.exe"))
            scale = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & weightFile & """") With {
                                  .UseShellExecute = False, .RedirectStandardOutput = True})
            Dim up As Boolean = False
            For i = 1 To 40
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                    End Using
                    up = True
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(250)
                End Try
            Next
            Assert.True(up, "the scale stand-in did not start: " & exe)

            SaveSetting("eDock", "Settings", "ScaleIntegration", "True")
            SaveSetting("eDock", "Settings", "FloorScaleID", "1501")
            f = BulkMain()
            ' A floor scale pointing at it, in the Settings list as SetUp fills it.
            Exec("DELETE FROM ScaleSetting WHERE ScaleID = 1501")
            Exec("INSERT INTO ScaleSetting (ScaleID, ScaleNm, ScaleType, BaudRate, Parity, StopBits, DataBits, IPAddress, IPPort, " &
                 "StartChar, EndChar, ComPort) VALUES (1501, 'PS FLOOR 15', 'IP', '', '', 0, 0, '127.0.0.1', '" & port & "', '<2STX>', '<13CR>', '')")
            General.Scale_Fill(f)
            Assert.Equal(1501, CInt(GFLOORSCALEID))
            Assert.True(GSCALEINTEGRATION)

            PlantShipping.Properties(f, "1501", "")
            PlantShipping.Item_Add(f)
            f.cmdPSItemRead.PerformClick()
            Assert.Equal(1250, CInt(CnvStgNum(f.txtPSItemWt.Text)))
            Assert.Equal("1,250", f.txtPSItemNetWt.Text)
            IO.File.WriteAllText(weightFile, "980")
            f.cmdPSItemRead.PerformClick()
            Assert.Equal(980, CInt(CnvStgNum(f.txtPSItemWt.Text)))
            Assert.Equal("980", f.txtPSItemNetWt.Text)
        Finally
            If scale IsNot Nothing AndAlso Not scale.HasExited Then scale.Kill()
            IO.File.Delete(weightFile)
            If f IsNot Nothing Then
                Exec("DELETE FROM ScaleSetting WHERE ScaleID = 1501")
                f.Dispose()
            End If
            Restore("Settings", "ScaleIntegration", oldInteg)
            Restore("Settings", "FloorScaleID", oldFloor)
            Restore("Settings", "FloorScaleNm", oldFloorNm)
            PutBack(oldMode, oldGlobal)
        End Try
    End Sub
End Class
