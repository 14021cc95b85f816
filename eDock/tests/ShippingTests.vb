Imports Xunit
Imports Telerik.WinControls.UI

' The serial Shipping tab against the stand-in: ticket 1350 and lots L13-0051..53 of
' schema/13_shipping.sql, put back as seeded after each test.
Public Class ShippingTests
    ''' <summary>
    ''' Every test works on this ticket unless it opens another. PutBackSeed writes the same value
    ''' into its SQL, so changing this constant alone would leave the reset pointed at the old
    ''' ticket.
    ''' </summary>
    Private Const Ticket As String = "1350"

    ''' <summary>
    ''' Runs one statement on a connection of its own, opened and disposed here, so it never depends
    ''' on whether the shared cn is open. It returns the first column of the first row, or Nothing
    ''' for statements that return no rows.
    ''' </summary>
    Private Shared Function Sql(text As String) As Object
        Using c As New SqlClient.SqlConnection(cn.ConnectionString)
            c.Open()
            Using cmd As New SqlClient.SqlCommand(text, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Puts the three lots back as unpicked, with an empty packing slip, in their seeded warehouse
    ''' slots. It drops the ticket's WksDetail rows and blanks every header field the tests write.
    ''' Each test runs it both first and in Finally, so a failed test does not leak state into the
    ''' next one.
    ''' </summary>
    Private Shared Sub PutBackSeed()
        Sql("UPDATE Inventory SET PackingSlipNo = '', WarehouseLocation = 'T1', WarehouseBin = '01' WHERE LotNo = 'L13-0051'")
        Sql("UPDATE Inventory SET PackingSlipNo = '', WarehouseLocation = 'T1', WarehouseBin = '02' WHERE LotNo = 'L13-0052'")
        Sql("UPDATE Inventory SET PackingSlipNo = '', WarehouseLocation = 'T2', WarehouseBin = '01' WHERE LotNo = 'L13-0053'")
        Sql("DELETE FROM WksDetail WHERE BuySellNo = '1350'")
        Sql("UPDATE BuySell SET ShippingOK = '(', ShippingDt = NULL, CarrierID = '', RefEquipNo = '', BOL = '', TareWt = 0, GrossWt = 0, " &
            "NetWt = 0, Comment = '', GrossDt = NULL, TareDt = NULL, InvoiceDesc = NULL, SealNo = NULL, Units = 0 WHERE BuySellNo = '1350'")
    End Sub

    ''' <summary>
    ''' Each row's Tag is a tab-separated record whose field 1 is the lot number. The result keeps
    ''' list order, so asserting on it also checks the order.
    ''' </summary>
    Private Shared Function Lots(f As frmMain) As List(Of String)
        Return f.lvwShipItems.Items.Select(Function(li) GetField(li.Tag, 1, vbTab)).ToList()
    End Function

    ' The header is edited, saved and read back by a refresh; the edit stamp moves on.
    <Fact>
    Public Sub SavedHeaderReadsBack()
        Dim f = TestSession.LoggedOnMain()
        ' The Try opens before PutBackSeed, so the form is disposed and the seed restored even if
        ' the reset or the first load throws.
        Try
            PutBackSeed()
            Shipping.Properties(f, Ticket)
            Assert.Equal(Ticket, f.ShipID)
            Assert.Equal("Demo Customer", f.lblShipCustomer.Text)
            Assert.Equal("SO13-150", f.lblShipOrder.Text)
            ' Kept so the stamp can be checked after Save, which moves it on by exactly one.
            Dim stamp = f.TimeStampShip

            f.cboShipCarrier.SelectedIndex = Find_ComboValueField(f.cboShipCarrier, "CARR01", 1)
            f.txtShipEquipNo.Text = "TRL-50"
            f.txtShipBOL.Text = "BOL-50"
            f.txtShipComments.Text = "Load at door 3"
            f.txtSealNo.Text = "SEAL-50"
            f.txtShipGross.Text = "31000"
            f.txtShipTare.Text = "12500"
            ' Net is derived as gross minus tare: 31000 - 12500 = 18500, which is checked after
            ' the reload.
            f.RecalcShipWt()
            Assert.Equal("COMPLETED", f.cboShipStatus.Text)  ' a gross weight completes the load
            Shipping.Save(f)
            Assert.True(f.SavedShip)
            Assert.Equal(stamp + 1, f.TimeStampShip)

            ' The fields are cleared before reloading, so the assertions below prove the values
            ' came back from the database and were not left over from the edit.
            f.txtShipBOL.Text = "" : f.txtShipEquipNo.Text = "" : f.txtShipComments.Text = "" : f.txtSealNo.Text = ""
            Shipping.Properties(f, Ticket)
            ' Saving with a gross weight changes ShippingOK from its seeded value to "R".
            Assert.Equal("R", Sql("SELECT ShippingOK FROM BuySell WHERE BuySellNo = '1350'"))
            Assert.Equal("Demo Carrier", f.cboShipCarrier.Text)
            Assert.Equal("TRL-50", f.txtShipEquipNo.Text)
            Assert.Equal("BOL-50", f.txtShipBOL.Text)
            Assert.Equal("Load at door 3", f.txtShipComments.Text)
            Assert.Equal("SEAL-50", f.txtSealNo.Text)
            ' CnvStgNum turns the box text into a number, so whatever display formatting the form
            ' applies does not affect the comparison.
            Assert.Equal(31000, CnvStgNum(f.txtShipGross.Text))
            Assert.Equal(18500, CnvStgNum(f.txtShipNet.Text))

            ' The blank first row of the carrier list: its GL check finds no carrier, and the save
            ' goes on. An error report (frmErrorHandler) is closed and kept, so the case fails, not hangs.
            Dim report As String = Nothing
            ' A Windows Forms timer ticks only while messages are pumped, as they are while a
            ' dialog is shown during Save. It can therefore close an error dialog that would
            ' otherwise block the test.
            Dim closer As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler closer.Tick,
                Sub()
                    ' ToList copies the matches first, because closing a form changes OpenForms
                    ' while it is being enumerated.
                    For Each d In System.Windows.Forms.Application.OpenForms.OfType(Of frmErrorHandler)().Where(Function(x) x.Visible).ToList()
                        report = d.lblProcedure.Text & " " & d.lblDescription.Text
                        d.Close()
                    Next
                End Sub
            closer.Start()
            ' Index 0 is the blank carrier row, whose SelectedValue is the empty string.
            f.cboShipCarrier.SelectedIndex = 0
            Assert.Equal("", f.cboShipCarrier.SelectedValue)
            f.txtShipBOL.Text = "BOL-51"
            Shipping.Save(f)
            ' Disposing stops the timer, so it cannot tick during the assertions or later tests.
            closer.Dispose()
            Assert.Null(report)
            Assert.True(f.SavedShip)
            Assert.Equal("BOL-51", Sql("SELECT BOL FROM BuySell WHERE BuySellNo = '1350'"))
            Assert.Equal("", Sql("SELECT CarrierID FROM BuySell WHERE BuySellNo = '1350'"))
        Finally
            PutBackSeed()
            f.Dispose()
        End Try
    End Sub

    ' A lot picked by its number (Pick Item's dialog) and one by its serial (the
    ' scanner's list, serial search) are saved onto the ticket; a removed item (as Item_Delete leaves
    ' it for Save) goes back to stock.
    <Fact>
    Public Sub LotAndSerialPickedThenOneRemoved()
        Dim f = TestSession.LoggedOnMain()
        ' The global is saved so Finally can restore it for the tests that follow.
        Dim searchItemNo = GSEARCHITEMNO
        Try
            PutBackSeed()
            Shipping.Properties(f, Ticket)
            ' The flag is set before each call to match the pick path being exercised: True for
            ' the pick by lot number, False for the serial search.
            GSEARCHITEMNO = True
            Shipping.Item_AddByLotNoForm(f, "L13-0051")
            Assert.Equal({"L13-0051"}, Lots(f))
            ' A pick by lot number saves at once, so SavedShip is True without a call to Save.
            Assert.True(f.SavedShip)
            GSEARCHITEMNO = False
            ' The empty trailing entry adds nothing: only L13-0052 appears in the list afterwards.
            Shipping.Item_AddLotNoList(f, {"S13-0052", ""})
            GSEARCHITEMNO = searchItemNo
            Assert.Equal({"L13-0051", "L13-0052"}, Lots(f))
            ' Units is 3 with two rows, so it sums the lots' seeded units rather than counting
            ' rows.
            Assert.Equal("3", f.txtShipUnits.Text)

            Shipping.Properties(f, Ticket)
            Assert.Equal({"L13-0051", "L13-0052"}, Lots(f))
            ' Field 17 of a row's Tag keeps the serial the lot was picked by.
            Assert.Equal("S13-0052", GetField(f.lvwShipItems.Items(1).Tag, 17, vbTab))
            Assert.Equal("2,000 LBS", f.lblShipWeight.Text)
            Assert.Equal(Ticket, Sql("SELECT PackingSlipNo FROM Inventory WHERE LotNo = 'L13-0052'"))

            ' No row selected: Item_Delete leaves the list as it is.
            f.lvwShipItems.SelectedItem = Nothing
            ' With no selected row, Item_Delete returns without touching the list.
            Shipping.Item_Delete(f)
            Assert.Equal(2, f.lvwShipItems.Items.Count)

            ' A confirmed removal: the row leaves the list and its lot is kept for Save.
            Dim row = f.lvwShipItems.Items(0)
            ' These steps reproduce what Item_Delete does after its confirmation, without showing
            ' the prompt. The row is removed, and its lot is appended to ShipItemsToDelete, which
            ' Save reads to return lots to stock.
            f.lvwShipItems.Items.Remove(row)
            ReDim Preserve ShipItemsToDelete(ShipItemsToDelete.Length + 1)
            ShipItemsToDelete(ShipItemsToDelete.Length - 1) = GetField(row.Tag, 1, vbTab)
            Shipping.Save(f)
            Shipping.Properties(f, Ticket)
            Assert.Equal({"L13-0052"}, Lots(f))
            ' Once saved, the released lot's PackingSlipNo is empty again.
            Assert.Equal("", Sql("SELECT PackingSlipNo FROM Inventory WHERE LotNo = 'L13-0051'"))
        Finally
            GSEARCHITEMNO = searchItemNo
            PutBackSeed()
            f.Dispose()
        End Try
    End Sub

    ' The rules the picking rests on (q_eDock_CheckLot / q_eDock_CheckSerial refuse, nothing is added),
    ' and a closed ticket's status, which Save refuses before writing.
    <Fact>
    Public Sub RefusedItemsAreNotPickedAndAClosedTicketIsNotW()
        Dim f = TestSession.LoggedOnMain()
        Try
            PutBackSeed()
            Shipping.Properties(f, Ticket)
            ' In these calls the third argument is True for lot numbers and False for serials.
            Shipping.Item_InsertLotNo(f, "L13-0051", True, True)
            For Each refused In {"L13-0008", "L13-0009", "L13-0010", "L13-9999"}
                Shipping.Item_InsertLotNo(f, refused, True, True)  ' other warehouse, other ticket, shipped, unknown
            Next
            Shipping.Item_InsertLotNo(f, "S13-0007", False, True)  ' reserved to another customer
            Shipping.Item_InsertLotNo(f, "S13-0051", False, True)  ' already on this ticket
            ' Only the first, accepted lot is on the list, so each of the refused numbers added
            ' nothing.
            Assert.Equal({"L13-0051"}, Lots(f))

            ' Calls the check directly to see the refusal it returns: column 0 holds a code, 1
            ' here, and column 1 holds the message. The shared cn is opened and closed around the
            ' call, and Finally closes it if an assertion throws in between.
            Using cmd As New SqlClient.SqlCommand("q_eDock_CheckLot @LotNo, @BuySellNo", cn)
                cmd.Parameters.AddWithValue("@LotNo", "L13-0010")
                cmd.Parameters.AddWithValue("@BuySellNo", Ticket)
                cn.Open()
                Using rs = cmd.ExecuteReader()
                    Assert.True(rs.Read())
                    Assert.Equal(1, CnvNum(rs(0)))
                    Assert.Equal("Lot L13-0010 was already shipped on ticket 1302.", rs(1).ToString)
                End Using
                cn.Close()
            End Using

            ' Ticket 1302 holds the already shipped lot; loading it shows its status and its
            ' single lot.
            Shipping.Properties(f, "1302")
            Assert.Equal("COMPLETED", f.cboShipStatus.Text)
            Assert.Equal({"L13-0010"}, Lots(f))
            Using cmd As New SqlClient.SqlCommand("q_GetWksStatus @BuySellNo", cn)
                cmd.Parameters.AddWithValue("@BuySellNo", "1302")
                cn.Open()
                ' Its status is not "W", which is the status Save checks before writing.
                Assert.NotEqual("W", cmd.ExecuteScalar().ToString)
                cn.Close()
            End Using
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
            PutBackSeed()
            f.Dispose()
        End Try
    End Sub

    ' The look-up by grade and by the customer's reserved order, the chosen lines added to the
    ' ticket as Item_AddByLkup adds them, and why a scanned item is not on the list.
    <Fact>
    Public Sub LookupByGradeAndByOrderAddsLines()
        Dim f = TestSession.LoggedOnMain()
        Dim lk As New frmInvLkup
        Try
            PutBackSeed()
            Shipping.Properties(f, Ticket)

            ' "(All)" goes in first, so the grades follow it and index 0 stays the all-grades
            ' entry.
            lk.cboGrade.Items.Add("(All)")
            Fill_Grades(lk.cboGrade)
            lk.cboGrade.SelectedIndex = Find_ComboItem(lk.cboGrade, "Old Corrugated Containers")
            Shipping.Item_Lkup(lk)
            ' Rows of the grade look-up carry the bare lot number as Tag, as these whole-string
            ' comparisons require.
            Dim byGrade = lk.lvwItems.Items.Select(Function(li) CStr(li.Tag)).ToList()
            Assert.Contains("L13-0051", byGrade)
            Assert.DoesNotContain("L13-0052", byGrade)  ' another grade
            Assert.DoesNotContain("L13-0007", byGrade)  ' reserved
            ' 1 is the On toggle state, which puts the row into CheckedItems.
            lk.lvwItems.Items.First(Function(li) CStr(li.Tag) = "L13-0051").CheckState = 1
            For Each li In lk.lvwItems.CheckedItems
                Shipping.Item_InsertLotNo(f, GetField(li.Tag, 1, vbTab), True)
            Next

            lk.CustNm = f.lblShipCustomer.Text
            lk.OrderNo = f.lblShipOrder.Text
            ' The order list is filled for the ticket's customer, and the ticket's order is
            ' selected. Item_Lkup_Reserved then lists only that order's reserved lots, here
            ' L13-0053.
            Fill_InventoryLkupSOs(lk.CustNm, lk.cboSO)
            lk.cboSO.SelectedValue = lk.OrderNo
            Shipping.Item_Lkup_Reserved(lk)
            Assert.Equal({"L13-0053"}, lk.lvwItems.Items.Select(Function(li) CStr(li.Tag)).ToArray())
            lk.lvwItems.Items(0).CheckState = 1

            For Each li In lk.lvwItems.CheckedItems
                Shipping.Item_InsertLotNo(f, GetField(li.Tag, 1, vbTab), True)
            Next
            Shipping.Save(f, "[L13-0051, L13-0053] Scanned.")
            Shipping.Properties(f, Ticket)
            Assert.Equal({"L13-0051", "L13-0053"}, Lots(f))

            ' The shared connection is closed after each message, so every call starts with it
            ' closed.
            Assert.Contains("available in stock", lk.ItemNotFoundMsg("L13-0052"))
            cn.Close()
            Assert.Contains("reserved to Customer: [Acme Paper Buyers] on Order: [SO13-200]", lk.ItemNotFoundMsg("L13-0007"))
            cn.Close()
            Assert.Equal("Item L13-9999 not found on list", lk.ItemNotFoundMsg("L13-9999"))
            cn.Close()
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
            PutBackSeed()
            lk.Dispose()
            f.Dispose()
        End Try
    End Sub

    ' Gross and tare read from the truck scale (the scale stand-in on $SCALE_PORT, a scale row
    ' of this test pointing at it) by the Gross and Tare buttons, then saved with their times.
    <Fact>
    Public Sub TruckWeighedOnTheScaleStandIn()
        Dim f = TestSession.LoggedOnMain()
        ' Environ returns an empty string for an unset variable, which selects the default port.
        Dim port = If(Environ("SCALE_PORT") <> "", Environ("SCALE_PORT"), "5013")
        Dim weightFile = IO.Path.GetTempFileName()
        Dim dir = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.File.Exists(IO.Path.Combine(dir.FullName, "stubs/Scale/bin/Debug/net48/Scale.exe"))
            dir = dir.Parent
        End While
        ' The scale program runs under mono and is given the port and the temp file. Each click
        ' below first writes the weight it should report into that file.
        Dim scale = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono",
            """" & IO.Path.Combine(dir.FullName, "stubs/Scale/bin/Debug/net48/Scale.exe") & """ " & port & " """ & weightFile & """") With {.UseShellExecute = False})
        Dim truckScale = GTRUCKSCALEID, integration = GSCALEINTEGRATION
        Try
            PutBackSeed()
            ' The inserted scale row points at the loopback address on that port. Scale_Fill loads
            ' it into the form, and the two globals select it and turn integration on. Their saved
            ' values are restored in Finally.
            Sql("INSERT INTO ScaleSetting (ScaleID, ScaleNm, ScaleType, IPAddress, IPPort, StartChar, EndChar) " &
                "VALUES (1350, 'T13 TRUCK', 'IP', '127.0.0.1', '" & port & "', '<2STX>', '<13CR>')")
            Scale_Fill(f)
            GTRUCKSCALEID = 1350
            GSCALEINTEGRATION = True
            Shipping.Properties(f, Ticket)
            ' Gives the scale process time to start listening before the first read.
            Threading.Thread.Sleep(1000)
            ' The handler is private, so reflection invokes it; the same handler serves both
            ' buttons, and the sender passed decides which weight is read.
            Dim click = GetType(frmMain).GetMethod("cmdShipGross_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

            IO.File.WriteAllText(weightFile, "31500")
            click.Invoke(f, {f.cmdShipGross, EventArgs.Empty})
            IO.File.WriteAllText(weightFile, "12250")
            click.Invoke(f, {f.cmdShipTare, EventArgs.Empty})
            Assert.Equal(31500, CnvStgNum(f.txtShipGross.Text))
            Assert.Equal(12250, CnvStgNum(f.txtShipTare.Text))
            ' 31500 - 12250 = 19250.
            Assert.Equal(19250, CnvStgNum(f.txtShipNet.Text))
            Assert.True(f.GrossDtShip.HasValue And f.TareDtShip.HasValue)
            ' Reading from the scale fills the form but does not save it.
            Assert.False(f.SavedShip)

            Shipping.Save(f)
            Shipping.Properties(f, Ticket)
            Assert.Equal(19250, CnvStgNum(f.txtShipNet.Text))
            ' The read times are saved with the weights and come back on reload with today's date.
            Assert.Equal(Date.Today, f.GrossDtShip.Value.Date)
            Assert.Equal(Date.Today, f.TareDtShip.Value.Date)
        Finally
            GTRUCKSCALEID = truckScale : GSCALEINTEGRATION = integration
            Sql("DELETE FROM ScaleSetting WHERE ScaleID = 1350")
            ' Kill is skipped when the process has already exited, since killing an exited process
            ' throws.
            If Not scale.HasExited Then scale.Kill()
            IO.File.Delete(weightFile)
            PutBackSeed()
            f.Dispose()
        End Try
    End Sub

    ' The look-up's Reserved button after Grade and a grade picked lists the order's reserved lots
    ' again (SO13-100: L13-0005, L13-0006), not the grade's free stock.
    <Fact>
    Public Sub ReservedAfterAGradeListsTheOrdersLots()
        Dim f = TestSession.LoggedOnMain()
        Dim lk As New frmInvLkup With {.CustNm = "Demo Customer", .OrderNo = "SO13-100"}
        ' Invokes the private cmdItemGrade_Click with the given button as sender, so one helper
        ' presses either the Grade or the Reserved button.
        Dim press = Sub(b As System.Windows.Forms.Button) GetType(frmInvLkup).GetMethod("cmdItemGrade_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lk, {b, EventArgs.Empty})
        Try
            lk.cboGrade.Items.Add("(All)")
            Fill_Grades(lk.cboGrade)
            ' Index 0 is the "(All)" entry added just above.
            lk.cboGrade.SelectedIndex = 0
            press(lk.cmdItemReserved)
            Dim reserved = lk.lvwItems.Items.Select(Function(li) GetField(li.Tag, 1, vbTab)).ToArray()
            Assert.Equal({"L13-0005", "L13-0006"}, reserved)
            press(lk.cmdItemGrade)
            lk.cboGrade.SelectedIndex = Find_ComboItem(lk.cboGrade, "Old Newsprint")
            press(lk.cmdItemReserved)
            ' After a grade has been picked, Reserved still lists the same lots in the same order.
            Assert.Equal(reserved, lk.lvwItems.Items.Select(Function(li) GetField(li.Tag, 1, vbTab)).ToArray())
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
            lk.Dispose()
            f.Dispose()
        End Try
    End Sub
End Class
