' Loads one receiving ticket into the main form's plant receiving panel. It can take a lock on the
' ticket first. It then runs one stored procedure that returns a header row followed by detail
' rows, fills the header controls, and builds a list view row for each detail line with a
' tab-delimited record in its Tag. After that it refreshes the item customer combo and checks
' whether the ticket falls in a closed period. State shared across calls includes the module
' fields, the GRESTOREHEADER and GLASTRECEIVING globals, and the shared connection cn, which this
' routine opens and closes itself. Once the new ticket has loaded, the lock on the previously
' shown ticket is released and the new ticket becomes the last one opened.
Option Strict Off
Option Explicit On

Imports Telerik.WinControls.UI

Partial Module PlantReceiving
    ''' <summary>
    ''' Set from the header row's UserID on every load that finds a header row; if no header row is
    ''' returned it keeps the value from the previous ticket.
    ''' </summary>
    Public PRUSERID As String
    Private m_PanStartPoint As New Point
    ''' <summary>
    ''' Route id from the header of the last loaded ticket, converted through CnvStgNum; it stays 0
    ''' until a ticket with a header row is loaded.
    ''' </summary>
    Private PRROUTEID As Long = 0

    ''' <summary>
    ''' bShowPanel set to False loads the data without switching the visible panel, and
    ''' UpdateAccount set to False skips refilling the item customer combo. Any exception resumes
    ''' layout and goes to ErrorHandler instead of propagating, and the Finally block always
    ''' restores the default cursor.
    ''' </summary>
    Sub Properties(ByVal f As frmMain, ByVal ScaleTicketID As String, Optional ByVal bShowPanel As Boolean = True, Optional ByVal UpdateAccount As Boolean = True)
        Dim SqlCmd As SqlClient.SqlCommand
        Dim rs As SqlClient.SqlDataReader
        Dim TicketStatus As String
        Dim Acct As String
        Dim Loc As String
        Dim Dept As String
        Dim ticketdt As Date
        Dim Carr As String
        Dim Equip As String
        Dim Tare As Double
        Dim grosswt As Double
        Dim netwt As Double
        Dim pono As String
        Dim WeighTime As Date?
        Dim ReweighTime As Date?
        Dim RefNo As String
        Dim EquipType As String
        Dim TruckNo As String
        Dim Driver As String
        Dim TradeType As String
        Dim InvoiceItems As Telerik.WinControls.UI.ListViewDataItem()
        Dim InvoiceItem As Telerik.WinControls.UI.ListViewDataItem
        Dim Account As String
        Dim AcctID As String
        Dim AcctLoc As String
        Dim Grade As String
        Dim GradeAlt As String
        Dim PODetailID As String
        Dim DetailID As String
        Dim GradeID As String
        Dim ProdWt As Integer
        Dim ProdWtUOM As String
        Dim BuySellNo As String
        Dim AllocType As String
        Dim NoUnits As Integer
        Dim UnitType As String
        Dim ShortUnitNm As String
        Dim TarePer As String
        Dim AdjWt As Double
        Dim AdjDescription As String
        Dim UseBin As String
        Dim Price As Double
        Dim PriceUOM As String
        Dim AdjNoUnits As Integer
        Dim AdjUnitType As String
        Dim AdjShortUnitNm As String
        Dim PackageGrade As String
        Dim AdjWt2 As Double
        Dim AdjNoUnits2 As Integer
        Dim AdjUnitType2 As String
        Dim TarePer2 As String
        Dim AdjNoUnits2ShortUnitNm As String
        Dim BinTicketID As String
        Dim CalcGradeID As String
        Dim CalcUnitType As String
        Dim UserID As String
        Dim IsPerEachCnv As Boolean
        Dim CnvPricePer As String
        Dim AdjTotalWt As Double
        Dim TotalSold As Double
        Dim hdr_routeid As Long

        Try
            Cursor.Current = Cursors.WaitCursor
            f.SuspendLayout()

            f.PanelPlantRcv.Enabled = True

            ' Slot 0 is written before the lock check, so it already holds this ticket id even
            ' when the lock check fails and the routine exits.
            GRESTOREHEADER(0) = ScaleTicketID   'current ticketid
            If GPESSLOCKING Then
                ' CheckLockRec returns "TrueQ" when the ticket is free to lock; any other value is
                ' shown to the user as whoever holds the lock.
                Dim LockMsg As String = CheckLockRec(ScaleTicketID)
                If LockMsg <> "TrueQ" Then
                    MsgBox("Unable to edit receiving job." & Chr(13) & Chr(10) & "User " & LockMsg & " already has worksheet " & ScaleTicketID & " open.", MsgBoxStyle.Exclamation, "Plant Receiving")
                    Exit Sub
                Else
                    If Not CreateLockRec(ScaleTicketID) Then
                        MsgBox("Unable to edit receiving job." & Chr(13) & Chr(10) & " Cannot create lock on worksheet " & ScaleTicketID & ".", MsgBoxStyle.Exclamation, "Plant Receiving")
                        Exit Sub
                    End If
                End If
            End If

            ' The pending-deletion lists are emptied so that entries gathered for the previously
            ' shown ticket do not carry over to this one.
            ReDim RcvItemsToDelete(0)
            f.PlantWksDeleteList.Clear()
            f.PlantBinDeleteList.Clear()

            Dim qry As String

            ' The procedure returns two result sets in a fixed order, a header row and then the
            ' detail rows, and they are read in that order through NextResult.
            qry = "q_ReceivingGet @ScaleTicketID"
            SqlCmd = New SqlClient.SqlCommand(qry, cn)
            ' A Nothing ticket id is sent as an empty string instead of a null parameter.
            SqlCmd.Parameters.AddWithValue("@ScaleTicketID", If(ScaleTicketID, ""))
            cn.Open()
            rs = SqlCmd.ExecuteReader

            ' If no header row comes back, the header controls keep their previous values, but the
            ' detail result set is still read below.
            If rs.Read Then
                f.IsNewTicket = False
                GRESTOREHEADER(1) = "F"
                TicketStatus = rs("Status").ToString.Trim
                GRESTOREHEADER(2) = TicketStatus
                ' GRESTOREHEADER(2) keeps the raw status; the OPEN default for an empty status
                ' applies only to the local copy used in the checks below.
                If String.IsNullOrEmpty(TicketStatus) Then
                    TicketStatus = "OPEN"
                End If

                ' Only OPEN, COMPLETED and GRADED pass, compared after trimming and upper-casing.
                ' A rejected ticket closes the reader and the connection, shows a message and
                ' resets the form through NewTicket.
                If Trim(UCase(TicketStatus)) <> "OPEN" And Trim(UCase(TicketStatus)) <> "COMPLETED" And Trim(UCase(TicketStatus)) <> "GRADED" Then
                    rs.Close()
                    cn.Close()
                    ' The lock is released only when this ticket is not the one recorded as last
                    ' opened, because that ticket is still on screen and still owns its lock.
                    If GPESSLOCKING And CnvText(ScaleTicketID) <> GLASTRECEIVING Then
                        Call ReleaseLockRec(ScaleTicketID)
                    End If
                    MsgBox("Unable to open receiving ticket " & ScaleTicketID & "." & Chr(13) & Chr(10) & "The ticket is not in OPEN, COMPLETED OR GRADED status.", MsgBoxStyle.Exclamation, "Receiving")
                    NewTicket(f)
                    Exit Sub
                End If

                ticketdt = CDate(rs("ReceiveDtTm"))

                ' An OPEN ticket shows today's date instead of its stored receive date.
                If Trim(UCase(TicketStatus)) = "OPEN" Then
                    ticketdt = Now.Date
                End If

                Acct = rs("CpID").ToString.Trim
                Loc = rs("CpLocation").ToString.Trim
                Dept = rs("COID").ToString.Trim
                ' With GLOCKDEFDEPT on, a ticket whose COID differs from the user's default
                ' department is refused, and the same cleanup runs as for a bad status.
                If GDEFDEPT <> Dept And GLOCKDEFDEPT = True Then
                    rs.Close()
                    cn.Close()
                    If GPESSLOCKING And CnvText(ScaleTicketID) <> GLASTRECEIVING Then
                        Call ReleaseLockRec(ScaleTicketID)
                    End If
                    MsgBox("You do not have permission to view Receiving Tickets of other departments.", MsgBoxStyle.Exclamation, "Receiving")
                    NewTicket(f)
                    Exit Sub
                End If

                PRUSERID = rs("UserID").ToString.Trim
                Carr = rs("CarrierID").ToString.Trim
                Equip = rs("EquipmentNo").ToString.Trim
                EquipType = rs("EquipmentType").ToString.Trim

                f.TimeStampReceive = CnvStgNum(rs("lastedit"))
                Tare = CnvStgNum(rs("TareWt").ToString)
                grosswt = CnvStgNum(rs("GrossWt").ToString)
                netwt = CnvStgNum(rs("NetWt").ToString)
                pono = rs("PONumber").ToString.Trim
                WeighTime = IIf(IsDBNull(rs("GrossWtDtTm")), Nothing, rs("GrossWtDtTm"))
                ReweighTime = IIf(IsDBNull(rs("TareWtDtTm")), Nothing, rs("TareWtDtTm"))
                RefNo = rs("RefNo").ToString.Trim
                TradeType = rs("TradeType").ToString.Trim
                Driver = rs("Driver").ToString.Trim
                f.RouteType = rs("BreakdownType").ToString.Trim
                ' RouteID is read three times: into a local used for the dispatch box and the
                ' combo fill, into f.RouteID inside its own Try that falls back to an empty
                ' string, and into PRROUTEID.
                hdr_routeid = CnvStgNum(rs("RouteID"))
                Try
                    f.RouteID = CnvStgNum(rs("RouteID"))
                Catch ex As Exception
                    f.RouteID = ""
                End Try
                PRROUTEID = CnvStgNum(rs("RouteID"))
                Dim hdr_dispatchno As Long = CnvStgNum(rs("DispatchJobNo"))

                ' The dispatch job number wins over the route id. For example, RouteID 12 with
                ' DispatchJobNo 0 shows "12", and RouteID 12 with DispatchJobNo 45 shows "45".
                ' OldJobNo stores whatever ends up displayed.
                f.txtPRDispatchNo.Text = ""
                If hdr_routeid <> 0 Then
                    f.txtPRDispatchNo.Text = hdr_routeid
                End If
                If hdr_dispatchno <> 0 Then
                    f.txtPRDispatchNo.Text = hdr_dispatchno
                End If
                f.OldJobNo = CnvStgNum(f.txtPRDispatchNo.Text)

                f.FreightChg = CnvStgNum(rs("FreightChg").ToString.Trim)
                f.PRNotes = rs("Notes").ToString.Trim
                ' Image index 22 marks an empty note and 23 marks a ticket that has notes.
                If f.PRNotes.Trim = "" Then
                    f.cmdPRNote.ImageIndex = 22
                Else
                    f.cmdPRNote.ImageIndex = 23
                End If
                f.ScaleTicketNotes = rs("ScaleTicketNotes").ToString.Trim
                f.InvoiceDt = rs("GradeDt").ToString
                f.IsManualContract = IIf(IsDBNull(rs("ManualContract")), False, rs("ManualContract"))
                ' CInt rounds to the nearest integer and sends halves to the even number, so
                ' 1000.5 is stored as 1000.
                f.OldGrossWt = CInt(grosswt)
                f.OldTareWt = CInt(Tare)
                f.IsManualGross = CnvBit(rs("RcvIsManualGross"))
                f.IsManualTare = CnvBit(rs("RcvIsManualTare"))
                TruckNo = CnvText(rs("TruckNo"))

                f.cboPRStatus.SelectedValue = Trim(UCase(TicketStatus))

                f.txtPRReceiveDt.Value = ticketdt
                f.cboPRAccount.SelectedIndex = Find_ComboValueField(f.cboPRAccount, Acct, 1)
                f.cboPRDept.SelectedValue = Dept
                f.cboPRLocation.Text = Loc
                f.cboPRTradeType.SelectedValue = TradeType
                f.cboPREquipType.SelectedValue = EquipType

                If Trim(Carr) <> "" Then
                    f.cboPRCarrier.SelectedIndex = Find_ComboValueField(f.cboPRCarrier, Carr, 1)
                Else
                    f.cboPRCarrier.SelectedIndex = -1
                End If
                f.cboPREquipNo.Text = Equip
                f.txtPREquipNo.Text = Equip

                ' KG weights show no grouping, MT weights show three decimals, and any other unit
                ' uses thousands separators. For example, 12345.6 shows as "12346 KG", "12345.600
                ' MT", or "12,346" followed by the unit.
                If GSCALEWTUOM = "KG" Then
                    f.lblPRTareWt.Text = Format(Tare, "##0") & " " & GSCALEWTUOM
                    f.lblPRGrossWt.Text = Format(grosswt, "##0") & " " & GSCALEWTUOM
                    f.lblPRNetWt.Text = Format(netwt, "##0") & " " & GSCALEWTUOM
                ElseIf GSCALEWTUOM = "MT" Then
                    f.lblPRTareWt.Text = Format(Tare, "##0.000") & " " & GSCALEWTUOM
                    f.lblPRGrossWt.Text = Format(grosswt, "##0.000") & " " & GSCALEWTUOM
                    f.lblPRNetWt.Text = Format(netwt, "##0.000") & " " & GSCALEWTUOM
                Else
                    f.lblPRTareWt.Text = Format(Tare, "#,##0") & " " & GSCALEWTUOM
                    f.lblPRGrossWt.Text = Format(grosswt, "#,##0") & " " & GSCALEWTUOM
                    f.lblPRNetWt.Text = Format(netwt, "#,##0") & " " & GSCALEWTUOM
                End If
                f.txtPRTare.Text = Tare
                f.txtPRGross.Text = grosswt

                f.lblPROrder.Text = pono
                f.PONo = pono

                f.GrossDtRcv = WeighTime
                f.TareDtRcv = ReweighTime
                f.txtPRRefNo.Text = RefNo

                f.TicketType = rs("ScaleTicketType").ToString.Trim
                f.BuySellNo = rs("BuySellNo").ToString.Trim

                f.cboPRTruckNo.Text = TruckNo
                f.txtPRTruckNo.Text = TruckNo

                f.cboPRDriver.SelectedIndex = Find_ComboItem(f.cboPRDriver, Driver)

            End If

            ' Moves to the detail result set; the list is cleared whether or not a header row was
            ' read.
            rs.NextResult()
            f.lvwPRItems.Items.Clear()

            Dim itemctr As Integer = 0

            ' The array starts with one empty slot. itemctr counts only the slots actually filled,
            ' and AddRange runs only when itemctr > 0, so that placeholder is never added on its
            ' own.
            ReDim Preserve InvoiceItems(itemctr)


            While rs.Read

                UserID = rs("UserID").ToString.Trim
                Account = rs("AccountNm").ToString.Trim
                AcctID = rs("AccountID").ToString.Trim
                AcctLoc = rs("AccountLocation").ToString.Trim
                Grade = rs("GradeNm").ToString.Trim
                GradeAlt = rs("GradeAltDesc").ToString.Trim
                pono = rs("PONumber").ToString.Trim
                ' When the header had no PO number, the first detail row that has one fills the
                ' order label and f.PONo.
                If f.PONo.Trim = "" And Trim(pono) <> "" Then
                    f.lblPROrder.Text = pono
                    f.PONo = pono
                End If
                PODetailID = rs("PODetailID").ToString.Trim
                DetailID = CnvStgNum(rs("DetailID").ToString.Trim)
                GradeID = rs("GradeID").ToString.Trim
                ProdWt = CnvNum(rs("PWeight").ToString.Trim)
                ProdWtUOM = rs("PWeightUOM").ToString.Trim
                BuySellNo = rs("BuySellNo").ToString.Trim

                ' For ticket type "1" with no header BuySellNo, the first detail row that has a
                ' value supplies it.
                If f.TicketType = "1" And f.BuySellNo.Trim = "" Then
                    f.BuySellNo = BuySellNo
                End If

                AllocType = rs("AllocType").ToString.Trim
                ' Allocation type "0" displays the alternate grade description instead of the
                ' grade name whenever one exists.
                If AllocType = "0" Then
                    If GradeAlt <> "" Then
                        Grade = GradeAlt
                    End If
                End If

                NoUnits = CnvNum(rs("Units").ToString.Trim)
                UnitType = rs("UnitType").ToString.Trim
                ShortUnitNm = CnvUnitName(UnitType)
                Dim TotalAmount As String = ""
                TarePer = rs("TarePer").ToString.Trim
                AdjWt = CnvStgNum(rs("AdjWt").ToString.Trim)
                AdjDescription = rs("AdjDescription").ToString.Trim
                UseBin = rs("UseAvgBaleWt").ToString.Trim
                Price = CnvStgNum(rs("Price").ToString.Trim)
                PriceUOM = rs("PriceUOM").ToString.Trim

                If PriceUOM = "" Then PriceUOM = "(na)"

                AdjNoUnits = CnvNum(rs("AdjUnits").ToString.Trim)
                AdjUnitType = rs("AdjUnitType").ToString.Trim
                AdjShortUnitNm = CnvUnitName(AdjUnitType)

                PackageGrade = rs("SoldAsPackage").ToString.Trim
                ' The flag is overwritten on every row, so after the loop it reflects only the
                ' last detail row.
                If PackageGrade <> "" Then
                    f.HasSoldAsGrades = True
                Else
                    f.HasSoldAsGrades = False
                End If

                AdjWt2 = CnvNum(rs("AdjWt2").ToString.Trim)
                AdjNoUnits2 = CnvNum(rs("AdjUnits2").ToString.Trim)
                AdjUnitType2 = rs("AdjUnitType2").ToString.Trim
                TarePer2 = CnvNum(rs("TarePer2").ToString.Trim)
                AdjNoUnits2ShortUnitNm = CnvUnitName(AdjUnitType2)

                BinTicketID = CnvNum(rs("BinTicketID").ToString.Trim)
                CalcGradeID = rs("CalcGradeID").ToString.Trim
                CalcUnitType = rs("CalcUnitType").ToString.Trim
                IsPerEachCnv = IIf(IsDBNull(rs("IsPerEachCnv")), False, rs("IsPerEachCnv"))
                CnvPricePer = CnvNum(rs("PerEachCnvPrice").ToString.Trim)

                ' A per-each conversion replaces the price with the conversion price and forces
                ' the price unit to "E".
                If IsPerEachCnv = True Then
                    Price = CnvStgNum(CnvPricePer)
                    PriceUOM = "E"
                End If

                AdjTotalWt = AdjWt + AdjWt2
                ' TotalSold accumulates both adjustment weights over every detail row.
                TotalSold = TotalSold + AdjWt + AdjWt2

                ' Builds a description when there is an adjustment weight but none was entered. A
                ' unit name equal to a single space counts as missing, so the first unit falls
                ' back to "Units". For example, 3 units named " " with no second adjustment gives
                ' "3 Units", and 3 "BL" plus 2 "SK" gives "3 BL, 2 SK".
                If AdjWt > 0 And AdjDescription = "" Then
                    AdjDescription = CStr(AdjNoUnits & " " & IIf(AdjShortUnitNm <> " ", AdjShortUnitNm, "Units") & IIf(AdjNoUnits2 > 0, ", " & AdjNoUnits2, "") & IIf(AdjNoUnits2ShortUnitNm <> " ", " " & AdjNoUnits2ShortUnitNm, ""))

                End If

                TotalAmount = rs("PAmount").ToString.Trim
                ' For allocation type "2", the price and price unit come from the first line of
                ' tab field 27 of the alternate description, split on "/". The amount is negated,
                ' and GradeAlt is replaced by the display grade.
                If AllocType = "2" Then
                    Dim Description As String = GetField(GradeAlt, 27, vbTab)
                    Dim AdjDesc As String = GetField(Description, 1, vbCrLf)
                    GradeAlt = Grade
                    TotalAmount = CnvStgNum(TotalAmount) * -1
                    Price = CnvStgNum(GetField(AdjDesc, 1, "/"))
                    PriceUOM = GetField(AdjDesc, 2, "/")
                End If

                Dim PercentWt As String = " "
                ' For example, a product weight of 2500 against a net of 10000 gives 25. A zero or
                ' empty net leaves the single-space default.
                If AllocType = "0" Then
                    If CnvNum(f.txtPRNet.Text) <> 0 Then
                        PercentWt = Math.Round((ProdWt / CnvNum(f.txtPRNet.Text)) * 100, 1)
                    End If
                End If

                ' This is a fixed-position, tab-delimited record stored in the item Tag. The
                ' literal "0" and GSCALEWTUOM entries hold positions, so inserting or moving a
                ' field shifts every later position.
                Dim ItemData As String = Account & vbTab & AcctID & vbTab & AcctLoc & vbTab & GradeID & vbTab & ProdWt & vbTab & ProdWtUOM & vbTab & NoUnits & vbTab & UnitType & vbTab & Price & vbTab & PriceUOM & vbTab & TotalAmount & vbTab & AllocType & vbTab & GradeAlt & vbTab & TarePer & vbTab & PODetailID & vbTab & "0" & vbTab & GSCALEWTUOM & vbTab & "0" & vbTab & GSCALEWTUOM & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & GSCALEWTUOM & vbTab & "0" & vbTab & "0" & vbTab & DetailID & vbTab & "0" & vbTab & BuySellNo & vbTab & AdjWt & vbTab & AdjDescription & vbTab & "0" & vbTab & "0" & vbTab & pono & vbTab & UseBin & vbTab & AdjNoUnits & vbTab & AdjUnitType & vbTab & AdjShortUnitNm & vbTab & PackageGrade & vbTab & AdjWt2 & vbTab & AdjNoUnits2 & vbTab & AdjUnitType2 & vbTab & AdjNoUnits2ShortUnitNm & vbTab & TarePer2 & vbTab & BinTicketID & vbTab & CalcGradeID & vbTab & CalcUnitType & vbTab & UserID

                ' Ticket type "1" lists only rows that have a GradeID, with grade, weight and
                ' units columns. Other types list every row and put account and location columns
                ' first.
                If f.TicketType = "1" Then
                    If GradeID.Trim <> "" Then
                        InvoiceItem = New Telerik.WinControls.UI.ListViewDataItem
                        InvoiceItem.SubItems.Add(Grade.Trim)
                        If GSCALEWTUOM = "KG" Then
                            InvoiceItem.SubItems.Add(Format(ProdWt, "##0") & " " & GSCALEWTUOM)
                        Else
                            InvoiceItem.SubItems.Add(Format(ProdWt, "#,##0") & " " & GSCALEWTUOM)
                        End If
                        ' The units column is left blank only when there are zero units and no
                        ' unit name.
                        If NoUnits = 0 And ShortUnitNm.Trim = "" Then
                            InvoiceItem.SubItems.Add(" ")
                        Else
                            If GSCALEWTUOM = "KG" Then
                                InvoiceItem.SubItems.Add(Format(NoUnits, "##0") & " " & ShortUnitNm)
                            Else
                                InvoiceItem.SubItems.Add(Format(NoUnits, "#,##0") & " " & ShortUnitNm)
                            End If
                        End If
                        InvoiceItem.Tag = ItemData
                    End If
                Else
                    InvoiceItem = New Telerik.WinControls.UI.ListViewDataItem

                    InvoiceItem.SubItems.Add(Account.Trim)
                    InvoiceItem.SubItems.Add(AcctLoc.Trim)
                    InvoiceItem.SubItems.Add(Grade.Trim)
                    If GSCALEWTUOM = "KG" Then
                        InvoiceItem.SubItems.Add(Format(ProdWt, "##0") & " " & GSCALEWTUOM)
                    Else
                        InvoiceItem.SubItems.Add(Format(ProdWt, "#,##0") & " " & GSCALEWTUOM)
                    End If
                    If NoUnits = 0 And ShortUnitNm.Trim = "" Then
                        InvoiceItem.SubItems.Add(" ")
                    Else
                        If GSCALEWTUOM = "KG" Then
                            InvoiceItem.SubItems.Add(Format(NoUnits, "##0") & " " & ShortUnitNm)
                        Else
                            InvoiceItem.SubItems.Add(Format(NoUnits, "#,##0") & " " & ShortUnitNm)
                        End If
                    End If
                    InvoiceItem.Tag = ItemData
                End If

                ' InvoiceItem is reset after each row, so a skipped type "1" row without a grade
                ' cannot append the previous row's item again.
                If InvoiceItem IsNot Nothing Then
                    ReDim Preserve InvoiceItems(itemctr)
                    InvoiceItems(itemctr) = InvoiceItem
                    itemctr += 1
                End If
                InvoiceItem = Nothing

            End While
            rs.Close()

            ' Uses the route-limited supplier list only when GLIMITACCOUNTS is on, the account is
            ' "(Route)" and the header route id is non-zero; otherwise it loads the full list. The
            ' previously selected text is reselected when it is still present.
            If UpdateAccount Then
                If GLIMITACCOUNTS = True And f.cboPRAccount.SelectedValue = "(Route)" And hdr_routeid <> 0 Then
                    Dim ItemLoc As String = f.cboPRItemCustomer.SelectedText
                    Fill_Suppliers_Route(f.cboPRItemCustomer, hdr_routeid)
                    If ItemLoc <> "" Then
                        If Find_ComboDataField(f.cboPRItemCustomer, ItemLoc, 1) <> -1 Then
                            f.cboPRItemCustomer.SelectedIndex = Find_ComboDataField(f.cboPRItemCustomer, ItemLoc, 1)
                        End If
                    End If
                    ' The connection is reopened if it was left closed, because the open-period
                    ' query below runs on cn.
                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If
                Else
                    Dim ItemLoc As String = f.cboPRItemCustomer.SelectedText
                    Fill_Suppliers(f.cboPRItemCustomer, False, False, False)
                    If ItemLoc <> "" Then
                        If Find_ComboDataField(f.cboPRItemCustomer, ItemLoc, 1) <> -1 Then
                            f.cboPRItemCustomer.SelectedIndex = Find_ComboDataField(f.cboPRItemCustomer, ItemLoc, 1)
                        End If
                        If cn.State = ConnectionState.Closed Then
                            cn.Open()
                        End If

                    End If
                End If

            End If

            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            ' Ticket type "M" hides the order number label and its caption.
            If f.TicketType = "M" Then
                f.lblPROrder.Visible = False
                f.Label101.Visible = False
            Else
                f.lblPROrder.Visible = True
                f.Label101.Visible = True
            End If

            If itemctr > 0 Then
                f.lvwPRItems.Items.AddRange(InvoiceItems)
            End If

            ' The first column of q_GetOpenPeriod is the last closed date. ClosedPeriod becomes
            ' True only for a POSTED ticket whose grade date parses and falls before that date.
            f.ClosedPeriod = False
            Dim LastClosedDate As String = ""
            rs = New SqlClient.SqlCommand("q_GetOpenPeriod", cn).ExecuteReader
            If rs.Read Then
                LastClosedDate = rs(0).ToString.Trim
            End If
            If LastClosedDate <> "" Then
                Dim OpenPostDate As Date? = DateValue(LastClosedDate)
                Dim OpenPeriodNextMonthDate As Date? = DateAdd("m", 1, OpenPostDate)
                If UCase(Trim(TicketStatus)) = "POSTED" And IsDate(f.InvoiceDt) Then
                    If DateValue(f.InvoiceDt) < DateValue(OpenPostDate.Value) Then
                        f.ClosedPeriod = True
                    End If
                End If
            End If

            cn.Close()

            ' CInt throws on an id that is not numeric, such as an empty string, which sends
            ' control to ErrorHandler.
            f.ID = ScaleTicketID
            f.SupplierPaid = IsSupplierPaid(CInt(f.ID))
            f.FreightPaid = IsFreightPaid(CInt(f.ID), f.cboPRCarrier.SelectedValue)
            f.lblPRTicketNo.Text = ScaleTicketID

            ' Weights are recalculated only after the header values and all list items are in
            ' place.
            RecalcWt(f)

            ' FormatTabs(f, 2) and the panel visibility changes switch the screen to plant
            ' receiving only when the caller asks for it.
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

            ' A freshly loaded ticket matches the stored data, so it is flagged as saved and the
            ' save button is formatted to match.
            f.SavedReceive = True
            FormatSave(f.cmdPRSave, True)
            f.ResumeLayout()

            ' The lock of the previously shown ticket is released only after the new one loads
            ' successfully, and then the new ticket is recorded as last opened.
            If GPESSLOCKING And CnvText(ScaleTicketID) <> GLASTRECEIVING And ScaleTicketID <> "" Then
                Call ReleaseLockRec(GLASTRECEIVING)
            End If
            GLASTRECEIVING = ScaleTicketID
        Catch ex As Exception
            ' Layout is resumed here because the exception skipped the ResumeLayout call in the
            ' normal path.
            f.ResumeLayout()
            ErrorHandler("PlantReceiving", "Properties", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Module
