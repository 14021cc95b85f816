' Restores a plant receiving ticket into the main form from two registry values: a "~"-delimited
' header and a "|"-delimited list of item records, each of which is itself "~"-delimited.
' RestoreProperties first takes a worksheet lock when pessimistic locking is on. It then fills the
' header controls and builds one list row per item, with a tab-delimited detail string in the
' row's Tag. Next it compares the invoice date with the open accounting period, calls RecalcWt and
' shows the receiving panel. CalcDetail derives an item's equipment tare and net weight from two
' weight-times-units pairs on the form. Both routines pass exceptions to ErrorHandler.
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI

Partial Module PlantReceiving

    ''' <summary>
    ''' bShowPanel decides whether the plant receiving panel is brought to the front after loading.
    ''' UpdateAccount decides whether the item customer combo is reloaded. Module globals
    ''' GRESTOREHEADER, GRESTOREITEMSLIST and GLASTRECEIVING are written here and shared with other
    ''' code.
    ''' </summary>
    Sub RestoreProperties(ByVal f As frmMain, Optional ByVal bShowPanel As Boolean = True, Optional ByVal UpdateAccount As Boolean = True)
        Dim periodReader As SqlDataReader
        Dim iLDI() As ListViewDataItem
        Dim bTransfer As Boolean
        Dim GrandTotalRcv As Double
        Try
            ' The wait cursor is reset in Finally on every path. Layout is resumed at the normal
            ' end of the method and in Catch.
            Cursor.Current = Cursors.WaitCursor
            f.SuspendLayout()

            ' Pending deletions from the previously loaded ticket are discarded, so that they are
            ' not carried into the ticket being restored.
            ReDim RcvItemsToDelete(0)
            f.PlantWksDeleteList.Clear()
            f.PlantBinDeleteList.Clear()
            f.PanelPlantRcv.Enabled = True
            Dim PRACCOUNT As String, PRLOCATION As String, PRDEPT As String
            Dim dRecvDt As Date
            Dim PRTRUCKLINE As String, PRTRUCKNO As String, PRTRUCKDRVR As String, PREQUIPID As String
            Dim EquipTareWt As Double, GrossWt As Double, NetWt As Double
            Dim PRPONO As String
            Dim GrossDate As Date?, TareDate As Date?
            Dim PRREFNO As String, PRSTATUS As String
            Dim PRLASTMOD As String, PRDISPNO As Long
            Dim PRCUST As String
            Dim RouteNo As Long


            ' Header fields are split on "~" and read by position, 0 through 33. A shorter header
            ' throws on the first missing index, and the outer Catch handles it.
            Dim RestoreHeader As String() = Split(CType(My.Computer.Registry.GetValue( _
            "HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", ""), String), "~")
            GRESTOREHEADER = RestoreHeader
            Dim RestoreItemsList As String = CType(My.Computer.Registry.GetValue( _
            "HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", ""), String)
            ' Split on an empty string returns one empty element. An empty item list therefore
            ' yields one record with only field 0, and reading field 1 in the loop throws to the
            ' outer Catch.
            Dim RestoreItems As String() = Split(RestoreItemsList, "|")
            GRESTOREITEMSLIST = RestoreItems

            ' Field 0 is the ticket number. It keys the lock, f.ID and the paid checks, and is
            ' finally stored in GLASTRECEIVING.
            Dim PRTICK As String = RestoreHeader(0).ToString
            Dim RecordLocked As String
            ' CheckLockRec must return exactly "TrueQ" for the ticket to be free. Any other return
            ' is shown to the user as the name of the lock holder, and the restore is abandoned.
            If GPESSLOCKING Then
                RecordLocked = CheckLockRec(PRTICK)
                If Not RecordLocked = "TrueQ" Then
                    MsgBox("Unable to edit receiving job." & vbNewLine & "User " & RecordLocked & " already has worksheet " &
                           PRTICK & " open.", MsgBoxStyle.Exclamation, "Plant Receiving")
                    Exit Sub
                Else
                    ' Even when the ticket is free, a failure to create the lock abandons the
                    ' restore before any form field is changed.
                    Dim tstLock As Boolean = CreateLockRec(PRTICK)
                    If Not tstLock Then
                        MsgBox("Unable to edit receiving job." & vbNewLine & " Cannot create lock on worksheet " &
                           PRTICK & ".", MsgBoxStyle.Exclamation, "Plant Receiving")
                        Exit Sub
                    End If
                End If
            End If
            f.IsNewTicket = False
            ' Only the exact text "T" in field 1 marks the ticket as new; any other value leaves
            ' IsNewTicket False.
            If RestoreHeader(1).ToString = "T" Then f.IsNewTicket = True
            PRSTATUS = RestoreHeader(2).ToString
            dRecvDt = CDate(RestoreHeader(3).ToString)
            ' Open tickets are shown with today's date instead of the stored one. The stored date
            ' is still parsed by CDate first, so an unparseable field 3 throws even for an open
            ' ticket.
            If Trim(UCase(PRSTATUS)) = "OPEN" Then dRecvDt = Now.Date()
            PRACCOUNT = RestoreHeader(4).ToString
            PRLOCATION = RestoreHeader(5).ToString
            PRDEPT = RestoreHeader(6).ToString

            ' When the user is locked to a default department that differs from the ticket's, the
            ' lock just taken is released and the connection is closed. The form is then reset
            ' through NewTicket instead of showing the ticket.
            If GDEFDEPT <> PRDEPT And GLOCKDEFDEPT = True Then
                If GPESSLOCKING Then ReleaseLockRec(PRTICK)
                If periodReader IsNot Nothing Then periodReader.Close()
                cn.Close()
                MsgBox("You do not have permission to view Receiving Tickets of other departments.", MsgBoxStyle.Exclamation, "Receiving")
                NewTicket(f)
                Exit Sub
            End If

            PRUSERID = RestoreHeader(7).ToString
            PRTRUCKLINE = RestoreHeader(8).ToString
            PRTRUCKNO = RestoreHeader(9).ToString
            PREQUIPID = RestoreHeader(10).ToString
            f.TimeStampReceive = RestoreHeader(11).ToString
            EquipTareWt = CnvStgNum(RestoreHeader(12).ToString)
            GrossWt = CnvStgNum(RestoreHeader(13).ToString)
            NetWt = CnvStgNum(RestoreHeader(14).ToString)
            PRPONO = RestoreHeader(15).ToString
            Try
                ' A blank field gives Nothing. Unparseable text is caught by the inner Try, so the
                ' gross date becomes Nothing rather than aborting the whole restore.
                GrossDate = IIf(RestoreHeader(16).ToString = "", Nothing, Convert.ToDateTime(RestoreHeader(16).ToString))
            Catch ex As Exception
                GrossDate = Nothing
            End Try
            Try
                ' The tare date follows the same rule as the gross date: a blank or unparseable
                ' field 17 gives Nothing.
                TareDate = IIf(RestoreHeader(17).ToString = "", Nothing, Convert.ToDateTime(RestoreHeader(17).ToString))
            Catch ex As Exception
                TareDate = Nothing
            End Try
            PRREFNO = RestoreHeader(18).ToString
            PRLASTMOD = RestoreHeader(19).ToString
            PRTRUCKDRVR = RestoreHeader(20).ToString
            f.RouteType = RestoreHeader(21).ToString
            ' Field 22 feeds both RouteNo and f.RouteID. RouteNo also becomes PRROUTEID and gates
            ' the route-limited customer list below.
            RouteNo = RestoreHeader(22).ToString
            Try
                f.RouteID = RestoreHeader(22).ToString
            Catch ex As Exception
                f.RouteID = ""
            End Try
            PRROUTEID = RouteNo
            PRDISPNO = CnvStgNum(RestoreHeader(23).ToString)
            f.txtPRDispatchNo.Text = ""
            ' A nonzero dispatch number overrides the route number because it is assigned second.
            ' For example, route 12 with dispatch 0 shows "12", and route 12 with dispatch 340
            ' shows "340". If both are zero the box stays blank, and OldJobNo takes whatever
            ' number is shown.
            If RouteNo <> 0 Then f.txtPRDispatchNo.Text = RouteNo
            If PRDISPNO <> 0 Then f.txtPRDispatchNo.Text = PRDISPNO
            f.OldJobNo = CnvStgNum(f.txtPRDispatchNo.Text)

            Dim PRFREIGHTRATE As String = RestoreHeader(24).ToString
            f.FreightChg = CnvStgNum(PRFREIGHTRATE.ToString.Trim)
            f.PRNotes = RestoreHeader(25).ToString
            ' The note button uses image 22 when the notes are blank and image 23 when there is
            ' text.
            If f.PRNotes.Trim = "" Then
                f.cmdPRNote.ImageIndex = 22
            Else
                f.cmdPRNote.ImageIndex = 23
            End If
            f.ScaleTicketNotes = RestoreHeader(26).ToString
            f.InvoiceDt = RestoreHeader(27).ToString
            f.IsManualContract = False
            ' Field 33 is read ahead of fields 28 through 32. Only the exact text "T" marks the
            ' contract as manual.
            If RestoreHeader(33).ToString = "T" Then f.IsManualContract = True

            ' The restored gross and tare are kept as the old values, giving a baseline to compare
            ' against later edits.
            f.OldGrossWt = GrossWt
            f.OldTareWt = EquipTareWt

            f.IsManualGross = CnvBit(RestoreHeader(28).ToString)
            f.IsManualTare = CnvBit(RestoreHeader(29).ToString)
            PRCUST = CnvText(RestoreHeader(30).ToString)

            f.cboPRStatus.SelectedValue = Trim(UCase(PRSTATUS))
            f.txtPRReceiveDt.Value = dRecvDt
            f.cboPRAccount.SelectedIndex = Find_ComboValueField(f.cboPRAccount, PRACCOUNT, 1)
            f.cboPRDept.SelectedValue = PRDEPT
            f.cboPRLocation.Text = PRLOCATION
            f.cboPRTradeType.SelectedValue = PRLASTMOD
            f.cboPREquipType.SelectedValue = PREQUIPID
            If Trim(PRTRUCKLINE) <> "" Then
                f.cboPRCarrier.SelectedIndex = Find_ComboValueField(f.cboPRCarrier, PRTRUCKLINE, 1)
            Else
                f.cboPRCarrier.SelectedIndex = -1
            End If
            f.cboPREquipNo.Text = PRTRUCKNO
            f.txtPREquipNo.Text = PRTRUCKNO
            ' The weight format depends on the unit. For example, 12345.6 shows as "12346 KG", as
            ' "12345.600 MT", or with a thousands separator as "12,346" for any other unit.
            If GSCALEWTUOM = "KG" Then
                f.lblPRTareWt.Text = Format(EquipTareWt, "##0") & " " & GSCALEWTUOM
                f.lblPRGrossWt.Text = Format(GrossWt, "##0") & " " & GSCALEWTUOM
                f.lblPRNetWt.Text = Format(NetWt, "##0") & " " & GSCALEWTUOM

            ElseIf GSCALEWTUOM = "MT" Then
                f.lblPRTareWt.Text = Format(EquipTareWt, "##0.000") & " " & GSCALEWTUOM
                f.lblPRGrossWt.Text = Format(GrossWt, "##0.000") & " " & GSCALEWTUOM
                f.lblPRNetWt.Text = Format(NetWt, "##0.000") & " " & GSCALEWTUOM
            Else
                f.lblPRTareWt.Text = Format(EquipTareWt, "#,##0") & " " & GSCALEWTUOM
                f.lblPRGrossWt.Text = Format(GrossWt, "#,##0") & " " & GSCALEWTUOM
                f.lblPRNetWt.Text = Format(NetWt, "#,##0") & " " & GSCALEWTUOM
            End If
            f.txtPRTare.Text = EquipTareWt
            f.txtPRGross.Text = GrossWt
            f.lblPROrder.Text = PRPONO
            f.PONo = PRPONO
            f.GrossDtRcv = GrossDate
            f.TareDtRcv = TareDate
            f.txtPRRefNo.Text = PRREFNO
            f.TicketType = CnvText(RestoreHeader(31).ToString)
            f.BuySellNo = CnvText(RestoreHeader(32).ToString)

            f.cboPRTruckNo.Text = PRCUST
            f.txtPRTruckNo.Text = PRCUST
            ' The driver is found by item text, while the account and carrier are found by value
            ' field 1. A blank carrier clears the selection with -1.
            f.cboPRDriver.SelectedIndex = Find_ComboItem(f.cboPRDriver, PRTRUCKDRVR)

            f.lvwPRItems.Items.Clear()
            Dim i As Integer = 0
            Dim iRow As Integer = 0

            ' The row array starts with one slot. i counts only the rows actually built, so some
            ' item records can produce no row.
            ReDim Preserve iLDI(i)
            ' Each loop pass handles one "|" record. Every record must have at least 35 "~"
            ' fields, because indexes up to 34 are read and a shorter record throws to the outer
            ' Catch.
            Do While (RestoreItems.Count - 1) >= iRow
                Dim RcvItem As String() = Split(RestoreItems(iRow), "~")
                Dim ItemID As String = RcvItem(0)
                Dim ItemProd As String = RcvItem(1)
                Dim ItemGrade As String = RcvItem(2)
                Dim ItemDescrip As String = RcvItem(3)
                Dim ItemContract As String = RcvItem(4)
                Dim ItemBin As String = RcvItem(5)
                Dim ItemOrder As String = RcvItem(6)
                ' When the header PO is blank, the first item with an order number fills it. Once
                ' it is set, later items no longer change it.
                If f.PONo.Trim = "" And Trim(ItemOrder) <> "" Then
                    f.lblPROrder.Text = ItemOrder
                    f.PONo = ItemOrder
                End If
                Dim ItemEquip As String = RcvItem(7)
                Dim itemWKSID As String = CnvStgNum(RcvItem(8))
                Dim ItemUnitName As String = RcvItem(9)
                Dim ItemWt As Integer = CnvNum(RcvItem(10))
                Dim ItemBuySellNo As String = RcvItem(11)
                Dim ItemBuySellNo_ As String = RcvItem(12)
                'changes for Buy Sell No 
                If f.TicketType = "1" And f.BuySellNo.Trim = "" Then
                    f.BuySellNo = ItemBuySellNo_
                End If
                Dim ItemContMode As String = RcvItem(13)
                ' In contract mode "0", a nonblank bin replaces the contract text that is shown in
                ' the list.
                If ItemContMode = "0" Then
                    If ItemBin <> "" Then ItemContract = ItemBin
                End If
                Dim ItemSold As Integer = CnvNum(RcvItem(14))

                Dim ItemSoldUnit As String = RcvItem(15)
                Dim ItemSoldUnitName As String = CnvUnitName(ItemSoldUnit)
                Dim ItemSoldEquip As String = ""
                Dim ItemBOLNo As String = RcvItem(16)
                Dim ItemWtPct As Double = CnvStgNum(RcvItem(17))

                Dim ItemEquipNo As String = RcvItem(18)
                Dim ItemGrossWt As String = RcvItem(19)
                Dim ItemPlant As Double = CnvStgNum(RcvItem(20))
                Dim ItemWtMode As String = RcvItem(21)
                If ItemWtMode = "" Then ItemWtMode = "(na)"
                Dim ItemEquipQty As Integer = CnvNum(RcvItem(22))
                Dim ItemSoldEquipUnit As String = RcvItem(23)
                Dim ItemSoldEquipUnitName As String = CnvUnitName(ItemSoldEquipUnit)
                Dim ItemSoldAsGrade As String = RcvItem(24)
                ' This flag is overwritten on every record, so after the loop it reflects only the
                ' last record.
                If ItemSoldAsGrade <> "" Then f.HasSoldAsGrades = True Else f.HasSoldAsGrades = False
                Dim ItemSoldEquipWt As Double = CnvNum(RcvItem(25))
                Dim ItemSoldUnit2 As Integer = CnvNum(RcvItem(26))
                Dim ItemEquipMode As String = RcvItem(27)
                Dim ItemSoldEquipWt2 As String = CnvNum(RcvItem(28))
                Dim ItemEquipModeUnit As String = CnvUnitName(ItemEquipMode)
                Dim ItemLocation As String = CnvNum(RcvItem(29))
                Dim ItemBinTable As String = RcvItem(30)
                Dim ItemSupplier As String = RcvItem(31)
                Dim ItemDescripPct As String = CnvNum(RcvItem(33))
                If bTransfer Then
                    ItemPlant = CnvStgNum(ItemDescripPct)
                    ItemWtMode = "E"
                End If
                GrandTotalRcv = GrandTotalRcv + ItemWtPct + ItemSoldEquipWt
                ' When there is a weight percentage but no equipment number, one is composed from
                ' the counts. For example, quantity 3, unit "Pallets", second count 2 and mode
                ' unit "Bins" give "3 Pallets, 2 Bins". A unit name of a single space is treated
                ' as absent, so "Units" is used in its place.
                If ItemWtPct > 0 And ItemEquipNo = "" Then
                    ItemEquipNo = ItemEquipQty & " " & IIf(ItemSoldEquipUnitName <> " ", ItemSoldEquipUnitName, "Units") &
                                    IIf(ItemSoldUnit2 > 0, ", " & ItemSoldUnit2, "") &
                                      IIf(ItemEquipModeUnit <> " ", " " & ItemEquipModeUnit, "")
                End If
                ItemSoldEquip = RcvItem(34)
                ' In contract mode "2", the bin text is tab-delimited. Field 27 holds buy/sell
                ' text, and the first line of that text supplies the plant value and weight mode
                ' as slash-separated fields 1 and 2. The sold equipment value is negated, and the
                ' bin is replaced by the contract.
                If ItemContMode = "2" Then
                    Dim ItemBuysell As String = PublicFunctions.GetField(ItemBin, 27, vbTab)
                    Dim ItemBuysellGrade As String = GetField(ItemBuysell, 1, vbCrLf)
                    ItemBin = ItemContract
                    ItemSoldEquip = PublicFunctions.CnvStgNum(ItemSoldEquip) * -1
                    ItemPlant = PublicFunctions.CnvStgNum(PublicFunctions.GetField(ItemBuysellGrade, 1, "/"))
                    ItemWtMode = PublicFunctions.GetField(ItemBuysellGrade, 2, "/")
                End If
                Dim PctOfNet As String = " "
                If ItemContMode = "0" Then
                    If CnvNum(f.txtPRNet.Text) <> 0 Then
                        PctOfNet = Math.Round(ItemWt / CnvNum(f.txtPRNet.Text) * 100, 1)
                    End If
                End If

                ' The Tag string is positional, with fixed "0" and unit placeholders between the
                ' real fields and ItemID in the last place. Inserting or moving a field shifts
                ' every later position that other code reads from this Tag.
                Dim ItemRcvDetail As String = ItemProd & Chr(9) & ItemGrade & Chr(9) & ItemDescrip & Chr(9) & ItemUnitName & Chr(9) &
                                    ItemWt & Chr(9) & ItemBuySellNo & Chr(9) & ItemSold & Chr(9) & ItemSoldUnit & Chr(9) &
                                    ItemPlant & Chr(9) & ItemWtMode & Chr(9) & ItemSoldEquip & Chr(9) & ItemContMode & Chr(9) &
                                    ItemBin & Chr(9) & ItemBOLNo & Chr(9) & ItemEquip & Chr(9) &
                                    "0" & Chr(9) & GSCALEWTUOM & Chr(9) & "0" & Chr(9) &
                                    GSCALEWTUOM & Chr(9) & "0" & Chr(9) & "0" & Chr(9) &
                                    "0" & Chr(9) & GSCALEWTUOM & Chr(9) & "0" & Chr(9) & "0" & Chr(9) &
                                    itemWKSID & Chr(9) & "0" & Chr(9) & ItemBuySellNo_ & Chr(9) &
                                    ItemWtPct & Chr(9) & ItemEquipNo & Chr(9) & "0" & Chr(9) & "0" & Chr(9) &
                                    ItemOrder & Chr(9) & ItemGrossWt & Chr(9) &
                                    ItemEquipQty & Chr(9) & ItemSoldEquipUnit & Chr(9) & ItemSoldEquipUnitName & Chr(9) & ItemSoldAsGrade & Chr(9) &
                                    ItemSoldEquipWt & Chr(9) & ItemSoldUnit2 & Chr(9) & ItemEquipMode & Chr(9) &
                                    ItemEquipModeUnit & Chr(9) & ItemSoldEquipWt2 & Chr(9) & ItemLocation & Chr(9) &
                                    ItemBinTable & Chr(9) & ItemSupplier & Chr(9) & ItemID

                Dim _Item As ListViewDataItem
                ' TicketType "1" rows show contract, weight and sold columns, but only for records
                ' with a nonblank unit name. Other records leave _Item as Nothing and are skipped.
                ' All other ticket types always get a row that also shows the product and
                ' description.
                If f.TicketType = "1" Then
                    If ItemUnitName.Trim <> "" Then
                        _Item = New ListViewDataItem()
                        _Item.SubItems.Add(ItemContract.Trim)
                        If GSCALEWTUOM = "KG" Then
                            _Item.SubItems.Add(Format(ItemWt, "##0") & " " & GSCALEWTUOM)
                        Else
                            _Item.SubItems.Add(Format(ItemWt, "#,##0") & " " & GSCALEWTUOM)
                        End If
                        ' The sold column holds a single space when the sold quantity is zero and
                        ' there is no sold unit name.
                        If ItemSold = 0 And ItemSoldUnitName.Trim = "" Then
                            _Item.SubItems.Add(" ")
                        Else
                            If GSCALEWTUOM = "KG" Then
                                _Item.SubItems.Add(Format(ItemSold, "##0") & " " & ItemSoldUnitName)
                            Else
                                _Item.SubItems.Add(Format(ItemSold, "#,##0") & " " & ItemSoldUnitName)
                            End If
                        End If
                        _Item.Tag = ItemRcvDetail

                    End If
                Else
                    _Item = New ListViewDataItem()
                    _Item.SubItems.Add(ItemProd.Trim)
                    _Item.SubItems.Add(ItemDescrip.Trim)
                    _Item.SubItems.Add(ItemContract.Trim)
                    If GSCALEWTUOM = "KG" Then
                        _Item.SubItems.Add(Format(ItemWt, "##0") & " " & GSCALEWTUOM)
                    Else
                        _Item.SubItems.Add(Format(ItemWt, "#,##0") & " " & GSCALEWTUOM)
                    End If
                    If ItemSold = 0 And ItemSoldUnitName.Trim = "" Then
                        _Item.SubItems.Add(" ")
                    Else
                        If GSCALEWTUOM = "KG" Then
                            _Item.SubItems.Add(Format(ItemSold, "##0") & " " & ItemSoldUnitName)
                        Else
                            _Item.SubItems.Add(Format(ItemSold, "#,##0") & " " & ItemSoldUnitName)
                        End If
                    End If
                    _Item.Tag = ItemRcvDetail
                End If
                ' Only built rows are stored. ReDim Preserve grows the array by one slot for each
                ' row, so it ends with exactly i filled slots.
                If _Item IsNot Nothing Then
                    ReDim Preserve iLDI(i)
                    iLDI(i) = _Item
                    i += 1
                End If
                ' A variable declared inside a VB loop body keeps its value between passes.
                ' Without this reset, a skipped TicketType "1" record would add the previous row
                ' again.
                _Item = Nothing
                iRow += 1
            Loop
            If UpdateAccount Then
                ' With limited accounts, a "(Route)" account and a nonzero route, customers are
                ' limited to that route. Otherwise the full supplier list is loaded. The previous
                ' customer is reselected by its text only when it is found.
                If GLIMITACCOUNTS And f.cboPRAccount.SelectedValue = "(Route)" And RouteNo <> 0 Then
                    ' The current customer text is captured before the reload, because refilling
                    ' the combo replaces its items.
                    Dim currText As String = f.cboPRItemCustomer.SelectedText()
                    Fill_Suppliers_Route(f.cboPRItemCustomer, RouteNo)
                    If currText <> "" Then
                        Dim iFC As Integer = Find_ComboDataField(f.cboPRItemCustomer, currText, 1)
                        If iFC <> -1 Then
                            f.cboPRItemCustomer.SelectedIndex = iFC
                        End If
                    End If
                    ' cn is reopened if needed, because the open-period query below runs on it.
                    If cn.State = ConnectionState.Closed Then cn.Open()
                Else
                    Dim currText As String = f.cboPRItemCustomer.SelectedText()
                    Fill_Suppliers(f.cboPRItemCustomer, False, False, False)
                    If currText <> "" Then
                        Dim iFC As Integer = Find_ComboDataField(f.cboPRItemCustomer, currText, 1)
                        If iFC <> -1 Then
                            f.cboPRItemCustomer.SelectedIndex = iFC
                        End If
                        If cn.State = ConnectionState.Closed Then cn.Open()
                    End If
                End If
            End If
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' TicketType "M" hides the order number and its label; every other type shows them.
            If f.TicketType = "M" Then
                f.lblPROrder.Visible = False
                f.Label101.Visible = False
            Else
                f.lblPROrder.Visible = True
                f.Label101.Visible = True
            End If
            ' When no rows were built, iLDI still holds its single empty slot, so AddRange is
            ' skipped.
            If i > 0 Then
                f.lvwPRItems.Items.AddRange(iLDI)
            End If
            f.ClosedPeriod = False
            Dim sOpenPeriod As String = ""
            ' q_GetOpenPeriod is read for only the first column of the first row. If no row comes
            ' back or the value is blank, ClosedPeriod stays False.
            periodReader = New SqlCommand("q_GetOpenPeriod", cn).ExecuteReader()
            If periodReader.Read() Then sOpenPeriod = (periodReader.Item(0).ToString.Trim)
            If sOpenPeriod <> "" Then
                Dim dOpenPeriod As Date? = CDate(DateValue(sOpenPeriod))

                ' A ticket is in a closed period only when it is posted and its invoice date is a
                ' valid date earlier than the open period's start. For example, an invoice dated
                ' one day before that start sets ClosedPeriod.
                If UCase(Trim(PRSTATUS)) = "POSTED" And IsDate(f.InvoiceDt) Then
                    If CDate(DateValue(f.InvoiceDt)) < CDate(DateValue(dOpenPeriod.Value)) Then
                        f.ClosedPeriod = True
                    End If
                End If
            End If
            ' cn is closed before the paid checks and RecalcWt, which run after the ticket ID and
            ' carrier are set.
            cn.Close()
            f.ID = PRTICK
            ' The supplier check is keyed by ticket only. The freight check also needs the carrier
            ' value selected earlier from field 8.
            f.SupplierPaid = IsSupplierPaid(f.ID)
            f.FreightPaid = IsFreightPaid(f.ID, f.cboPRCarrier.SelectedValue)
            f.lblPRTicketNo.Text = PRTICK
            ' RecalcWt runs after the list rows are added, so it sees the restored items.
            RecalcWt(f)
            If bShowPanel Then
                FormatTabs(f, 2)
                f.PanelLogin.Visible = False
                f.PanelSettings.Visible = False
                f.PanelReceiving.Visible = False
                f.PanelOpen.Visible = False
                f.PanelPlantShip.Visible = False
                f.PanelPlantShip.Visible = False
                f.PanelPlantRcv.Visible = True
            End If
            ' A freshly restored ticket starts as unsaved, with the save button formatted to
            ' match.
            f.SavedReceive = False
            FormatSave(f.cmdPRSave, False)
            f.ResumeLayout()

            ' GLASTRECEIVING holds the ticket whose lock was taken last. When a different,
            ' nonblank ticket is loaded, the earlier lock is released before this ticket is
            ' recorded as the last one.
            If GPESSLOCKING And CnvText(PRTICK) <> GLASTRECEIVING And PRTICK <> "" Then
                ReleaseLockRec(GLASTRECEIVING)
            End If
            GLASTRECEIVING = PRTICK
        Catch ex As Exception
            f.ResumeLayout()
            ErrorHandler("PlantReceiving", "Properties", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Item net weight equals item weight minus two equipment tares, each found as weight times
    ''' unit count. For example, 45 x 10 = 450 and 20 x 5 = 100 give a total tare of 550, so an item
    ''' weight of 5000 leaves a net of 4450.
    ''' </summary>
    Sub CalcDetail(ByVal f As frmMain)
        Try
            ' The tares are Double, so a fractional tare is kept; the unit counts are Integer.
            Dim EquipWt As Double = CnvStgNum(f.txtPRItemEquipWt.Text)
            Dim EquipUnit As Integer = CnvStgNum(f.txtPRItemEquipUnit.Text)
            Dim EquipAdjWt As Double = EquipWt * EquipUnit
            ' KG tares are shown without separators and other units with thousands separators,
            ' matching the header weight formats apart from MT.
            If GSCALEWTUOM = "KG" Then
                f.txtPRItemEquipAdjWt.Text = Format(EquipAdjWt, "##0")
            Else
                f.txtPRItemEquipAdjWt.Text = Format(EquipAdjWt, "#,##0")
            End If

            EquipWt = CnvStgNum(f.txtPRItemEquipWt2.Text)
            EquipUnit = CnvStgNum(f.txtPRItemEquipUnit2.Text)
            Dim EquipAdjWt2 As Double = EquipWt * EquipUnit
            If GSCALEWTUOM = "KG" Then
                f.txtPRItemEquipAdjWt2.Text = Format(EquipAdjWt2, "##0")
                f.txtPRItemEquipAdjWtTotal.Text = Format(EquipAdjWt + EquipAdjWt2, "##0")
            Else
                f.txtPRItemEquipAdjWt2.Text = Format(EquipAdjWt2, "#,##0")
                f.txtPRItemEquipAdjWtTotal.Text = Format(EquipAdjWt + EquipAdjWt2, "#,##0")
            End If
            ' The net is written unformatted. It goes negative when the tares exceed the item
            ' weight.
            f.txtPRItemNetWt.Text = CnvStgNum(f.txtPRItemWt.Text) - EquipAdjWt - EquipAdjWt2
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "CalcDetail", ex.Message, 1, ex)
        End Try
    End Sub

End Module
