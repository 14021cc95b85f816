Imports System.Data.SqlClient
Imports Xunit

' The Open Tickets tab against the stand-in: seed tickets 1101-1112 of
' schema/11_open_tickets.sql (warehouses Main Warehouse / WH01 and North Warehouse / WH02).
Public Class OpenTicketsTests
    ''' <summary>
    ''' Registry values under eDock/Settings that these tests change. SaveFilters takes a snapshot
    ''' of them and RestoreFilters writes it back, so a run leaves the user's Open Tickets filters
    ''' and warehouse group as they were found.
    ''' </summary>
    Private Shared ReadOnly FilterKeys As String() = {"OpenSearchDate", "OpenSearchTypeReceiving", "OpenSearchTypeShipping",
        "OpenSearchStatusOpen", "OpenSearchStatusScaled", "OpenSearchStatusStarted", "OpenSearchStatusCompleted",
        "OpenSearchStatusGraded", "WarehouseGroupEnabled", "WarehouseGroup", "DefaultGroupWarehouse"}

    ''' <summary>
    ''' Marks a key that had no registry entry, so RestoreFilters deletes it instead of writing it
    ''' back. It only works while no real setting holds this text.
    ''' </summary>
    Private Const Missing As String = "(missing)"

    ''' <summary>
    ''' Reads every key in FilterKeys with the marker as the default. An absent key is then recorded
    ''' apart from one that holds an empty string.
    ''' </summary>
    Private Shared Function SaveFilters() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each k In FilterKeys
            d(k) = GetSetting("eDock", "Settings", k, Missing)
        Next
        Return d
    End Function

    ''' <summary>
    ''' Puts each key back as SaveFilters found it: a key that was absent is deleted, and any other
    ''' key is written with its old value.
    ''' </summary>
    Private Shared Sub RestoreFilters(d As Dictionary(Of String, String))
        For Each k In FilterKeys
            If d(k) = Missing Then
                ' DeleteSetting raises an error when the key does not exist. The error is
                ' swallowed so the remaining keys are still restored.
                Try
                    DeleteSetting("eDock", "Settings", k)
                Catch ex As Exception
                End Try
            Else
                SaveSetting("eDock", "Settings", k, d(k))
            End If
        Next
    End Sub

    ' Filters as the registry keeps them; frmMain reads them when it loads.
    Private Shared Sub SetFilters(dateFilter As String, rcv As Boolean, shp As Boolean, open As Boolean, Optional others As Boolean = False)
        ' Booleans are written with CStr, giving "True"/"False". The test later compares the
        ' registry with those exact strings.
        SaveSetting("eDock", "Settings", "OpenSearchDate", dateFilter)
        SaveSetting("eDock", "Settings", "OpenSearchTypeReceiving", CStr(rcv))
        SaveSetting("eDock", "Settings", "OpenSearchTypeShipping", CStr(shp))
        SaveSetting("eDock", "Settings", "OpenSearchStatusOpen", CStr(open))
        ' One flag covers all four statuses other than Open, so a test can list every status with
        ' others = True.
        For Each k In {"OpenSearchStatusScaled", "OpenSearchStatusStarted", "OpenSearchStatusCompleted", "OpenSearchStatusGraded"}
            SaveSetting("eDock", "Settings", k, CStr(others))
        Next
        ' Warehouse grouping is switched off so the list holds only the current warehouse, Main
        ' Warehouse after CloseMain.
        SaveSetting("eDock", "Settings", "WarehouseGroupEnabled", "False")
    End Sub

    ' The seed tickets (11xx) the list shows, in its order.
    Private Shared Function Listed(f As frmMain) As String
        Dim ids As New List(Of String)
        ' Column 1 of the tab-separated row Tag is the ticket number. Only four-character numbers
        ' starting with 11 are kept, so rows from other seed sets (12xx, 13xx, 14xx, 15xx) do not
        ' change what the assertions see.
        For Each it In f.lvwOpen.Items
            Dim id = GetField(it.Tag, 1, vbTab)
            If id.Length = 4 And id.StartsWith("11") Then ids.Add(id)
        Next
        ' Joined with commas in list order. An empty list gives "", which is what the "neither
        ' type" step expects.
        Return String.Join(",", ids)
    End Function

    Private Shared Function OpenMain(setup As Action) As frmMain
        ' Setup runs before logon because the form reads the filters from the registry when it
        ' loads. Values written after that would not be seen until the next start.
        setup()
        Dim f = TestSession.LoggedOnMain()
        GLOGGEDIN = True
        Return f
    End Function

    Private Shared Sub CloseMain(f As frmMain)
        ' Puts back the globals that the warehouse and group tests change, so the next test starts
        ' on Main Warehouse with grouping off. It accepts Nothing, so a Finally block can call it
        ' even when OpenMain failed.
        GLOGGEDIN = False
        GWAREHOUSENM = "Main Warehouse"
        GCURRENTWAREHOUSE = "Main Warehouse"
        GWAREHOUSEGROUPENABLED = False
        GWAREHOUSEGROUP = "ALL"
        GCHANGEDWAREHOUSEGROUP = False
        If f IsNot Nothing Then f.Dispose()
    End Sub

    <Fact>
    Public Sub TypeStatusAndDateFiltersSelectTheirRowsAndAreKeptInTheRegistry()
        Dim saved = SaveFilters()
        Dim f As frmMain = Nothing
        Try
            ' Receiving only, Open status only, all dates. The Assert that follows checks the form
            ' took these values from the registry.
            f = OpenMain(Sub() SetFilters("ALL", True, False, True))
            Assert.True(f.OpenSearchTypeReceiving And Not f.OpenSearchTypeShipping And f.OpenSearchStatusOpen)

            f.cmdOpenRefresh.PerformClick()
            Assert.Equal("1101", Listed(f))                       ' open receiving of Main Warehouse

            ' Each type or status button toggles its own filter, saves it to the registry at once
            ' and reloads the list. Receiving and shipping together give the three open Main
            ' Warehouse tickets.
            f.cmdSearchShipping.PerformClick()
            Assert.Equal("True", GetSetting("eDock", "Settings", "OpenSearchTypeShipping"))
            Assert.Equal("1101,1105,1112", Listed(f))

            f.cmdSearchReceiving.PerformClick()
            Assert.Equal("False", GetSetting("eDock", "Settings", "OpenSearchTypeReceiving"))
            Assert.Equal("1105,1112", Listed(f))

            f.cmdSearchShipping.PerformClick()                    ' neither type: nothing
            Assert.Equal("", Listed(f))

            ' Both types back on, then Scaled added to Open: 1102 joins the list.
            f.cmdSearchReceiving.PerformClick()
            f.cmdSearchShipping.PerformClick()
            f.cmdSearchScaled.PerformClick()
            Assert.Equal("1101,1102,1105,1112", Listed(f))
            f.cmdSearchStarted.PerformClick()
            f.cmdSearchCompleted.PerformClick()
            Assert.Equal("True", GetSetting("eDock", "Settings", "OpenSearchStatusCompleted"))
            Assert.Equal("1101,1102,1103,1104,1105,1106,1112", Listed(f))   ' 1107 is graded (bulk mode only)
            ' With Open toggled off, the open tickets 1101, 1105 and 1112 drop out and only the
            ' other statuses are left.
            f.cmdSearchOpen.PerformClick()
            Assert.Equal("1102,1103,1104,1106", Listed(f))
            ' Open goes back on, so the date filters below are checked across every status chosen
            ' so far.
            f.cmdSearchOpen.PerformClick()

            f.cmdSearchToday.PerformClick()
            Assert.Equal("TODAY", GetSetting("eDock", "Settings", "OpenSearchDate"))
            Assert.Equal("1101,1105,1112", Listed(f))
            ' 30 days adds 1102, 1103 and 1106 to today's three. 1104 is also left out, so its
            ' date falls outside the last 30 days.
            f.cmdSearch30Days.PerformClick()
            Assert.Equal("1101,1102,1103,1105,1106,1112", Listed(f))
            f.cmdSearchThisWeek.PerformClick()
            ' 1102 and 1106 are three days old: in this week (Sunday to Saturday) from Wednesday on.
            Dim threeDaysAgoThisWeek = Now.Date.AddDays(-3) >= Now.Date.AddDays(-Now.Date.DayOfWeek)
            ' DayOfWeek is 0 on Sunday, so subtracting it gives this week's Sunday. On a Wednesday
            ' (3), three days back is that Sunday and the tickets are in. On a Tuesday (2) it is
            ' the Saturday before, so they are out.
            Assert.Equal(If(threeDaysAgoThisWeek, "1101,1102,1105,1106,1112", "1101,1105,1112"), Listed(f))
            Assert.Equal("THISWEEK", GetSetting("eDock", "Settings", "OpenSearchDate"))

            ' The kept filters come back with the next start.
            CloseMain(f)
            ' No setup this time, so the form loads exactly what the buttons above left in the
            ' registry.
            f = OpenMain(Sub() Return)
            Assert.Equal("THISWEEK", f.OpenSearchDate)
            Assert.True(f.OpenSearchTypeReceiving And f.OpenSearchTypeShipping And f.OpenSearchStatusCompleted)
        Finally
            CloseMain(f)
            RestoreFilters(saved)
        End Try
    End Sub

    ' A row of lvwOpen as Fill_OpenLoads left it, selected and clicked as the user does.
    Private Shared Sub ClickRow(f As frmMain, id As String)
        ' Finds the row by the ticket number in its Tag, the same way Listed reads it.
        Dim row = f.lvwOpen.Items.FirstOrDefault(Function(it) GetField(it.Tag, 1, vbTab) = id)
        Assert.True(row IsNot Nothing, id & " is not in the list")
        ' Selected first, because the click handlers work on the list's selected item.
        f.lvwOpen.SelectedItem = row
        ' ItemMouseClick as the list raises it on a mouse click (every handler frmMain joins to it).
        Dim handlers = CType(GetType(Telerik.WinControls.UI.RadListView).GetField("ItemMouseClickEvent",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f.lvwOpen), [Delegate])
        handlers.DynamicInvoke(f.lvwOpen, New Telerik.WinControls.UI.ListViewItemEventArgs(row))
    End Sub

    <Fact>
    Public Sub RowClickOpensEachKindOfTicketWithItsHeaderAndItems()
        Dim saved = SaveFilters()
        ' The recycling mode is saved with the same marker so the Finally block can tell an absent
        ' value from a stored one.
        Dim oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", Missing)
        Dim f As frmMain = Nothing
        Try
            ' Serial mode: receiving 1200 and shipping 1301 of 12_receiving.sql / 13_shipping.sql.
            SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "0")
            ' Every status is listed here (others = True), so the serial tickets 1200 and 1301 are
            ' found whatever their status.
            f = OpenMain(Sub() SetFilters("ALL", True, True, True, True))
            Assert.False(GEDOCKRECYCLINGMODE)
            f.cmdOpenRefresh.PerformClick()
            ClickRow(f, "1200")
            Assert.Equal("EDOCK - RECEIVING", f.Text)
            Assert.Equal("1200", f.ID)
            Assert.Equal("OPEN", f.cboStatus.Text)
            Assert.Equal("Demo Carrier", f.cboCarrier.Text)
            ' Its two item lines (WksDetail 1200 and 1201).
            Assert.Equal({"1200", "1201"}, f.lvwItems.Items.Select(Function(li) GetField(li.Tag, 1, vbTab)).ToArray())
            ' A click on a shipping row changes the title and fills the shipping header and its
            ' item list instead of the receiving ones.
            ClickRow(f, "1301")
            Assert.Equal("EDOCK - SHIPPING", f.Text)
            Assert.Equal("1301", f.ShipID)
            Assert.Equal("SO13-101", f.lblShipOrder.Text)
            Assert.Equal("Demo Customer", f.lblShipCustomer.Text)
            Assert.Equal({"L13-0009"}, f.lvwShipItems.Items.Select(Function(li) GetField(li.Tag, 1, vbTab)).ToArray())
            CloseMain(f)
            ' Set to Nothing after closing, so the Finally block does not dispose the form a
            ' second time if the next OpenMain throws.
            f = Nothing

            ' Bulk mode: plant receiving 1401 and plant shipping 1501 of 14_ / 15_plant_*.sql.
            SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "1")
            ' Recycling mode is read when the form loads, so it is written before this second
            ' OpenMain. The Assert below checks the global took it.
            f = OpenMain(Sub() SetFilters("ALL", True, True, True))
            Assert.True(GEDOCKRECYCLINGMODE)
            f.cmdOpenRefresh.PerformClick()
            ClickRow(f, "1401")
            Assert.Equal("EDOCK - RECEIVING", f.Text)
            Assert.Equal("1401", f.lblPRTicketNo.Text)
            Assert.Equal("S14-SUPP", CStr(f.cboPRAccount.SelectedValue))
            Assert.Equal("PO14-001", f.lblPROrder.Text)
            Assert.Equal(1, f.lvwPRItems.Items.Count)
            Assert.True(f.PanelPlantRcv.Visible)
            ClickRow(f, "1501")
            Assert.Equal("EDOCK - SHIPPING", f.Text)
            Assert.Equal("1501", f.ShipID)
            Assert.Equal("S15-0001", f.lblPSOrder.Text)
            Assert.Equal(2, f.lvwPSItems.Items.Count)
            Assert.Equal("38,000 LBS", f.lblPSTotalNetWt.Text)
            Assert.True(f.PanelPlantShip.Visible)
        Finally
            CloseMain(f)
            RestoreFilters(saved)
            ' When no mode was stored before the test, "0" is written instead of deleting the key,
            ' which leaves serial mode. The global is reset as well, since the form is already
            ' gone.
            If oldMode = Missing Then
                SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "0")
            Else
                SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", oldMode)
            End If
            GEDOCKRECYCLINGMODE = False
        End Try
    End Sub

    <Fact>
    Public Sub LockHeldByAnotherUserIsRefusedAndFreeOrOwnLocksAreGranted()
        Dim me_ = ""
        Try
            TestSession.SaveConnectionSettings()
            ' Logon sets GUSERID. The lock routines record and compare that global, so reassigning
            ' it below plays a second user.
            Assert.True(General.Logon("admin", "admin"))
            me_ = GUSERID

            ' Another user opens plant shipping ticket 1105 and plant receiving ticket 1101.
            GUSERID = "other11"
            Assert.True(CreateLock("1105"))
            Assert.True(CreateLockRec("1101"))
            GUSERID = me_

            ' CheckLock answers with the holder's user ID when another user holds the lock, and
            ' with "TrueQ" when the caller may take it. CreateLock answers False in the first
            ' case.
            Assert.Equal("other11", CheckLock("1105"))
            Assert.False(CreateLock("1105"))
            Assert.Equal("other11", CheckLockRec("1101"))
            Assert.False(CreateLockRec("1101"))
            Assert.Equal("TrueQ", CheckLock("1101"))              ' another object kind, another id: free

            ' A free ticket: the lock is granted, and the holder may open it again (after a crash).
            Assert.Equal("TrueQ", CheckLock("1109"))
            Assert.True(CreateLock("1109"))
            ' The holder checking and locking its own ticket again gets "TrueQ" and True.
            Assert.Equal("TrueQ", CheckLock("1109"))
            Assert.True(CreateLock("1109"))
            GUSERID = "other11"
            Assert.Equal(me_, CheckLock("1109"))
            Assert.False(CreateLock("1109"))
            GUSERID = me_
            ReleaseLock("1109")
            GUSERID = "other11"
            Assert.Equal("TrueQ", CheckLock("1109"))
            ' Run as other11, ReleaseUserLocks frees both the ticket lock on 1105 and the
            ' receiving lock on 1101, as the two checks that follow show.
            ReleaseUserLocks()
            GUSERID = me_
            Assert.Equal("TrueQ", CheckLock("1105"))
            Assert.Equal("TrueQ", CheckLockRec("1101"))
        Finally
            ' Both users' locks are released even when an Assert failed. If logon never set me_,
            ' the admin account is cleaned instead.
            GUSERID = "other11"
            ReleaseUserLocks()
            GUSERID = If(me_ = "", "admin", me_)
            ReleaseUserLocks()
        End Try
    End Sub

    <Fact>
    Public Sub WksLookupFindsATicketWithItsWarehouseAndAnswersNoResultsForAnUnknownNumber()
        TestSession.SaveConnectionSettings()
        Assert.True(General.Logon("admin", "admin"))
        ' The statement WksLkup sends; its answer decides between opening the ticket and a MsgBox.
        Dim lookup = Function(search As String, recycling As String) As String
                         ' Each call opens and closes the shared connection itself. The Finally
                         ' block closes it even when an Assert fails, since opening a
                         ' SqlConnection that is already open throws.
                         Dim cmd As New SqlCommand("q_eDock_WksLookup @Search, @Recycling", cn)
                         cmd.Parameters.AddWithValue("@Search", search)
                         cmd.Parameters.AddWithValue("@Recycling", recycling)
                         cn.Open()
                         Try
                             Dim dr = cmd.ExecuteReader()
                             Assert.True(dr.Read())
                             ' The four columns are trimmed and joined with "|": number, kind,
                             ' warehouse name and a status letter. For "No Results" the other
                             ' three come back empty.
                             Return String.Join("|", CnvText(dr(0)).Trim, CnvText(dr(1)).Trim, CnvText(dr(2)).Trim, CnvText(dr(3)).Trim)
                         Finally
                             cn.Close()
                         End Try
                     End Function
        ' The search text is passed with its spaces and still finds 1108 in North Warehouse. The
        ' last column separates W from I, as the two comments below show.
        Assert.Equal("1108|RECEIVING|North Warehouse|W", lookup(" 1108 ", "0"))
        Assert.Equal("1105|SHIPPING|Main Warehouse|W", lookup("1105", "0"))
        Assert.Equal("1111|SHIPPING|Main Warehouse|I", lookup("1111", "0"))   ' WksLkup refuses: not in Work status
        Assert.Equal("1110|RECEIVING|Main Warehouse|I", lookup("1110", "0"))  ' opened read-only
        Assert.Equal("1105|SHIPPING|Main Warehouse|W", lookup("1105", "1"))
        Assert.Equal("No Results|||", lookup("1101", "1"))     ' bulk mode: receiving tickets are plant tickets
        Assert.Equal("No Results|||", lookup("1199", "0"))
    End Sub

    <Fact>
    Public Sub OrderNumberSearchFiltersTheListByThatOrder()
        Dim saved = SaveFilters()
        Dim f As frmMain = Nothing
        Try
            ' Today only, receiving only, Open only, so the order search has to widen these
            ' filters itself to find 1112.
            f = OpenMain(Sub() SetFilters("TODAY", True, False, True))
            ' CheckOrderNo answers "E" for an order number that does not exist.
            Assert.Equal("E", CheckOrderNo("NO-SUCH-ORDER"))

            Dim s As New frmSearchPOSO(f)
            ' The dialog is shown first, because Button.PerformClick raises Click only on a
            ' visible, enabled button.
            s.Show()
            s.txtOrderNo.Text = "PO-1101"
            s.btnOk.PerformClick()
            Assert.Equal("PO# PO-1101", f.lblOrderNo.Text)
            Assert.Equal("1101,1112", Listed(f))                  ' both types, every status and date
            ' The order search saves the date filter as ALL, so the widened filters outlast the
            ' search.
            Assert.Equal("ALL", GetSetting("eDock", "Settings", "OpenSearchDate"))

            s = New frmSearchPOSO(f)
            s.Show()
            s.txtOrderNo.Text = "SO-1106"
            s.btnOk.PerformClick()
            Assert.Equal("SO# SO-1106", f.lblOrderNo.Text)
            ' A sales order switches the receiving type off, so only shipping ticket 1106 of that
            ' order is listed.
            Assert.False(f.OpenSearchTypeReceiving)
            Assert.Equal("1106", Listed(f))

            f.cmdOpenRefresh.PerformClick()                        ' Refresh drops the order
            ' Refresh keeps the widened filters the searches saved (all dates and statuses,
            ' shipping only), so the shipping tickets of Main Warehouse come back, 1106 among
            ' them.
            Assert.Equal("1105,1106,1112", Listed(f))
        Finally
            CloseMain(f)
            RestoreFilters(saved)
        End Try
    End Sub

    <Fact>
    Public Sub WarehouseChangeReloadsTheListAndAGroupChangeAsksForARestart()
        Dim saved = SaveFilters()
        Dim f As frmMain = Nothing
        Try
            f = OpenMain(Sub() SetFilters("ALL", True, True, True))
            f.cmdOpenRefresh.PerformClick()
            Assert.Equal("1101,1105,1112", Listed(f))

            Dim names As New List(Of String)
            For Each it In f.cboWarehouse.Items
                names.Add(it.Text.Trim)
            Next
            Dim north = names.IndexOf("North Warehouse")
            ' IndexOf gives -1 for a missing name, so "> 0" proves North Warehouse is listed and
            ' is not the first entry.
            Assert.True(north > 0)
            ' Changing the selection sets the label and GWAREHOUSENM and reloads the list with
            ' North Warehouse's tickets.
            f.cboWarehouse.SelectedIndex = north
            Assert.Equal("North Warehouse", f.lblWarehouse.Text)
            Assert.Equal("North Warehouse", GWAREHOUSENM)
            Assert.Equal("1108,1109", Listed(f))

            ' The warehouse lists of the dialog: every warehouse, or those of the chosen group.
            Dim lst As New tlListView()
            ' A new list control each time, filled for the group in GWAREHOUSEGROUP, which is
            ' still ALL here.
            Fill_WarehouseList(lst)
            Dim all As New List(Of String)
            For Each it In lst.Items
                all.Add(it.Text.Trim)
            Next
            Assert.Contains("Main Warehouse", all)
            Assert.Contains("North Warehouse", all)
            Fill_WarehouseGroups(f.cboWhseGrp)
            Assert.Contains("MAIN", f.cboWhseGrp.cb.Items.Cast(Of Object).Select(Function(o) o.ToString))

            f.chkWhseGrp.Checked = True
            Assert.True(GWAREHOUSEGROUPENABLED)
            ' Find_ComboField gives the index of the entry whose column 1 is MAIN. Selecting it
            ' saves the group and raises the changed flag.
            f.cboWhseGrp.SelectedIndex = Find_ComboField(f.cboWhseGrp, "MAIN", 1)
            Assert.True(GCHANGEDWAREHOUSEGROUP)                   ' CheckNewTab then asks to restart
            Assert.Equal("MAIN", GetSetting("eDock", "Settings", "WarehouseGroup"))
            ' Set here so the next Fill_WarehouseList is limited to the MAIN group.
            GWAREHOUSEGROUP = "MAIN"
            lst = New tlListView()
            Fill_WarehouseList(lst)
            Dim grouped As New List(Of String)
            For Each it In lst.Items
                grouped.Add(it.Text.Trim)
            Next
            ' Only the two seed names are kept, in list order, so other warehouses in the group do
            ' not matter. Both must be in MAIN, Main before North.
            Assert.Equal({"Main Warehouse", "North Warehouse"}, grouped.Where(Function(n) n = "Main Warehouse" Or n = "North Warehouse"))
            ' Entry 0 gives the ALL group and clears the changed flag, so no restart is asked for.
            f.cboWhseGrp.SelectedIndex = 0
            Assert.False(GCHANGEDWAREHOUSEGROUP)
            Assert.Equal("ALL", GWAREHOUSEGROUP)
            f.chkWhseGrp.Checked = False
        Finally
            CloseMain(f)
            RestoreFilters(saved)
        End Try
    End Sub

    <Fact>
    Public Sub F9ReloadsEveryReferenceListFromTheDatabase()
        Dim f As frmMain = Nothing
        Try
            f = OpenMain(Sub() Return)
            ' ReDim without Preserve leaves each array with one default element. The Contains
            ' checks below pass only when Refresh_Arrays fills them again from the database.
            ReDim Grade_Array(0)
            ReDim UnitTypeList(0)
            ReDim UnitTypeListPR(0)
            ReDim Equipment(0)
            ReDim ColorList(0)
            ReDim InvClass_Array(0)
            For Each t In {"Counterparty", "Company", "TradeType", "Driver", "EquipmentType"}
                ' Cached tables are emptied where they exist, so the row checks below prove they
                ' were reloaded.
                If DSCommonInfo.Tables(t) IsNot Nothing Then DSCommonInfo.Tables(t).Rows.Clear()
            Next

            General.Refresh_Arrays(f)

            Assert.Contains(Grade_Array, Function(g) g.GradeID = "OCC")
            Assert.Contains(UnitTypeList, Function(u) u.TypeID = "BALE")
            Assert.Contains(UnitTypeListPR, Function(u) u.TypeID = "GAYLORD" And u.WarehouseID = "WH01")
            Assert.Contains("Baler 1", Equipment)
            Assert.Contains(ColorList, Function(c) c.Color = "Brown")
            Assert.Contains("A", InvClass_Array)
            Assert.Equal(SYSCURRENCY, Currencies(0))
            ' Looks for a row whose trimmed column value equals v in a cached table.
            Dim has = Function(t As String, col As String, v As String) DSCommonInfo.Tables(t).Rows.Cast(Of DataRow).Any(Function(r) CnvText(r(col)).Trim = v)
            Assert.True(has("Counterparty", "CpID", "SUPP01"))
            Assert.True(has("Company", "COID", "01"))
            Assert.True(has("TradeType", "TradeType", "STANDARD"))
            Assert.True(has("Driver", "DriverNm", "John Driver"))
            Assert.True(has("EquipmentType", "EqType", "Trailer"))
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
