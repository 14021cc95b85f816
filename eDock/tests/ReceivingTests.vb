Imports Xunit
Imports Telerik.WinControls.UI

' Receiving tab (serial mode), against the SQL Server stand-in with the seed of schema/12_receiving.sql:
' tickets 1201-1203 are these tests' own; each test puts its ticket back as seeded.
Public Class ReceivingTests

    Private Shared Sub Exec(sql As String, ParamArray args() As Object)
        Using c As New SqlClient.SqlConnection(cn.ConnectionString)
            c.Open()
            Using cmd As New SqlClient.SqlCommand(sql, c)
                For i = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Scalar(sql As String, ParamArray args() As Object) As Object
        Using c As New SqlClient.SqlConnection(cn.ConnectionString)
            c.Open()
            Using cmd As New SqlClient.SqlCommand(sql, c)
                For i = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' An empty open ticket, as seeded (1202, 1203).
    Private Shared Sub ResetTicket(no As String)
        Exec("DELETE FROM WksDetail WHERE BuySellNo = @p0", no)
        Exec("UPDATE BuySell SET WksStatus = 'W', ShippingOK = '(', CarrierID = NULL, RefEquipNo = NULL, BLNo = NULL, TareWt = 0, " &
             "GrossWt = 0, GrossDt = NULL, TareDt = NULL, Comment = NULL, InvoiceDesc = NULL, RefPONo = '' WHERE BuySellNo = @p0", no)
    End Sub

    Private Shared Function Pick(c As tlDropDown, value As String) As Integer
        For i = 0 To c.Items.Count - 1
            If PublicFunctions.GetField(CStr(c.Items(i).Value), 1, vbTab).Trim = value Then Return i
        Next
        Return -1
    End Function

    ' Edit the header, save, and refresh: what was saved comes back; a second save takes the new stamp.
    <Fact>
    Public Sub HeaderSavesAndRefreshReadsItBack()
        Dim f = TestSession.LoggedOnMain()
        Try
            ResetTicket("1202")
            Receiving.Properties(f, "1202")
            Assert.Equal("1202", f.ID)
            Assert.Equal("OPEN", f.cboStatus.Text)

            f.cboCarrier.SelectedIndex = Find_ComboValueField(f.cboCarrier, "CARR01", 1)
            f.txtEquipNo.Text = "TRL-1202"
            f.txtBOL.Text = "BOL-1202"
            f.txtComments.Text = "checked at the dock"
            f.txtGross.Text = "32000"
            f.txtTare.Text = "12000"
            f.RecalcWt()
            f.cboStatus.SelectedIndex = Find_ComboItem(f.cboStatus, "SCALED")
            Receiving.Save(f)
            Assert.True(f.SavedReceive)

            f.txtEquipNo.Text = "" : f.txtGross.Text = "0"
            Receiving.Properties(f, "1202")
            Assert.Equal("TRL-1202", f.txtEquipNo.Text)
            Assert.Equal("BOL-1202", f.txtBOL.Text)
            Assert.Equal("checked at the dock", f.txtComments.Text)
            Assert.Equal("Demo Carrier", f.cboCarrier.Text)
            Assert.Equal("SCALED", f.cboStatus.Text)
            Assert.Equal(32000, CnvStgNum(f.txtGross.Text))
            Assert.Equal(20000, CnvStgNum(f.txtNet.Text))

            f.txtBOL.Text = "BOL-1202-B"
            Receiving.Save(f)
            Receiving.Properties(f, "1202")
            Assert.Equal("BOL-1202-B", f.txtBOL.Text)
        Finally
            ResetTicket("1202")
            f.Dispose()
        End Try
    End Sub

    ' Save refuses a ticket whose status is not W (q_GetWksStatus as Save reads it), and a carrier
    ' without a freight GL account (q_eDock_CheckCarrierGL as Save reads it); the MsgBoxes are not reached.
    <Fact>
    Public Sub OnlyOpenWorksheetsAndCarriersWithGLSave()
        Dim f = TestSession.LoggedOnMain()
        Try
            Using cmd As New SqlClient.SqlCommand("EXEC q_GetWksStatus @BuySellNo", cn)
                cmd.Parameters.AddWithValue("@BuySellNo", "1202")
                cn.Open()
                Assert.Equal("W", cmd.ExecuteScalar())
                cn.Close()
                Exec("UPDATE BuySell SET WksStatus = 'I' WHERE BuySellNo = '1202'")
                cn.Open()
                Assert.NotEqual("W", cmd.ExecuteScalar())
                cn.Close()
            End Using
            ' A posted ticket opens as invoiced, which Save refuses before writing.
            Receiving.Properties(f, "1202")
            Assert.True(f.PrevInvoiced)

            For Each carrier In {"CARR01", "C12-CARR"}
                Using cmd As New SqlClient.SqlCommand("EXEC q_eDock_CheckCarrierGL @BuySellNo, @CarrierID", cn)
                    cmd.Parameters.AddWithValue("@BuySellNo", "1202")
                    cmd.Parameters.AddWithValue("@CarrierID", carrier)
                    cn.Open()
                    Dim r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal(If(carrier = "C12-CARR", 1, 0), CInt(r(0)))
                    r.Close()
                    cn.Close()
                End Using
            Next
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
            ResetTicket("1202")
            f.Dispose()
        End Try
    End Sub

    ' +ITEM with a grade, unit type and weight, saved; the row edited and saved; then deleted (the
    ' queue Item_Delete fills after its question) and saved: each save reads back.
    <Fact>
    Public Sub ItemIsAddedEditedAndDeleted()
        Dim f = TestSession.LoggedOnMain()
        Try
            ResetTicket("1203")
            Receiving.Properties(f, "1203")
            Assert.Empty(f.lvwItems.Items)

            Receiving.Item_Add(f)
            Dim lot As String = f.lblLotNo.Tag
            Assert.True(CnvStgNum(lot) > 0)
            f.cboGrade.SelectedIndex = Pick(f.cboGrade, "OCC")
            f.cboUnitType.SelectedIndex = Pick(f.cboUnitType, "BALE")
            f.txtQty.Text = "500"
            f.txtRollNo.Text = "S12-3001"
            Assert.True(Receiving.Item_Insert(f, True))
            Assert.Single(f.lvwItems.Items)
            Receiving.Save(f)
            Assert.True(f.SavedReceive)

            Receiving.Properties(f, "1203")
            Assert.Single(f.lvwItems.Items)
            Dim row = f.lvwItems.Items(0)
            Assert.Equal(lot, row.Text)
            Assert.Equal("OCC", PublicFunctions.GetField(row.Tag, 3, vbTab))
            Assert.Equal("BALE", PublicFunctions.GetField(row.Tag, 4, vbTab))
            Assert.Equal(500D, CDec(PublicFunctions.GetField(row.Tag, 9, vbTab)))
            Assert.Equal("S12-3001", PublicFunctions.GetField(row.Tag, 23, vbTab))

            f.lvwItems.SelectedItem = row
            Receiving.Item_Properties(f, False)
            Assert.Equal("EDIT", f.cmdItemSaveClose.Tag)
            f.txtQty.Text = "650"
            Assert.True(Receiving.Item_Insert(f, True))
            Receiving.Save(f)
            Receiving.Properties(f, "1203")
            Assert.Single(f.lvwItems.Items)
            Assert.Equal(650D, CDec(PublicFunctions.GetField(f.lvwItems.Items(0).Tag, 9, vbTab)))
            Assert.Equal(lot, f.lvwItems.Items(0).Text)

            row = f.lvwItems.Items(0)
            ReDim Preserve RcvItemsToDelete(RcvItemsToDelete.Length)
            RcvItemsToDelete(RcvItemsToDelete.Length - 1) = CInt(PublicFunctions.GetField(row.Tag, 1, vbTab))
            f.lvwItems.Items.Remove(row)
            Receiving.Save(f)
            Receiving.Properties(f, "1203")
            Assert.Empty(f.lvwItems.Items)
        Finally
            ResetTicket("1203")
            f.Dispose()
        End Try
    End Sub

    ' A serial number already received under another lot is refused (in the list or in the
    ' database); the same lot's own serial and a new one pass. Each new lot number is a new number.
    <Fact>
    Public Sub RepeatedSerialIsRefusedAndLotNumbersAreNew()
        Dim f = TestSession.LoggedOnMain()
        Try
            Receiving.Properties(f, "1201")
            Assert.Equal(2, f.lvwItems.Items.Count)
            ' in the list, under another lot
            Assert.True(Receiving.Check_SerialNo("S12-1001", "999999", f.lvwItems.Items, "1201"))
            ' the item's own serial
            Assert.False(Receiving.Check_SerialNo("S12-1001", "1201001", f.lvwItems.Items, "1201"))
            ' in the database only (ticket 1200's lot)
            Assert.True(Receiving.Check_SerialNo("S12-0001", "999999", f.lvwItems.Items, "1201"))
            Assert.False(Receiving.Check_SerialNo("S12-NEW-9", "999999", f.lvwItems.Items, "1201"))

            Dim a = General.GetNewLotNo(), b = General.GetNewLotNo()
            Assert.True(CnvStgNum(a) > 0)
            Assert.True(CnvStgNum(b) > CnvStgNum(a))
        Finally
            f.Dispose()
        End Try
    End Sub
    ' A scale stand-in (stubs/Scale) on a free port, its weight read from a file the test writes.
    Private Shared Function StartScale(weightFile As String, ByRef port As Integer) As Process
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.Directory.Exists(IO.Path.Combine(dir.FullName, "stubs", "Scale"))
            dir = dir.Parent
        End While
        Dim exe = IO.Path.Combine(dir.FullName, "stubs", "Scale", "bin", "Debug", "net48", "Scale.exe")
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & weightFile & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return p
    End Function

    ' GROSS and TARE read the truck scale chosen in cboTruckScaleReceiving (a scale row of the test's
    ' own pointing at stubs/Scale): gross, tare and net show, the status goes SCALED then COMPLETED;
    ' the net applied to the ticket's only item, saved and read back.
    <Fact>
    Public Sub TruckIsWeighedOnTheScaleStandIn()
        Dim f = TestSession.LoggedOnMain()
        Dim weight = IO.Path.GetTempFileName(), port As Integer, scale As Process = Nothing
        Dim integration = GSCALEINTEGRATION
        Try
            scale = StartScale(weight, port)
            Exec("DELETE FROM ScaleSetting WHERE ScaleID = 1290")
            Exec("INSERT INTO ScaleSetting (ScaleID, ScaleNm, ScaleType, IPAddress, IPPort, StartChar, EndChar, ComPort) " &
                 "VALUES (1290, 'TRUCK SCALE 12', 'IP', '127.0.0.1', @p0, '<2STX>', '<13CR>', '')", CStr(port))
            GSCALEINTEGRATION = True
            Scale_Fill(f)
            f.cboTruckScaleReceiving.SelectedIndex = Find_ComboField(f.cboTruckScaleReceiving, "1290", 2)
            Assert.True(f.cboTruckScaleReceiving.SelectedIndex >= 0)

            ResetTicket("1203")
            Receiving.Properties(f, "1203")
            Receiving.Item_Add(f)
            f.cboGrade.SelectedIndex = Pick(f.cboGrade, "MIX")
            f.cboUnitType.SelectedIndex = Pick(f.cboUnitType, "BALE")
            f.txtQty.Text = "100"
            Assert.True(Receiving.Item_Insert(f, True))

            GSCALEINTEGRATION = True
            Dim weigh = GetType(frmMain).GetMethod("cmdGross_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            IO.File.WriteAllText(weight, "23450")
            weigh.Invoke(f, {f.cmdGross, EventArgs.Empty})
            Assert.Equal(23450, CnvStgNum(f.txtGross.Text))
            Assert.True(f.GrossDtRcv.HasValue)
            IO.File.WriteAllText(weight, "8450")
            weigh.Invoke(f, {f.cmdTare, EventArgs.Empty})
            Assert.Equal(8450, CnvStgNum(f.txtTare.Text))
            Assert.Equal(15000, CnvStgNum(f.txtNet.Text))
            Assert.Equal("COMPLETED", f.cboStatus.Text)

            Receiving.ApplyNetWt(f)
            Assert.Equal(15000D, CDec(PublicFunctions.GetField(f.lvwItems.Items(0).Tag, 9, vbTab)))
            Receiving.Save(f)
            Receiving.Properties(f, "1203")
            Assert.Equal(23450, CnvStgNum(f.txtGross.Text))
            Assert.Equal(8450, CnvStgNum(f.txtTare.Text))
            Assert.Equal("COMPLETED", f.cboStatus.Text)
            Assert.Equal(15000D, CDec(PublicFunctions.GetField(f.lvwItems.Items(0).Tag, 9, vbTab)))
        Finally
            GSCALEINTEGRATION = integration
            Exec("DELETE FROM ScaleSetting WHERE ScaleID = 1290")
            If scale IsNot Nothing AndAlso Not scale.HasExited Then scale.Kill()
            IO.File.Delete(weight)
            ResetTicket("1203")
            f.Dispose()
        End Try
    End Sub

    ' +BULK: the dialog (answered by the test as a person would: 3 units of BALE) makes three lines
    ' that share the truck's net; +LOC puts a location and bin on every line; all saved and read back.
    ' Each dialog is disposed once read (left to the finalizer, Mono disposes it off the UI thread).
    <Fact>
    Public Sub BulkLinesGetALocation()
        Dim f = TestSession.LoggedOnMain()
        Dim answer As New System.Windows.Forms.Timer With {.Interval = 100}, answer2 As System.Windows.Forms.Timer = Nothing
        Dim bulk As frmAddBulk = Nothing, setLocation As frmSetLocation = Nothing
        AddHandler answer.Tick,
            Sub()
                Dim d = System.Windows.Forms.Application.OpenForms.OfType(Of frmAddBulk)().FirstOrDefault(Function(x) x.Visible)
                If d Is Nothing Then Return
                answer.Stop()
                bulk = d
                d.cboUnitType.SelectedIndex = Pick(d.cboUnitType, "BALE")
                d.cboGrade.SelectedIndex = Pick(d.cboGrade, "ONP")
                d.txtUnits.Text = "3"
                d.txtQty.Text = "5000"
                d.cmdOK.PerformClick()
            End Sub
        Try
            ResetTicket("1203")
            Receiving.Properties(f, "1203")
            f.txtGross.Text = "25000" : f.txtTare.Text = "10000"
            f.RecalcWt()
            answer.Start()
            Receiving.Item_AddBulk(f)
            Assert.True(bulk.IsDisposed)
            Assert.Equal(3, f.lvwItems.Items.Count)
            Assert.All(f.lvwItems.Items.Cast(Of ListViewDataItem), Sub(i) Assert.Equal(5000D, CDec(PublicFunctions.GetField(i.Tag, 9, vbTab))))
            Assert.Equal(3, f.lvwItems.Items.Select(Function(i) i.Text).Distinct().Count())

            Dim setLoc = GetType(frmMain).GetMethod("cmdSetLoc_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            answer2 = New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler answer2.Tick,
                Sub()
                    Dim d = System.Windows.Forms.Application.OpenForms.OfType(Of frmSetLocation)().FirstOrDefault(Function(x) x.Visible)
                    If d Is Nothing Then Return
                    answer2.Stop()
                    setLocation = d
                    d.txtWhseLoc.Text = "DOCK-12"
                    d.txtWhseBin.Text = "B7"
                    d.cmdCreate.PerformClick()
                End Sub
            answer2.Start()
            setLoc.Invoke(f, {f.cmdSetLoc, EventArgs.Empty})
            Assert.True(setLocation.IsDisposed)
            ' the location shows in its column, the weight stays in its own
            Assert.Equal("DOCK-12", f.lvwItems.Items(0)(If(GUSEROLLNORECEIVING, 5, 4)))
            Assert.Equal("5,000", f.lvwItems.Items(0)(If(GUSEROLLNORECEIVING, 6, 5)))
            Receiving.Save(f)
            Receiving.Properties(f, "1203")
            Assert.Equal(3, f.lvwItems.Items.Count)
            For Each i As ListViewDataItem In f.lvwItems.Items
                Assert.Equal("DOCK-12", PublicFunctions.GetField(i.Tag, 7, vbTab))
                Assert.Equal("B7", PublicFunctions.GetField(i.Tag, 8, vbTab))
                Assert.Equal("ONP", PublicFunctions.GetField(i.Tag, 3, vbTab))
            Next
        Finally
            answer.Dispose()
            If answer2 IsNot Nothing Then answer2.Dispose()
            ResetTicket("1203")
            f.Dispose()
        End Try
    End Sub

    ' A user's click and keys through the display (xdotool), as a wedge scanner types them.
    Private Shared Sub XInput(ParamArray args() As String)
        For Each a In args
            Dim p = Process.Start(New ProcessStartInfo("xdotool", a) With {.UseShellExecute = False})
            While Not p.HasExited
                System.Windows.Forms.Application.DoEvents()
            End While
        Next
    End Sub

    ' In scan mode an item number typed by the wedge scanner and ended by Enter confirms its line (also
    ' by serial number): the confirmed totals show and the ticket is saved with the line marked;
    ' MARK toggles the checked lines. The login leaves no control with the keyboard, as in the program.
    <Fact>
    Public Sub ScannedItemIsConfirmed()
        Dim f = TestSession.LoggedOnMain(shown:=True)
        Try
            Exec("UPDATE WksDetail SET ChkPrinted = 0 WHERE BuySellNo = '1201'")
            Receiving.Properties(f, "1201")
            GLOGGEDIN = True ' as the login button leaves it
            Dim scan = f.cmdScanMode.PointToScreen(New Drawing.Point(10, 10))
            XInput("mousemove " & scan.X & " " & scan.Y, "click 1", "type --delay 30 1201002", "key Return")
            Assert.True(f.scanMode)
            Dim until = Now.AddSeconds(5)
            While f.lblUnits.Text <> "1-Unit" AndAlso Now < until
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.Equal("800 LBS", f.lblConfirmed.Text)
            Assert.Equal("1-Unit", f.lblUnits.Text)
            Assert.Equal(1, CInt(Scalar("SELECT ChkPrinted FROM WksDetail WHERE LotNo = '1201002'")))
            Assert.Equal(0, CInt(Scalar("SELECT ChkPrinted FROM WksDetail WHERE LotNo = '1201001'")))
            ' An unknown number's message box, answered with a click on OK, leaves the keyboard with SCAN:
            ' the next scan (by its serial number, tag field 23) is read.
            Dim answer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler answer.Tick,
                Sub()
                    Dim box = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                    If box Is Nothing Then Return
                    answer.Stop()
                    Dim ok = box.Controls.OfType(Of System.Windows.Forms.Button).First().PointToScreen(New Drawing.Point(5, 5))
                    XInput("mousemove " & ok.X & " " & ok.Y, "click 1")
                End Sub
            answer.Start()
            XInput("type --delay 30 1277777", "key Return")
            until = Now.AddSeconds(5)
            While answer.Enabled AndAlso Now < until
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            answer.Dispose()
            XInput("type --delay 30 S12-1001", "key Return")
            until = Now.AddSeconds(5)
            While f.lblUnits.Text <> "2-Units" AndAlso Now < until
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.Equal("2-Units", f.lblUnits.Text)
            ' MARK on a checked line turns its confirmation back off, and saves
            f.lvwItems.Items.First(Function(i) i.Text = "1201002").CheckState = Telerik.WinControls.Enumerations.ToggleState.On
            f.cmdRcvCheckItems.PerformClick()
            Assert.Equal("1-Unit", f.lblUnits.Text)
            Assert.Equal("1,000 LBS", f.lblConfirmed.Text)
            Assert.Equal(0, CInt(Scalar("SELECT ChkPrinted FROM WksDetail WHERE LotNo = '1201002'")))
            Assert.Equal(1, CInt(Scalar("SELECT ChkPrinted FROM WksDetail WHERE LotNo = '1201001'")))
        Finally
            GLOGGEDIN = False
            Exec("UPDATE WksDetail SET ChkPrinted = 0 WHERE BuySellNo = '1201'")
            f.Dispose()
        End Try
    End Sub
    ' With "Receive items directly to inventory" a POSTED save posts the receipt: each line's lot goes
    ' into Inventory with its share of the freight, the expense is allocated to the lots, and the
    ' ticket opens as posted (invoiced) afterwards.
    <Fact>
    Public Sub PostedReceiptPutsItsLotsInInventory()
        Dim directInv = GetSetting("eDock", "Settings", "DirectInventory", CStr(False))
        SaveSetting("eDock", "Settings", "DirectInventory", CStr(True))
        Dim f = TestSession.LoggedOnMain()
        Try
            ResetTicket("1202")
            Receiving.Properties(f, "1202")
            For Each line In {New With {.Grade = "OCC", .Wt = "600", .Serial = "S12-3101"}, New With {.Grade = "ONP", .Wt = "400", .Serial = "S12-3102"}}
                Receiving.Item_Add(f)
                f.cboGrade.SelectedIndex = Pick(f.cboGrade, line.Grade)
                f.cboUnitType.SelectedIndex = Pick(f.cboUnitType, "BALE")
                f.txtQty.Text = line.Wt
                f.txtRollNo.Text = line.Serial
                Assert.True(Receiving.Item_Insert(f, True))
            Next
            f.cboStatus.SelectedIndex = Find_ComboItem(f.cboStatus, "POSTED")
            Assert.Equal("POSTED", f.cboStatus.Text)
            Receiving.Save(f)
            Assert.True(f.SavedReceive)

            Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM Inventory WHERE BuySellNo = '1202' AND WarehouseCpID = 'WH01'")))
            Assert.Equal(1000D, CDec(Scalar("SELECT SUM(NetWt) FROM Inventory WHERE BuySellNo = '1202'")))
            Assert.Equal(54D, CDec(Scalar("SELECT FreightCost FROM Inventory WHERE BuySellNo = '1202' AND GradeID = 'OCC'")))
            Assert.Equal(90D, CDec(Scalar("SELECT SUM(Amount) FROM BuySell_LotExpAlloc WHERE BuySellNo = '1202'")))
            Receiving.Properties(f, "1202")
            Assert.True(f.PrevInvoiced)
            Assert.Equal("POSTED", f.cboStatus.Text)
        Finally
            Exec("DELETE FROM Inventory WHERE BuySellNo = '1202'")
            Exec("DELETE FROM BuySell_LotExpAlloc WHERE BuySellNo = '1202'")
            Exec("UPDATE BuySell SET InvoiceDt = NULL, PFreightChg = 0 WHERE BuySellNo = '1202'")
            ResetTicket("1202")
            SaveSetting("eDock", "Settings", "DirectInventory", directInv)
            GDIRECTINV = CBool(directInv)
            f.Dispose()
        End Try
    End Sub

    ' Settings' Disable Clear Button ticked: CLEAR stays off on a ticket opened from Open Tickets
    ' (Properties, then SetEnabledStatus) and after its rows are ticked and unticked.
    <Fact>
    Public Sub DisabledClearStaysOffOnAnOpenedTicket()
        Dim old As String = GetSetting("eDock", "Settings", "DisableClear", CStr(False))
        Dim f = TestSession.LoggedOnMain()
        Try
            f.chkDisableClear.Checked = True
            Receiving.Properties(f, "1201")
            Receiving.SetEnabledStatus(f, True)
            Assert.False(f.cmdClearList.Enabled)
            f.lvwItems.Items(0).CheckState = Telerik.WinControls.Enumerations.ToggleState.On
            f.lvwItems.Items(0).CheckState = Telerik.WinControls.Enumerations.ToggleState.Off
            Assert.False(f.cmdClearList.Enabled)
        Finally
            SaveSetting("eDock", "Settings", "DisableClear", old)
            f.Dispose()
        End Try
    End Sub
End Class
