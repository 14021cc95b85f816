' Drives the check screen of the main form. It looks up a stocked item by serial number and/or
' item id through q_eDock_GetCheck and loads its attributes into the form. Save writes the checked
' values back inside a transaction, and PrintLabel builds an inventory label from a template
' stored in the database. Search has to run before Save, UpdateWarehouse or PrintLabel, because it
' fills the module-level warehouse, detail-id and unit fields those methods send. Every database
' step uses the shared Declarations.cn connection, opening it just before a command and closing it
' after. Save is also called from Search, ClearClicked and PrintLabel when pending edits or a
' label need the current values stored first.
Imports System.IO
Imports System.Data.SqlClient

Module Check

    ''' <summary>
    ''' Set only by the warehouse question at the end of Search and reset to False at the start of
    ''' each Search. When True, Save also moves the item to the current warehouse inside its own
    ''' transaction. Nothing resets it after a save, so saving the same item again repeats the move
    ''' until the next Search.
    ''' </summary>
    Private SaveNewWhse As Boolean = False
    ''' <summary>
    ''' Filled from column 39 of the check result. Search compares it with the current warehouse
    ''' CPID, and Save and UpdateWarehouse send it as the previous warehouse. The text "WKS"
    ''' suppresses the warehouse question in Search.
    ''' </summary>
    Private ItemWarehouseID As String    'Stores initial warehouse of item on different warehouse
    Private WKSDetailID As Integer
    ''' <summary>
    ''' The item's own weight unit from column 10, kept unconverted so Save can turn the displayed
    ''' scale-unit net weight back into the item's unit.
    ''' </summary>
    Private ItemUOM As String

    ''' <summary>
    ''' Runs q_eDock_GetCheck with the serial number, item id and selected batch, then branches on
    ''' column 0 of the first row. A status text ends the search with a message or hands off to the
    ''' missing-item dialog. Any other value means the row is the item, and its columns 0 to 44 fill
    ''' the form. The warehouse fields are reset first, so a search that stops early never carries
    ''' the previous item's warehouse answer into Save.
    ''' </summary>
    Public Sub Search(ByVal f As frmMain)
        SaveNewWhse = False
        ItemWarehouseID = ""
        Try
            ' These locals hold the item's columns by meaning; several are only read here, while
            ' the form boxes receive the same columns directly.
            Dim cmdReader As SqlDataReader
            Dim cmdString As String
            Dim InventoryId As String
            Dim InventoryDesc As String
            Dim UnitTypeName As String
            Dim SerialNo As String
            Dim Units As Integer
            Dim UnitTypeId As String
            Dim WHLoc As String
            Dim BuyTicketNo As String
            Dim NetWt As Decimal
            Dim NetUOM As String
            Dim Comments As String
            Dim CoreSize As Decimal
            Dim BasisWt As Decimal
            Dim ItemClass As String
            Dim Condition As String
            Dim Finish As String
            Dim Color As String
            Dim InvoiceDesc As String
            Dim DateReceived As String
            Dim SheetCount As Integer
            Dim MWeight As Decimal
            Dim JobID As String
            Dim ReelNo As String
            Dim HasMergeOpen As Integer
            Dim BasisWtNum As Decimal
            Dim BasisWtUOM As String
            Dim CaliperNum As Decimal
            Dim DiameterNum As Decimal
            Dim DiameterUOM As String
            Dim RollWdUOM As String
            Dim RollCoreSize As Decimal
            Dim CoreSizeUOM As String
            Dim LinearLen As Decimal
            Dim LenUOM As String
            Dim SheetSize As String
            Dim SheetSizeUOM As String
            Dim CaliperUOM As String
            Dim SessionID As String
            Dim LotSerial As String

            Dim c As SqlCommand
            Dim dr As SqlDataReader

            ' Pending edits are settled first. The style adds OkCancel (1) and AbortRetryIgnore
            ' (2), giving the Yes/No/Cancel button set (3). Only Yes saves and continues, while No
            ' or Cancel both leave without searching.
            If f.ItemChkChanged Then
                If MsgBox("Save change(s)?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Save") = MsgBoxResult.Yes Then
                    Call Save(f, True)
                Else
                    Exit Sub
                End If
            End If
            ' Layout is suspended while the many fields are filled. ResumeLayout is called on the
            ' exit paths below and once at the end of a successful load.
            f.SuspendLayout()

            ' An index below 1 covers both the first entry (0) and no selection (-1), and in that
            ' case the form's ShouldFocusLoc flag is cleared.
            If f.cboChkPhysicalJob.SelectedIndex < 1 Then
                f.ShouldFocusLoc = False
            End If
            ' The batch combo's value is tab-separated, and GetField with index 1 and vbTab takes
            ' the job id from it. The later queries do the same, or pass an empty string when
            ' nothing is selected. The procedure reports problems as a text in column 0 instead of
            ' returning an item row.
            cmdString = "EXEC q_eDock_GetCheck @RollNo, @ItemId, @JobID"
            c = New SqlCommand(cmdString, Declarations.cn)
            c.Parameters.AddWithValue("@RollNo", f.txtChkRollNo.Text)
            c.Parameters.AddWithValue("@ItemId", f.txtChkItemId.Text)
            c.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
            ' Open is unconditional here, so the shared connection has to be closed when Search
            ' starts; the status branches below close it again before returning.
            Call Declarations.cn.Open()
            cmdReader = c.ExecuteReader
            If cmdReader.Read Then

                ' Column 0 doubles as a status field. The texts tested below are answers from the
                ' procedure, and any other value is taken as the item id.
                If cmdReader(0).ToString.Trim = "Different Results" Then
                    MsgBox("Serial Number and Item-ID are linked to different objects.", vbInformation, "Error")
                    f.ResumeLayout()
                    Call Declarations.cn.Close()
                    Exit Sub
                End If

                If cmdReader(0).ToString.Trim = "No Search Terms Entered" Then
                    MsgBox("Enter a Serial Number or Item-ID to search.", vbInformation, "Info")
                    f.ResumeLayout()
                    Call Declarations.cn.Close()
                    Exit Sub
                End If

                ' A serial number with no match while cmdCheck is enabled. With a batch selected,
                ' the user may create the missing item; otherwise only a "not found" message is
                ' shown.
                If cmdReader(0).ToString.Trim = "No Results Found" And f.txtChkRollNo.Text <> "" And f.cmdCheck.Enabled = True Then
                    ' SelectedIndex <> 0 also passes for -1 (no selection). The roll number,
                    ' column 1 of the status row, the job id and the current session are handed to
                    ' frmMissingItem.
                    If f.cboChkPhysicalJob.SelectedIndex <> 0 Then
                        f.ResumeLayout()
                        If MsgBox(String.Format("An Inventory Item was not found for serial no. {0}. Do you want to create a missing item?", f.txtChkRollNo.Text), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Check") = MsgBoxResult.No Then
                            Call Declarations.cn.Close()
                            Exit Sub
                        End If
                        Dim form As New frmMissingItem(f.txtChkRollNo.Text, cmdReader(1).ToString, IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)), f.txtSessionID.Text)
                        form.ShowDialog()
                        form.Dispose()

                        'retrieve data again for session id and subtotal
                        cmdString = "EXEC q_eDock_GetSession @SessionID, @ItemId, @JobID"
                        ' The missing-item dialog can change the session, so its id, weight and
                        ' quantity are reloaded and shown as whole numbers through the "##0"
                        ' format.
                        c = New SqlCommand(cmdString, Declarations.cn)
                        c.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                        c.Parameters.AddWithValue("@ItemId", f.txtChkItemId.Text)
                        c.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                        ' State 1 is ConnectionState.Open, so Open is called only when the
                        ' connection is not already open; calling Open on an open connection
                        ' throws.
                        If cn.State <> 1 Then
                            Call cn.Open()
                        End If
                        dr = c.ExecuteReader
                        If dr.Read Then
                            f.txtSessionID.Text = dr(0).ToString.Trim
                            f.txtSessionWeight.Text = Format(CnvStgNum(dr(1).ToString.Trim), "##0")
                            f.txtSessionQuantity.Text = Format(CnvStgNum(dr(2).ToString.Trim), "##0")
                        End If
                        dr.Close()
                        Call Declarations.cn.Close()

                        ' This path ends the search without loading any item, so the form stays in
                        ' search mode with its keys still editable.
                        f.ShouldFocusLoc = False

                        Exit Sub
                    Else
                        MsgBox("Inventory Item not found.", vbInformation, "Not Found")
                        f.ResumeLayout()
                        Call Declarations.cn.Close()
                        Exit Sub
                    End If
                End If

                ' Without a serial number a miss only reports that nothing was found, because the
                ' missing-item offer needs a serial number to create the item.
                If cmdReader(0).ToString.Trim = "No Results Found" And f.txtChkRollNo.Text = "" And f.cmdCheck.Enabled = True Then
                    MsgBox("Inventory Item not found.", vbInformation, "Not Found")
                    f.ResumeLayout()
                    Call Declarations.cn.Close()
                    Exit Sub
                End If

                ' The item already belongs to a physical count job. Column 1 is saved as a text
                ' flag before the reader and connection are closed, since the branches below
                ' reopen the connection for the dialog and the session reload.
                If cmdReader(0).ToString.Trim = "Exists in PJC" And f.txtChkRollNo.Text <> "" And f.cboChkPhysicalJob.SelectedIndex <> 0 Then
                    f.ResumeLayout()
                    Dim Jobtrans As String = cmdReader(1).ToString.Trim
                    cmdReader.Close()

                    Call Declarations.cn.Close()

                    ' The flag is compared with the exact lowercase text "false". That case asks
                    ' before opening frmMissingItem, while any other value opens the dialog with
                    ' no question. Either way the session fields are reloaded afterwards and no
                    ' check fields are filled.
                    If Jobtrans = "false" Then
                        ' Index 0 was already excluded by the outer test, so this test turns away
                        ' only an index of -1.
                        If f.cboChkPhysicalJob.SelectedIndex > 0 Then
                            f.ResumeLayout()
                            If MsgBox(String.Format("An Inventory Item was not found for serial no. {0}. Do you want to create a missing item?", f.txtChkRollNo.Text), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Check") = MsgBoxResult.No Then
                                Call Declarations.cn.Close()
                                cmdReader.Close()
                                Exit Sub
                            End If
                            Dim form As New frmMissingItem(f.txtChkRollNo.Text, Jobtrans, IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)), f.txtSessionID.Text)
                            form.ShowDialog()
                            form.Dispose()

                            'retrieve data again for session id and subtotal
                            cmdString = "EXEC q_eDock_GetSession @SessionID, @ItemId, @JobID"
                            c = New SqlCommand(cmdString, Declarations.cn)
                            c.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                            c.Parameters.AddWithValue("@ItemId", f.txtChkItemId.Text)
                            c.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                            If cn.State <> 1 Then
                                Call cn.Open()
                            End If
                            dr = c.ExecuteReader
                            If dr.Read Then
                                f.txtSessionID.Text = dr(0).ToString.Trim
                                f.txtSessionWeight.Text = Format(CnvStgNum(dr(1).ToString.Trim), "##0")
                                f.txtSessionQuantity.Text = Format(CnvStgNum(dr(2).ToString.Trim), "##0")
                            End If
                            dr.Close()
                            Call Declarations.cn.Close()

                            f.ShouldFocusLoc = False
                            Exit Sub
                        Else
                            MsgBox("Inventory Item not found.", vbInformation, "Not Found")
                            f.ResumeLayout()
                            Call Declarations.cn.Close()
                            Exit Sub
                        End If
                    Else
                        ' A flag other than "false" goes straight to the missing-item dialog with
                        ' the flag text as its second argument, and no confirmation is asked.
                        Dim form As New frmMissingItem(f.txtChkRollNo.Text, Jobtrans, IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)), f.txtSessionID.Text)
                        form.ShowDialog()
                        form.Dispose()

                        'retrieve data again for session id and subtotal
                        cmdString = "EXEC q_eDock_GetSession @SessionID, @ItemId, @JobID"
                        c = New SqlCommand(cmdString, Declarations.cn)
                        c.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                        c.Parameters.AddWithValue("@ItemId", f.txtChkItemId.Text)
                        c.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                        If cn.State <> 1 Then
                            Call cn.Open()
                        End If
                        dr = c.ExecuteReader
                        If dr.Read Then
                            f.txtSessionID.Text = dr(0).ToString.Trim
                            f.txtSessionWeight.Text = Format(CnvStgNum(dr(1).ToString.Trim), "##0")
                            f.txtSessionQuantity.Text = Format(CnvStgNum(dr(2).ToString.Trim), "##0")
                        End If
                        dr.Close()
                        Call Declarations.cn.Close()

                        f.ShouldFocusLoc = False

                    End If
                    Call Declarations.cn.Close()
                    Exit Sub
                End If

                ' Items tied to a count job can only be shown with a batch selected; index 0
                ' counts as no batch here.
                If cmdReader(0).ToString.Trim = "Exists in PJC" And f.cboChkPhysicalJob.SelectedIndex = 0 Then
                    MsgBox("Check Batch must be selected to view this item.", vbInformation, "Error")
                    f.ResumeLayout()
                    Call Declarations.cn.Close()
                    Exit Sub
                End If

                ' From here the row is the item. Columns are read by position, so the column order
                ' returned by q_eDock_GetCheck has to match these indexes exactly.
                f.txtChkItemId.Text = cmdReader(0).ToString.Trim
                InventoryId = cmdReader(1).ToString.Trim
                InventoryDesc = cmdReader(2).ToString.Trim
                UnitTypeName = cmdReader(3).ToString.Trim
                SerialNo = cmdReader(4).ToString.Trim
                ' Units is an Integer filled from text by implicit conversion, so a blank or
                ' non-numeric column throws and ends in the catch at the bottom of Search.
                Units = cmdReader(5).ToString.Trim
                f.txtChkUnits.Text = Format(CnvStgNum(cmdReader(5).ToString.Trim), "##0")
                UnitTypeId = cmdReader(6).ToString.Trim
                WHLoc = cmdReader(7).ToString.Trim
                f.txtChkLoc.Text = cmdReader(7).ToString.Trim
                BuyTicketNo = cmdReader(8).ToString.Trim
                NetWt = cmdReader(9).ToString.Trim
                ItemUOM = cmdReader(10).ToString.Trim
                NetUOM = cmdReader(10).ToString.Trim
                ' The net weight is shown in the scale unit. When column 10 differs from
                ' GSCALEWTUOM, the value is converted and the unit is cut to its first letter.
                ' ItemUOM keeps the original so Save can reverse the conversion.
                If NetUOM <> GSCALEWTUOM Then
                    NetWt = CnvToUom(NetWt, NetUOM, GSCALEWTUOM)
                    NetUOM = Left(GSCALEWTUOM, 1)
                End If
                f.txtChkNet.Text = NetWt
                Comments = cmdReader(11).ToString.Trim
                f.txtChkComments.Text = cmdReader(11).ToString.Trim
                f.txtChkRollComments.Text = cmdReader(11).ToString.Trim
                CoreSize = CnvNum(cmdReader(12).ToString.Trim)
                BasisWt = CnvNum(cmdReader(13).ToString.Trim)
                ' A zero basis weight falls back to the net weight. This changes only the local
                ' BasisWt; the basis-weight boxes are filled from column 25 below.
                If NetWt > 0 And BasisWt = 0 Then
                    BasisWt = NetWt
                End If
                ItemClass = cmdReader(14).ToString.Trim
                Condition = cmdReader(15).ToString.Trim
                Finish = cmdReader(16).ToString.Trim
                Color = cmdReader(17).ToString.Trim
                InvoiceDesc = cmdReader(18).ToString.Trim
                DateReceived = cmdReader(19).ToString.Trim
                SheetCount = CnvNum(cmdReader(20))
                MWeight = CnvNum(cmdReader(21))
                JobID = cmdReader(22).ToString.Trim
                ReelNo = cmdReader(23).ToString.Trim
                f.txtChkRollNo.Text = cmdReader(23).ToString.Trim
                ' Column 24 counts as open only when its text is exactly "True" after CnvText; any
                ' other text, including empty, gives 0.
                HasMergeOpen = IIf(CnvText(cmdReader(24).ToString.Trim) = "True", 1, 0)
                BasisWtNum = CnvNum(cmdReader(25).ToString.Trim)
                ' Column 25 fills both the roll and sheet basis-weight boxes, and column 27 fills
                ' both caliper boxes, so either mode shows the same numbers.
                f.txtChkRollBW.Text = CnvNum(cmdReader(25).ToString.Trim)
                f.txtChkSheetBW.Text = CnvNum(cmdReader(25).ToString.Trim)
                BasisWtUOM = cmdReader(26).ToString.Trim
                CaliperNum = CnvNum(cmdReader(27).ToString.Trim)
                f.txtChkRollCaliper.Text = CnvNum(cmdReader(27).ToString.Trim)
                f.txtChkSheetCaliper.Text = CnvNum(cmdReader(27).ToString.Trim)
                DiameterNum = CnvNum(cmdReader(28).ToString.Trim)
                f.txtChkRollDiameter.Text = CnvNum(cmdReader(28).ToString.Trim)
                DiameterUOM = cmdReader(29).ToString.Trim
                BasisWtNum = CnvNum(cmdReader(30).ToString.Trim)
                ' Column 30 is the value shown in the roll width box, and column 31 is its unit.
                f.txtChkRollRW.Text = CnvNum(cmdReader(30).ToString.Trim)
                RollWdUOM = cmdReader(31).ToString.Trim
                RollCoreSize = CnvNum(cmdReader(32).ToString.Trim)
                CoreSizeUOM = cmdReader(33).ToString.Trim
                LinearLen = CnvNum(cmdReader(34).ToString.Trim)
                LenUOM = cmdReader(35).ToString.Trim
                SheetSize = cmdReader(36).ToString.Trim
                SheetSizeUOM = cmdReader(37).ToString.Trim
                CaliperUOM = cmdReader(38).ToString.Trim
                ' Columns 39 to 44 drive the later steps: the item's warehouse for the move
                ' question, the batch it was already counted in, M weight and sheet count shown as
                ' whole numbers, the detail id that Save sends back, and its session.
                ItemWarehouseID = cmdReader(39).ToString.Trim
                Dim ExistingBatch As String = cmdReader(40).ToString.Trim
                f.txtChkMWeight.Text = Format(CnvStgNum(cmdReader(41).ToString.Trim), "##0")
                f.txtChkSheetCount.Text = Format(CnvStgNum(cmdReader(42).ToString.Trim), "##0")
                ' CInt throws on a blank or non-numeric column 43. That lands in the outer catch
                ' before any control is locked or the buttons change.
                WKSDetailID = CInt(cmdReader(43).ToString.Trim)
                SessionID = cmdReader(44).ToString.Trim
                ' A second row means more than one item matched. Only a note is shown, the first
                ' row's values stay loaded, and any error from this extra Read is ignored.
                Try
                    If cmdReader.Read() Then
                        MsgBox(String.Format("Note: Items with duplicate Serial Nos. exists. Please check in valneFen for details.", ExistingBatch), vbInformation, "Duplicate Serial No")
                    End If
                Catch ex As Exception


                End Try

                ' The reader is closed before the next command, because both use the same
                ' connection.
                cmdReader.Close()
                Call Declarations.cn.Close()

                'Retrieve previously entered session
                cmdString = "EXEC q_eDock_GetSession @SessionID, @ItemId, @JobID"
                ' The form's current session id, the item id and the batch job id are sent, and
                ' the first row returns the session the item belongs to with its weight and
                ' quantity totals.
                c = New SqlCommand(cmdString, Declarations.cn)
                c.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                c.Parameters.AddWithValue("@ItemId", f.txtChkItemId.Text)
                c.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                Call Declarations.cn.Open()
                dr = c.ExecuteReader
                If dr.Read Then
                    ' If the form already holds a different non-empty session, the user is asked.
                    ' No closes the connection, clears the fields and ends the search; Yes keeps
                    ' the form's session and continues. Otherwise the returned values are adopted:
                    ' a form with an empty session that gets "S2" back shows "S2" and its totals.
                    If f.txtSessionID.Text <> "" And f.txtSessionID.Text <> dr(0).ToString.Trim Then
                        If MsgBox(String.Format("This item was previously part of session {0}. Do you want to proceed?", dr(0).ToString.Trim), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Session ID") = MsgBoxResult.No Then
                            Call Declarations.cn.Close()
                            ClearFields(f)
                            Exit Sub
                        End If
                    Else
                        f.txtSessionID.Text = dr(0).ToString.Trim
                        f.txtSessionWeight.Text = Format(CnvStgNum(dr(1).ToString.Trim), "##0")
                        f.txtSessionQuantity.Text = Format(CnvStgNum(dr(2).ToString.Trim), "##0")
                    End If
                End If
                dr.Close()
                Call Declarations.cn.Close()

                'End Of Retrieve

                LotSerial = SerialNo & "-" & Units
                ' Combos are matched by text through Find_ComboValueField and Find_ComboItem. The
                ' free-text boxes next to condition, sheet size, finish, color and class are also
                ' filled, so a value missing from a list still shows.
                f.cboChkUnitType.SelectedIndex = Find_ComboValueField(f.cboChkUnitType, UnitTypeName, 1)
                ' The grade combo is selected by its value (column 1), not by its display text.
                f.cboChkGrade.SelectedValue = InventoryId
                f.cboChkSheetCondition.SelectedIndex = Find_ComboItem(f.cboChkSheetCondition, Condition)
                f.cboChkSheetCondition.Text = Condition
                f.cboChkRollCondition.SelectedIndex = Find_ComboItem(f.cboChkRollCondition, Condition)
                f.cboChkRollCondition.Text = Condition
                f.cboChkRollBWUOM.SelectedIndex = Find_ComboItem(f.cboChkRollBWUOM, BasisWtUOM)
                f.cboChkSheetBWUOM.SelectedIndex = Find_ComboItem(f.cboChkSheetBWUOM, BasisWtUOM)
                f.cboChkRollDiameterUOM.SelectedIndex = Find_ComboItem(f.cboChkRollDiameterUOM, DiameterUOM)
                f.cboChkRollRWUOM.SelectedIndex = Find_ComboItem(f.cboChkRollRWUOM, RollWdUOM)
                f.cboChkSheetSheetSize.SelectedIndex = Find_ComboItem(f.cboChkSheetSheetSize, SheetSize)
                f.txtChkSheetSize.Text = SheetSize
                f.cboChkSheetSheetSizeUOM.SelectedIndex = Find_ComboItem(f.cboChkSheetSheetSizeUOM, SheetSizeUOM)

                f.txtChkRollFinish.Text = Finish
                f.cboChkRollFinish.SelectedIndex = Find_ComboItem(f.cboChkRollFinish, Finish)
                f.txtChkRollCoreSize.Text = RollCoreSize
                f.cboChkRollCoreSizeUOM.SelectedIndex = Find_ComboItem(f.cboChkRollCoreSizeUOM, CoreSizeUOM)
                f.txtChkRollLen.Text = LinearLen
                f.cboChkRollLenUOM.SelectedIndex = Find_ComboItem(f.cboChkRollLenUOM, LenUOM)
                f.txtChkRollColor.Text = Color
                f.cboChkRollColor.SelectedIndex = Find_ComboItem(f.cboChkRollColor, Color)
                f.txtChkRollClass.Text = ItemClass
                f.cboChkRollClass.SelectedIndex = Find_ComboItem(f.cboChkRollClass, ItemClass)

                ' Once an item is loaded, the item id is locked, and the serial number too when a
                ' batch is selected, so Save writes back to the record that was found. The batch
                ' combo is disabled so the job id cannot change until the form is cleared.
                f.txtChkItemId.ReadOnlyText = True

                If Not IsNothing(f.cboChkPhysicalJob.SelectedValue) Then
                    f.txtChkRollNo.ReadOnlyText = True
                End If

                f.cboChkPhysicalJob.Enabled = False

                ' The search button ends disabled but visible, because it is hidden here and shown
                ' again further down; save, print and the check flag become usable.
                f.cmdChkSearch.Enabled = False

                f.cmdChkSearch.Visible = False
                f.txtChkSearchDisabled.Visible = True

                f.cmdChkSave.Enabled = True

                f.txtChkSaveDisabled.Visible = False

                f.cmdChkPrint.Enabled = True
                f.txtChkPrintDisabled.Visible = False

                ' The flag starts as counted (white background, ChkBoxIsChecked True), and the
                ' batch checks below may change it.
                f.cmdChkCheck.Enabled = True
                f.cmdChkCheck.Visible = True
                f.cmdChkCheck.BackgroundImage = My.Resources.RedFlagWhiteBackground52X40
                f.ChkBoxIsChecked = True
                f.cmdChkSearch.Visible = True

                ' Only with a batch selected: q_eDock_CheckPhysicalBatch is asked whether this
                ' item id and serial already appear in the cycle count.
                If f.cboChkPhysicalJob.SelectedIndex > 0 Then
                    Dim cmd As String = "EXEC q_eDock_CheckPhysicalBatch @ItemId, @RollNo"
                    c = New SqlCommand(cmd, Declarations.cn)
                    c.Parameters.AddWithValue("@ItemId", f.txtChkItemId.Text)
                    c.Parameters.AddWithValue("@RollNo", f.txtChkRollNo.Text)

                    Call Declarations.cn.Open()

                    dr = c.ExecuteReader
                    If dr.Read Then
                        ' Column 0 is compared as a number. Zero means the serial is not yet in
                        ' the cycle count and gives the grey flag with ChkBoxIsChecked False; any
                        ' other number keeps the white flag.
                        If dr(0).ToString.Trim = 0 Then
                            'Serial Not exists in Physical cycle count
                            f.cmdChkCheck.BackgroundImage = My.Resources.RedFlagGreyBackground
                            f.ChkBoxIsChecked = False
                        Else
                            f.cmdChkCheck.BackgroundImage = My.Resources.RedFlagWhiteBackground52X40
                            f.ChkBoxIsChecked = True
                        End If
                    End If
                    dr.Close()
                    Call Declarations.cn.Close()

                    ' If the batch the item was already counted in equals the selected batch's job
                    ' id, the flag turns yellow, stays checked and a note names the batch. An
                    ' empty ExistingBatch never matches.
                    If ExistingBatch = GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab) And Not IsNothing(f.cboChkPhysicalJob.SelectedValue) And ExistingBatch <> "" Then
                        f.cmdChkCheck.BackgroundImage = My.Resources.RedFlagYellowBackground
                        f.ChkBoxIsChecked = True
                        MsgBox(String.Format("Note: this item has already been counted for Batch # {0}.", ExistingBatch), vbInformation, "Existing Batch")
                    End If
                End If


                'Check for differing warehouse
                If ItemWarehouseID <> GetWarehouseCPID(GWAREHOUSENM).ToString.Trim And ItemWarehouseID <> "WKS" And Not IsNothing(f.cboChkPhysicalJob.SelectedValue) Then
                    ' The question is skipped when the item's warehouse matches the current one,
                    ' is "WKS", or no batch is selected. Yes sets SaveNewWhse so that the next
                    ' Save moves the item, and No leaves it False.
                    If MsgBox(String.Format("The warehouse for this item is different than the current warehouse. Update to current warehouse upon saving?", f.txtChkRollNo.Text), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Existing Warehouse") = MsgBoxResult.No Then
                        SaveNewWhse = False
                    Else
                        SaveNewWhse = True
                    End If
                End If

                f.ResumeLayout()
            End If
        Catch ex As Exception
            ' Any exception, including the conversions of blank columns above, resumes layout and
            ' is reported through ErrorHandler under the Check/Search labels.
            f.ResumeLayout()
            ErrorHandler("Check", "Search", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Moves one item from the warehouse captured by the last Search (ItemWarehouseID) to the
    ''' current one, in its own transaction. On success it shows a confirmation and closes the
    ''' connection. On any exception it only closes the connection: closing discards the uncommitted
    ''' transaction, and no message appears.
    ''' </summary>
    Public Sub UpdateWarehouse(ByRef lotNo As String, ByRef rollNo As String, ByRef JobID As String)
        Dim trans As SqlClient.SqlTransaction
        Dim isTrans As Boolean = False

        ' State 1 is ConnectionState.Open, so an already open shared connection is reused rather
        ' than opened again.
        If cn.State <> 1 Then
            Call cn.Open()
        End If

        Try
            isTrans = True
            trans = cn.BeginTransaction
            Cursor.Current = Cursors.WaitCursor

            ' Same procedure and parameter names as the warehouse step in Save, but the lot,
            ' serial and job come from the caller; the current warehouse CPID is looked up from
            ' GWAREHOUSENM.
            Using cmd As SqlCommand = New SqlCommand("q_eDock_SaveWarehouse", cn, trans)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@SerialNo", rollNo)
                cmd.Parameters.AddWithValue("@LotNo", lotNo)
                cmd.Parameters.AddWithValue("@CurrentWarehouseCPID", GetWarehouseCPID(GWAREHOUSENM).ToString.Trim)
                cmd.Parameters.AddWithValue("@PreviousWarehouseCPID", ItemWarehouseID)
                cmd.Parameters.AddWithValue("@JobID", JobID)
                cmd.ExecuteNonQuery()
            End Using
            trans.Commit()
            isTrans = False

            MsgBox("Warehouse Updated.", vbInformation, "Info")

            Call Declarations.cn.Close()

        Catch ex As Exception
            Call Declarations.cn.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Asks about unsaved edits, then unlocks the search keys, restores the search-mode buttons and
    ''' empties the fields.
    ''' </summary>
    Public Sub ClearClicked(ByVal f As frmMain)

        If f.ItemChkChanged = True Then
            ' The Yes/No/Cancel result is stored as text: "6" is Yes (save, then clear), "2" is
            ' Cancel (leave everything as is), and "7" for No falls through and clears without
            ' saving.
            Dim msg As String = MsgBox("Save change(s)?", vbOKCancel + vbAbortRetryIgnore + vbQuestion, "Checking")
            If msg = "6" Then
                Call Save(f, True)
            ElseIf msg = "2" Then
                Exit Sub
            End If
        End If

        ' These resets mirror what Search locked: both keys editable, search available, save and
        ' print disabled, and the batch combo usable again.
        f.txtChkItemId.ReadOnlyText = False
        f.txtChkRollNo.ReadOnlyText = False

        f.cmdChkSearch.Enabled = True
        f.cmdChkSearch.Visible = True
        f.txtChkSearchDisabled.Visible = False

        f.cmdChkSave.Enabled = False
        f.txtChkSaveDisabled.Visible = True

        f.cmdChkPrint.Enabled = False
        f.txtChkPrintDisabled.Visible = True

        ' Clearing the changed flag here means the next Search will not ask to save.
        f.ItemChkChanged = False

        f.cboChkPhysicalJob.Enabled = True

        f.txtChkNet.ReadOnlyText = True

        Call ClearFields(f)

    End Sub

    ''' <summary>
    ''' Puts the item fields back to a blank state. Combos go to their first entry, text boxes
    ''' become empty, and the check flag is disabled and grey. The session boxes, the sheet size, M
    ''' weight and sheet count boxes and the module-level fields are left as they are; Search resets
    ''' SaveNewWhse and ItemWarehouseID itself.
    ''' </summary>
    Public Sub ClearFields(ByVal f As frmMain)

        f.cboChkUnitType.SelectedIndex = 0

        ' The grade combo gets no selection (-1) instead of its first entry, so Save cannot send a
        ' grade until one is picked or loaded.
        f.cboChkGrade.SelectedIndex = -1


        f.cboChkSheetCondition.SelectedIndex = 0
        f.cboChkRollCondition.SelectedIndex = 0

        f.cboChkRollBWUOM.SelectedIndex = 0
        f.cboChkSheetBWUOM.SelectedIndex = 0

        f.cboChkRollDiameterUOM.SelectedIndex = 0
        f.cboChkRollRWUOM.SelectedIndex = 0

        f.cboChkSheetSheetSize.SelectedIndex = 0
        f.cboChkSheetSheetSizeUOM.SelectedIndex = 0

        f.cboChkRollClass.SelectedIndex = 0
        f.cboChkRollColor.SelectedIndex = 0

        f.cboChkRollCoreSizeUOM.SelectedIndex = 0
        f.cboChkRollFinish.SelectedIndex = 0
        f.cboChkRollLenUOM.SelectedIndex = 0

        f.txtChkItemId.Text = ""
        f.txtChkUnits.Text = ""
        f.txtChkLoc.Text = ""
        f.txtChkNet.Text = ""

        f.txtChkComments.Text = "" 'General Comments
        f.txtChkRollNo.Text = ""

        f.txtChkRollBW.Text = ""
        f.txtChkSheetBW.Text = ""

        f.txtChkRollCaliper.Text = ""
        f.txtChkSheetCaliper.Text = ""

        f.txtChkRollDiameter.Text = ""
        f.txtChkRollRW.Text = ""

        f.txtChkRollClass.Text = ""
        f.txtChkRollCondition.Text = ""
        f.txtChkRollColor.Text = ""
        f.txtChkRollComments.Text = ""
        f.txtChkRollCoreSize.Text = ""
        f.txtChkRollFinish.Text = ""
        f.txtChkRollLen.Text = ""

        ' The flag returns to its state before any item is loaded; only a successful Search
        ' enables it again.
        f.cmdChkCheck.Enabled = False
        f.cmdChkCheck.BackgroundImage = My.Resources.RedFlagGreyBackground
        f.ChkBoxIsChecked = False

        f.cboChkPhysicalJob.Enabled = True
        f.txtChkNet.ReadOnlyText = True

    End Sub

    ''' <summary>
    ''' Writes the loaded item through q_eDock_SaveCheck, reloads the session totals and, when
    ''' SaveNewWhse is set, moves the warehouse, all in one transaction. Either every step commits,
    ''' or the catch rolls them back. shouldClear True returns the form to search mode afterwards;
    ''' PrintLabel passes False so the values stay on screen for the label.
    ''' </summary>
    Public Sub Save(ByVal f As frmMain, ByVal shouldClear As Boolean)
        Dim cmdString As String
        Dim cmdReader As SqlDataReader
        Dim trans As SqlClient.SqlTransaction
        Dim isTrans As Boolean = False

        Try
            ' Open is unconditional, so the connection has to be closed on entry. If it is already
            ' open, Open throws before the transaction starts, isTrans stays False, and no
            ' rollback is attempted.
            Call Declarations.cn.Open()
            isTrans = True
            trans = cn.BeginTransaction
            Cursor.Current = Cursors.WaitCursor
            Dim IsReceived As Boolean = True


            ' IsReceived is False only when no batch is chosen (index 0 or -1) and the flag is
            ' unchecked. A selected batch or a checked flag sends True; for example, batch index 2
            ' with a grey flag still gives True.
            If f.cboChkPhysicalJob.SelectedIndex < 1 And f.ChkBoxIsChecked = False Then
                IsReceived = False
            End If


            ' The net weight is shown in the scale unit, so it is converted back to the item's own
            ' unit and rounded to five decimals before saving. This overwrites txtChkNet, so the
            ' field shows the item-unit value afterwards unless the form is cleared.
            If ItemUOM <> Left(GSCALEWTUOM, 1) Then
                ' For example, with GSCALEWTUOM "KG" the test compares ItemUOM with "K", so any
                ' other item unit is converted. CDbl throws on an empty net box, which rolls the
                ' transaction back.
                f.txtChkNet.Text = CStr(Math.Round(CnvToUom(CDbl(f.txtChkNet.Text), GSCALEWTUOM, ItemUOM), 5))
            End If


            ' txtChkMode picks the parameter set. All three branches call the same procedure with
            ' the same parameter names, but Roll sends roll dimensions with @IsRoll "Y", Sheet
            ' sends sheet data with "N", and any other mode sends blanks for both.
            If f.txtChkMode.Text = "Roll" Then
                Using cmd As SqlCommand = New SqlCommand("q_eDock_SaveCheck", Declarations.cn, trans)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@LotNo", f.txtChkItemId.Text)
                    cmd.Parameters.AddWithValue("@SerialNo", f.txtChkRollNo.Text)
                    ' @GradeId takes the grade combo's raw value and @InvDesc its selected item's
                    ' text, so a grade has to be selected or SelectedItem is Nothing and the call
                    ' throws.
                    cmd.Parameters.AddWithValue("@GradeId", f.cboChkGrade.SelectedValue)
                    cmd.Parameters.AddWithValue("@InvDesc", f.cboChkGrade.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@BasisWt", f.txtChkRollBW.Text)
                    cmd.Parameters.AddWithValue("@BasisWtUOM", f.cboChkRollBWUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@Diameter", f.txtChkRollDiameter.Text)
                    cmd.Parameters.AddWithValue("@DiameterUOM", f.cboChkRollDiameterUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@RollWd", f.txtChkRollRW.Text)
                    cmd.Parameters.AddWithValue("@RollWdUOM", f.cboChkRollRWUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@Caliper", f.txtChkRollCaliper.Text)
                    ' Roll mode has no sheet data, so a count of 0 and empty sheet size texts are
                    ' sent.
                    cmd.Parameters.AddWithValue("@SheetCount", 0)
                    cmd.Parameters.AddWithValue("@SheetSize", "")
                    cmd.Parameters.AddWithValue("@SheetSizeUOM", "")
                    cmd.Parameters.AddWithValue("@WarehouseLocation", f.txtChkLoc.Text)
                    cmd.Parameters.AddWithValue("@UnitType", GetField(CType(f.cboChkUnitType.SelectedValue, String), 1, vbTab))
                    cmd.Parameters.AddWithValue("@Units", CnvStgNum(f.txtChkUnits.Text))
                    cmd.Parameters.AddWithValue("@RollNo", f.txtChkRollNo.Text)
                    cmd.Parameters.AddWithValue("@Condition", f.cboChkRollCondition.Text)
                    ' Roll mode saves the roll comments box, while the other two modes save the
                    ' general comments box.
                    cmd.Parameters.AddWithValue("@Comment", f.txtChkRollComments.Text)
                    cmd.Parameters.AddWithValue("@NetWt", CnvStgNum(f.txtChkNet.Text))
                    cmd.Parameters.AddWithValue("@UserID", GUSERID)
                    ' The warehouse sent is the current one from GWAREHOUSENM, whatever the item's
                    ' stored warehouse was; moving that stored warehouse is the separate step
                    ' below.
                    cmd.Parameters.AddWithValue("@WarehouseCPID", GetWarehouseCPID(GWAREHOUSENM))
                    cmd.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                    ' @IsChecked is 1 in every branch, so the check flag reaches the database only
                    ' through @IsReceived.
                    cmd.Parameters.AddWithValue("@IsChecked", 1)
                    cmd.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                    ' @SessionWeight and @SessionQuantity repeat this item's net weight and units.
                    cmd.Parameters.AddWithValue("@SessionWeight", CnvStgNum(f.txtChkNet.Text))
                    cmd.Parameters.AddWithValue("@SessionQuantity", CnvStgNum(f.txtChkUnits.Text))
                    cmd.Parameters.AddWithValue("@MWeight", CnvStgNum(f.txtChkMWeight.Text))
                    cmd.Parameters.AddWithValue("@WKSDetailID", WKSDetailID)
                    cmd.Parameters.AddWithValue("@Color", f.txtChkRollColor.Text)
                    cmd.Parameters.AddWithValue("@Len", f.txtChkRollLen.Text)
                    cmd.Parameters.AddWithValue("@LenUOM", f.cboChkRollLenUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@CoreSize", f.txtChkRollCoreSize.Text)
                    cmd.Parameters.AddWithValue("@CoreSizeUOM", f.cboChkRollCoreSizeUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@Finish", f.txtChkRollFinish.Text)
                    cmd.Parameters.AddWithValue("@Class", f.txtChkRollClass.Text)
                    cmd.Parameters.AddWithValue("@IsRoll", "Y")
                    cmd.Parameters.AddWithValue("@IsReceived", IsReceived)

                    cmd.ExecuteNonQuery()
                End Using
            ElseIf f.txtChkMode.Text = "Sheet" Then
                Using cmd As SqlCommand = New SqlCommand("q_eDock_SaveCheck", Declarations.cn, trans)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@LotNo", f.txtChkItemId.Text)
                    cmd.Parameters.AddWithValue("@SerialNo", f.txtChkRollNo.Text)
                    cmd.Parameters.AddWithValue("@GradeId", f.cboChkGrade.SelectedValue)
                    cmd.Parameters.AddWithValue("@InvDesc", f.cboChkGrade.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@BasisWt", f.txtChkSheetBW.Text)
                    cmd.Parameters.AddWithValue("@BasisWtUOM", f.cboChkSheetBWUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@Diameter", "")
                    cmd.Parameters.AddWithValue("@DiameterUOM", "")
                    cmd.Parameters.AddWithValue("@RollWd", "")
                    cmd.Parameters.AddWithValue("@RollWdUOM", "")
                    cmd.Parameters.AddWithValue("@Caliper", f.txtChkSheetCaliper.Text)
                    ' Sheet mode sends the sheet count through CnvNum, the sheet size text and its
                    ' unit, and the sheet caliper and basis weight; roll fields go in as empty
                    ' text.
                    cmd.Parameters.AddWithValue("@SheetCount", CnvNum(f.txtChkSheetCount.Text))
                    cmd.Parameters.AddWithValue("@SheetSize", f.txtChkSheetSize.Text)
                    cmd.Parameters.AddWithValue("@SheetSizeUOM", f.cboChkSheetSheetSizeUOM.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@WarehouseLocation", f.txtChkLoc.Text)
                    cmd.Parameters.AddWithValue("@UnitType", GetField(CType(f.cboChkUnitType.SelectedValue, String), 1, vbTab))
                    cmd.Parameters.AddWithValue("@Units", CnvStgNum(f.txtChkUnits.Text))
                    cmd.Parameters.AddWithValue("@RollNo", f.txtChkRollNo.Text)
                    cmd.Parameters.AddWithValue("@Condition", f.cboChkSheetCondition.Text)
                    cmd.Parameters.AddWithValue("@Comment", f.txtChkComments.Text)
                    cmd.Parameters.AddWithValue("@NetWt", CnvStgNum(f.txtChkNet.Text))
                    cmd.Parameters.AddWithValue("@UserID", GUSERID)
                    cmd.Parameters.AddWithValue("@WarehouseCPID", GetWarehouseCPID(GWAREHOUSENM))
                    cmd.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                    cmd.Parameters.AddWithValue("@IsChecked", 1)
                    cmd.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                    cmd.Parameters.AddWithValue("@SessionWeight", CnvStgNum(f.txtChkNet.Text))
                    cmd.Parameters.AddWithValue("@SessionQuantity", CnvStgNum(f.txtChkUnits.Text))
                    cmd.Parameters.AddWithValue("@MWeight", CnvStgNum(f.txtChkMWeight.Text))
                    cmd.Parameters.AddWithValue("@WKSDetailID", WKSDetailID)
                    cmd.Parameters.AddWithValue("@Color", "")
                    cmd.Parameters.AddWithValue("@Len", "")
                    cmd.Parameters.AddWithValue("@LenUOM", "")
                    cmd.Parameters.AddWithValue("@CoreSize", "")
                    cmd.Parameters.AddWithValue("@CoreSizeUOM", "")
                    cmd.Parameters.AddWithValue("@Finish", "")
                    cmd.Parameters.AddWithValue("@Class", "")
                    cmd.Parameters.AddWithValue("@IsRoll", "N")
                    cmd.Parameters.AddWithValue("@IsReceived", IsReceived)

                    cmd.ExecuteNonQuery()
                End Using
            Else
                ' Any other mode keeps only item id, serial, grade, location, unit type, units,
                ' weights and general comments, with every dimension blank and @IsRoll "N".
                Using cmd As SqlCommand = New SqlCommand("q_eDock_SaveCheck", Declarations.cn, trans)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@LotNo", f.txtChkItemId.Text)
                    cmd.Parameters.AddWithValue("@SerialNo", f.txtChkRollNo.Text)
                    cmd.Parameters.AddWithValue("@GradeId", f.cboChkGrade.SelectedValue)
                    cmd.Parameters.AddWithValue("@InvDesc", f.cboChkGrade.SelectedItem.Text)
                    cmd.Parameters.AddWithValue("@BasisWt", "")
                    cmd.Parameters.AddWithValue("@BasisWtUOM", "")
                    cmd.Parameters.AddWithValue("@Diameter", "")
                    cmd.Parameters.AddWithValue("@DiameterUOM", "")
                    cmd.Parameters.AddWithValue("@RollWd", "")
                    cmd.Parameters.AddWithValue("@RollWdUOM", "")
                    cmd.Parameters.AddWithValue("@Caliper", "")
                    cmd.Parameters.AddWithValue("@SheetCount", 0)
                    cmd.Parameters.AddWithValue("@SheetSize", "")
                    cmd.Parameters.AddWithValue("@SheetSizeUOM", "")
                    cmd.Parameters.AddWithValue("@WarehouseLocation", f.txtChkLoc.Text)
                    cmd.Parameters.AddWithValue("@UnitType", GetField(CType(f.cboChkUnitType.SelectedValue, String), 1, vbTab))
                    cmd.Parameters.AddWithValue("@Units", CnvStgNum(f.txtChkUnits.Text))
                    cmd.Parameters.AddWithValue("@RollNo", f.txtChkRollNo.Text)
                    cmd.Parameters.AddWithValue("@Condition", "")
                    cmd.Parameters.AddWithValue("@Comment", f.txtChkComments.Text)
                    cmd.Parameters.AddWithValue("@NetWt", CnvStgNum(f.txtChkNet.Text))
                    cmd.Parameters.AddWithValue("@UserID", GUSERID)
                    cmd.Parameters.AddWithValue("@WarehouseCPID", GetWarehouseCPID(GWAREHOUSENM))
                    cmd.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))
                    cmd.Parameters.AddWithValue("@IsChecked", 1)
                    cmd.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
                    cmd.Parameters.AddWithValue("@SessionWeight", CnvStgNum(f.txtChkNet.Text))
                    cmd.Parameters.AddWithValue("@SessionQuantity", CnvStgNum(f.txtChkUnits.Text))
                    cmd.Parameters.AddWithValue("@MWeight", CnvStgNum(f.txtChkMWeight.Text))
                    cmd.Parameters.AddWithValue("@WKSDetailID", WKSDetailID)
                    cmd.Parameters.AddWithValue("@Color", "")
                    cmd.Parameters.AddWithValue("@Len", "")
                    cmd.Parameters.AddWithValue("@LenUOM", "")
                    cmd.Parameters.AddWithValue("@CoreSize", "")
                    cmd.Parameters.AddWithValue("@CoreSizeUOM", "")
                    cmd.Parameters.AddWithValue("@Finish", "")
                    cmd.Parameters.AddWithValue("@Class", "")
                    cmd.Parameters.AddWithValue("@IsRoll", "N")
                    cmd.Parameters.AddWithValue("@IsReceived", IsReceived)

                    cmd.ExecuteNonQuery()
                End Using
            End If

            'Retrieve session id and current weight
            cmdString = "EXEC q_eDock_GetSession @SessionID, '', ''"
            ' The session query runs on the transaction, so it sees the uncommitted row just
            ' written. Item and job are passed as empty literals, so only the session id drives
            ' it.
            Dim command = New SqlCommand(cmdString, Declarations.cn, trans)
            command.Parameters.AddWithValue("@SessionID", f.txtSessionID.Text)
            cmdReader = command.ExecuteReader
            If cmdReader.Read Then
                f.txtSessionID.Text = cmdReader(0).ToString.Trim
                ' Decimals follow the scale unit. For a weight of 1234.5678, KG shows "1235", MT
                ' shows "1234.568", and any other unit shows "1,235" with a group separator; the
                ' quantity uses the same format.
                If GSCALEWTUOM = "KG" Then
                    f.txtSessionWeight.Text = Format(CnvStgNum(cmdReader(1).ToString.Trim), "##0")
                    f.txtSessionQuantity.Text = Format(CnvStgNum(cmdReader(2).ToString.Trim), "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    f.txtSessionWeight.Text = Format(CnvStgNum(cmdReader(1).ToString.Trim), "##0.000")
                    f.txtSessionQuantity.Text = Format(CnvStgNum(cmdReader(2).ToString.Trim), "##0.000")
                Else
                    f.txtSessionWeight.Text = Format(CnvStgNum(cmdReader(1).ToString.Trim), "#,##0")
                    f.txtSessionQuantity.Text = Format(CnvStgNum(cmdReader(2).ToString.Trim), "#,##0")
                End If

            End If
            ' The reader is closed before the warehouse command, since both run on the same
            ' connection.
            cmdReader.Close()
            'End Session

            If SaveNewWhse = True Then
                ' The warehouse move joins the same transaction, so a failure there also undoes
                ' the check save. The previous warehouse sent is the one Search captured.
                Using whseCmd As SqlCommand = New SqlCommand("q_eDock_SaveWarehouse", Declarations.cn, trans)
                    whseCmd.CommandType = CommandType.StoredProcedure
                    whseCmd.Parameters.AddWithValue("@SerialNo", f.txtChkRollNo.Text)
                    whseCmd.Parameters.AddWithValue("@LotNo", f.txtChkItemId.Text)
                    whseCmd.Parameters.AddWithValue("@CurrentWarehouseCPID", GetWarehouseCPID(GWAREHOUSENM).ToString.Trim)
                    whseCmd.Parameters.AddWithValue("@PreviousWarehouseCPID", ItemWarehouseID)
                    whseCmd.Parameters.AddWithValue("@JobID", IIf(IsNothing(f.cboChkPhysicalJob.SelectedValue), "", GetField(CType(f.cboChkPhysicalJob.SelectedValue, String), 1, vbTab)))

                    whseCmd.ExecuteNonQuery()
                End Using
            End If

            ' isTrans goes back to False only after Commit, so an exception during the UI reset
            ' below would not try to roll back a committed transaction.
            trans.Commit()
            isTrans = False

            Call Declarations.cn.Close()

            ' The reset mirrors ClearClicked, without its save prompt, and ends with ClearFields.
            If shouldClear = True Then
                f.txtChkRollNo.ReadOnlyText = False
                f.txtChkItemId.ReadOnlyText = False

                f.cmdChkSearch.Enabled = True
                f.cmdChkSearch.Visible = True
                f.txtChkSearchDisabled.Visible = False

                f.cmdChkSave.Enabled = False
                f.txtChkSaveDisabled.Visible = True

                f.cmdChkPrint.Enabled = False
                f.txtChkPrintDisabled.Visible = True

                f.ItemChkChanged = False

                f.cboChkPhysicalJob.Enabled = True

                ClearFields(f)
            End If

            ' The cursor is restored on success here and in each catch block, since Save set the
            ' wait cursor right after opening the connection.
            Cursor.Current = Cursors.Default

        Catch ex As SqlException
            Cursor.Current = Cursors.Default

            If isTrans Then
                trans.Rollback()
            End If

            Call Declarations.cn.Close()
            Call ErrorHandler("Check", "Save", ex.Message, 1, ex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default

            If isTrans Then
                trans.Rollback()
            End If

            Call Declarations.cn.Close()
            Call ErrorHandler("Check", "Save", ex.Message, 1, ex)
        End Try
    End Sub

    Public Sub Setup(ByVal f As frmMain)

    End Sub

    ''' <summary>
    ''' Saves the current item without clearing the form, then writes its values as a temporary
    ''' document row. It renders a label report from the label form's stored XML template, previews
    ''' or prints it, and finally deletes the document row. bSkipPreview or GPRINTDIRECTTOPRINTER
    ''' sends the label straight to the printer.
    ''' </summary>
    Public Sub PrintLabel(ByVal f As frmMain, Optional ByVal bSkipPreview As Boolean = False)

        ' Hold and AddrType start without a value and are filled only when q_WksLabelInfoEdock
        ' returns a row.
        Dim Hold As String
        Dim AddrType As String
        Try
            Dim NewDocId As Long
            Dim NewParm As SqlClient.SqlParameter
            Dim LabelPreview As frmDocumentViewer
            Dim xdtaDocSettings As SqlClient.SqlDataAdapter
            Dim Received As String
            Dim UOM As String
            Dim Grade As String
            Dim TareWt As String
            Dim ClassNm As String
            Dim Color As String
            Dim Comments As String
            Dim Form As String
            Dim Melt As String
            Dim Serial As String
            Dim Condition As String
            Dim UnitNm As String
            Dim NetWt As String
            Dim GrossWt As String
            Dim TranTime As String
            ' Roll and sheet measurements default to "0" or empty text, so unit types without
            ' those fields still send a value for each label parameter.
            Dim Caliper As String = "0"
            Dim Diameter As String = "0"
            Dim DiameterUOM As String = ""
            Dim wdth As String = "0"
            Dim wdthUOM As String = ""
            Dim CoreSize As String = "0"
            Dim CoreSizeUOM As String = ""
            Dim LinLen As String = "0"
            Dim LenUOM As String = ""
            Dim basisWt As String = "0"
            Dim basisWUOM As String = ""
            Dim SheetSize As String = ""
            Dim SheetSizeUOM As String = ""
            Dim SheetWt As String = "0"
            Dim SheetCount As String = ""
            Dim NetWtStg_KG As String = ""
            Dim RollWdthUOM As String = ""
            Dim DiameterCM As String = ""
            Dim GradeID As String = ""
            Dim LabelXML As String
            Dim DestCn As String
            Dim cmd As SqlClient.SqlCommand
            Dim cmdStg As SqlClient.SqlCommand
            Dim dL_Stg As SqlClient.SqlDataReader

            ' The label reads from the form, but saving first stores the checked values. Save
            ' reports its own errors, so printing continues even if that save failed.
            Call Save(f, False)

            ' Printing stops here when the barcode font is not installed; the save above has
            ' already happened.
            If FontExists("Code39AzaleaRegular2") = False Then
                Dim msgTxt As String
                msgTxt = "Unable to print barcode: Barcode font Code39AzaleaRegular2 not installed."
                MsgBox(msgTxt, vbExclamation, "Checking")
                Exit Sub
            End If


            Cursor.Current = Cursors.WaitCursor

            'Get a label format ID to use to access form and help files.
            Dim nLabelFormID As Long = 0
            Dim LabelCommandString As String

            ' GLABELFORMAT picks one of two label form names. A lookup with no row returns
            ' Nothing, which converts to 0 and stops printing below.
            If GLABELFORMAT = "Inbound Label" Then
                LabelCommandString = "xDoc_GetFormIDbyName 'INBNDLABEL'"
            Else
                LabelCommandString = "xDoc_GetFormIDbyName 'EDOCKALTLB'"
            End If

            Call cn.Open()
            nLabelFormID = New SqlClient.SqlCommand(LabelCommandString, cn).ExecuteScalar
            Call cn.Close()

            If nLabelFormID = 0 Then
                MsgBox("Unable to find Label template." + vbCrLf + vbCrLf + "Please contact valneFen.", vbExclamation, "Error")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Dim DocSource As String = "Label"
            ' Both ids start as the item id. The roll copy loses everything from its first hyphen
            ' onward, and the sheet copy keeps the whole id.
            Dim LabelBuySellNo As String = f.txtChkItemId.Text  'FOR ROLL'
            Dim LabelSessionID As String = f.txtChkItemId.Text   'FOR SHEETS'
            ' Characters are dropped one at a time from the end while a hyphen remains, so
            ' "12345-2-1" becomes "12345-2-", then "12345-2", and so on down to "12345". An id
            ' without a hyphen is unchanged.
            Do While LabelBuySellNo.Contains("-")
                LabelBuySellNo = LabelBuySellNo.Remove(LabelBuySellNo.Length - 1, 1)
            Loop
            Dim LabelPONumber As String = f.PONo

            ' "*WASTE" is matched exactly, "(WASTE)" in any letter case, and blank ids also get no
            ' label; the save has already run by then.
            If LabelSessionID = "*WASTE" Or UCase(LabelSessionID) = "(WASTE)" Then
                Exit Sub

            ElseIf Trim(LabelSessionID) = "" Then
                Exit Sub
            End If


            ' The warehouse name printed is the form's label text, not the CPID used by Save.
            Dim WhseNm As String = Trim(f.lblWarehouse.Text)
            Dim WhseLoc As String = "" 'FOR ROLL

            If LabelSessionID <> "*WASTE" And UCase(LabelSessionID) <> "(WASTE)" Then


                UOM = GSCALEWTUOM


                Grade = ""
                ' Grade name and id both come from field 1 of the grade combo's tab-separated
                ' value; the unit name comes from field 1 of the unit combo's display text.
                Grade = GetGradeName(GetField(CType(f.cboChkGrade.SelectedValue, String), 1, vbTab))
                GradeID = GetField(CType(f.cboChkGrade.SelectedValue, String), 1, vbTab)
                UnitNm = CnvUnitName(GetField(f.cboChkUnitType.Text, 1, vbTab).Trim)


                ' Tare (txtChkWt_Adj) and net follow the same scale-unit formats as the session
                ' totals in Save: whole numbers for KG, three decimals for MT, grouped whole
                ' numbers otherwise.
                If GSCALEWTUOM = "KG" Then
                    TareWt = Format(CnvStgNum(f.txtChkWt_Adj.Text), "##0")
                    NetWt = Format(CnvStgNum(f.txtChkNet.Text), "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    TareWt = Format(CnvStgNum(f.txtChkWt_Adj.Text), "##0.000")
                    NetWt = Format(CnvStgNum(f.txtChkNet.Text), "##0.000")
                Else
                    TareWt = Format(CnvStgNum(f.txtChkWt_Adj.Text), "#,##0")
                    NetWt = Format(CnvStgNum(f.txtChkNet.Text), "#,##0")
                End If

                ' The kilogram copy is built from the already formatted net text, so for KG or the
                ' default unit any fraction is gone before conversion; it is shown with two
                ' decimals.
                NetWtStg_KG = Format(CnvToUom(CnvStgNum(NetWt), GSCALEWTUOM, "KG"), "##0.00") 'Convert Net Weight to KG

                ' Gross is the numeric sum of the formatted tare and net texts, turned back into
                ' unformatted text.
                GrossWt = CType(CnvStgNum(TareWt) + CnvStgNum(NetWt), String)

                ClassNm = ""
                Color = ""
                Melt = ""
                Condition = ""
                Form = f.cboFinish.Text ' with the 'Roll/Sheets === Case of Check Form=== 'FOR ROLL

                CoreSize = "0"
                CoreSizeUOM = ""
                LinLen = "0"
                LenUOM = ""
                Received = ""
                SheetSize = "0"
                SheetSizeUOM = ""

                ' Color and the general comments are set for every unit type; a roll then
                ' overrides comments with the roll comments box.
                Color = f.txtChkRollColor.Text
                Comments = f.txtChkComments.Text

                'FOR ROLL
                If GetField(CType(f.cboChkUnitType.SelectedValue, String), 2, vbTab) = "Roll" Then
                    wdth = f.txtChkRollRW.Text
                    wdthUOM = f.cboChkRollRWUOM.Text
                    Condition = f.cboChkRollCondition.Text
                    Diameter = f.txtChkRollDiameter.Text
                    DiameterUOM = f.cboChkRollDiameterUOM.Text
                    basisWt = f.txtChkRollBW.Text
                    basisWUOM = f.cboChkRollBWUOM.Text
                    Caliper = f.txtChkRollCaliper.Text
                    Color = f.txtChkRollColor.Text
                    Comments = f.txtChkRollComments.Text

                ElseIf GetField(CType(f.cboChkUnitType.SelectedValue, String), 2, vbTab) = "Sheet" Then
                    Condition = f.cboChkSheetCondition.Text
                    SheetSize = f.txtChkSheetSize.Text
                    SheetSizeUOM = f.cboChkSheetSheetSizeUOM.Text
                    basisWt = f.txtChkSheetBW.Text
                    basisWUOM = f.cboChkSheetBWUOM.Text
                    Caliper = f.txtChkSheetCaliper.Text
                    SheetWt = f.txtChkMWeight.Text
                    SheetCount = f.txtChkSheetCount.Text

                ElseIf GetField(CType(f.cboChkUnitType.SelectedValue, String), 2, vbTab) = "Plastic" Then

                ElseIf GetField(CType(f.cboChkUnitType.SelectedValue, String), 2, vbTab) = "Default" Then

                End If

                ' The serial printed is the roll number box, for every unit type.
                Serial = f.txtChkRollNo.Text 'FOR ROLL
                WhseLoc = f.txtChkLoc.Text
                ' Width and diameter are also sent in centimetres. CType to Double throws on an
                ' empty box, so a roll with no width or diameter ends in the catch; for sheets
                ' both stay "0".
                RollWdthUOM = CnvToLengthUOM(CType(wdth, Double), wdthUOM, "CM")
                DiameterCM = CnvToLengthUOM(CType(Diameter, Double), DiameterUOM, "CM")
                Dim AvgBaleWt As String = f.txtChkTarePer.Text.Trim
                ' The time comes from the moment of printing, in 24-hour hours and minutes, for
                ' example "14:05".
                TranTime = Date.Now.ToString("HH:mm")
                Dim Unit As Integer = CnvStgNum(f.txtChkUnits.Text)


                ' The hold and address type are looked up by the hyphen-stripped id, not the full
                ' item id.
                cmdStg = New SqlCommand

                With cmdStg
                    .CommandText = "q_WksLabelInfoEdock"
                    .Connection = cn
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@BuysellNo", LabelBuySellNo)
                End With

                Call cn.Open()
                dL_Stg = cmdStg.ExecuteReader

                ' Hold becomes a flag text: "False" gives "0", and anything else gives "1".
                If dL_Stg.Read Then
                    Hold = dL_Stg("Hold")

                    AddrType = CnvText(dL_Stg("AddrType"))

                    If Hold = "False" Then
                        Hold = "0"
                    Else
                        Hold = "1"
                    End If

                End If
                dL_Stg.Close()

                cmdStg = Nothing

                Call cn.Close()

                cmdStg = New SqlClient.SqlCommand

                ' xDoc_SaveDocument creates a document header under the label form and returns its
                ' id through the output parameter. An id of 0 stops printing before any values are
                ' stored.
                With cmdStg
                    .CommandText = "xDoc_SaveDocument"
                    .Connection = cn
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@DocFormID", nLabelFormID)
                    .Parameters.AddWithValue("@SourceID", LabelBuySellNo)
                    .Parameters.AddWithValue("@DocTitle", DocSource)
                    .Parameters.AddWithValue("@CreatedDt", Now)
                    .Parameters.AddWithValue("@CreatedBy", "DALVODOR")
                    .Parameters.AddWithValue("@ModifiedDt", Now)
                    .Parameters.AddWithValue("@ModifiedBy", "DALVODOR")
                    NewParm = New SqlClient.SqlParameter("@DocID", SqlDbType.Int, 5)
                    NewParm.Direction = ParameterDirection.Output
                    .Parameters.Add(NewParm)
                End With
                Call cn.Open()
                Call cmdStg.ExecuteNonQuery()
                NewDocId = CnvNum(NewParm.Value)
                cmdStg = Nothing
                Call cn.Close()




                If NewDocId = 0 Then
                    MsgBox("Unable to save label data." + vbCrLf + vbCrLf + "Please contact valneFen.", vbExclamation, "Error")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If


                cmdStg = New SqlClient.SqlCommand

                ' Each label value is stored against the new document id, and the report reads
                ' them back later through xDoc_GetDocValues with that id.
                With cmdStg
                    .CommandText = "xDoc_SaveLabelDocValues"
                    .Connection = cn
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@DocID", CType(NewDocId, String))
                    .Parameters.AddWithValue("@Class", ClassNm)
                    .Parameters.AddWithValue("@Color", Color)
                    .Parameters.AddWithValue("@Comments", Comments)
                    .Parameters.AddWithValue("@Form", Form)
                    .Parameters.AddWithValue("@Grade", Grade)
                    ' Gross and tare pass through SQLNumMask, while net goes in as the formatted
                    ' text.
                    .Parameters.AddWithValue("@Gross", SQLNumMask(GrossWt, False))
                    .Parameters.AddWithValue("@LotNo", LabelSessionID)
                    .Parameters.AddWithValue("@Melt", Melt)
                    .Parameters.AddWithValue("@Net", NetWt)
                    .Parameters.AddWithValue("@Received", Received)
                    .Parameters.AddWithValue("@Serial", Serial)
                    .Parameters.AddWithValue("@Tare", SQLNumMask(TareWt, False))
                    .Parameters.AddWithValue("@Type", Condition)
                    .Parameters.AddWithValue("@WarehouseNm", WhseNm)
                    .Parameters.AddWithValue("@Dept", GDEFDEPT)
                    .Parameters.AddWithValue("@RollNo", Serial)
                    .Parameters.AddWithValue("@BasisWt", basisWt)
                    .Parameters.AddWithValue("@CoreSize", CoreSize)
                    .Parameters.AddWithValue("@RollWidth", wdth)
                    .Parameters.AddWithValue("@Diameter", Diameter)
                    .Parameters.AddWithValue("@PONo", LabelPONumber)
                    .Parameters.AddWithValue("@Specs", "")
                    ' The lot barcode text is the full item id passed through code128 and then the
                    ' second barcode helper, ready for the barcode field.
                    .Parameters.AddWithValue("@128LotNo", Fix_Barcode(code128(LabelSessionID)))
                    .Parameters.AddWithValue("@Caliper", Caliper)
                    .Parameters.AddWithValue("@BuySellNo", LabelBuySellNo)
                    .Parameters.AddWithValue("@DiameterUOM", DiameterUOM)
                    .Parameters.AddWithValue("@RollWdUOM", wdthUOM) ' use only for check'
                    .Parameters.AddWithValue("@LinearLen", LinLen)
                    .Parameters.AddWithValue("@LengthUOM", LenUOM)
                    .Parameters.AddWithValue("@CoreSizeUOM", CoreSizeUOM)
                    .Parameters.AddWithValue("@InvoiceDesc", Grade) 'FOR ROLL
                    .Parameters.AddWithValue("@WHLoc", WhseLoc)
                    .Parameters.AddWithValue("@Units", Unit)
                    .Parameters.AddWithValue("@SHEETSIZE", SheetSize)
                    .Parameters.AddWithValue("@SHEETSIZEUOM", SheetSizeUOM)
                    .Parameters.AddWithValue("@UserID", GUSERID)
                    .Parameters.AddWithValue("@UserName", GUSERNM)
                    .Parameters.AddWithValue("@Supplier", "Supplier")
                    .Parameters.AddWithValue("@BOL", "BOL")
                    .Parameters.AddWithValue("@AvgBaleWt", AvgBaleWt)
                    .Parameters.AddWithValue("@Hold", Hold)
                    .Parameters.AddWithValue("@AddrType", AddrType)
                    .Parameters.AddWithValue("@Time", TranTime)
                    .Parameters.AddWithValue("@UnitType", UnitNm)
                    .Parameters.AddWithValue("@VendorID", f.SupplierID)
                    ' The basis-weight unit here comes from the main form's cboBasisWtUOM combo,
                    ' not from the check screen's roll or sheet unit combos.
                    .Parameters.AddWithValue("@BasisWtUOM", f.cboBasisWtUOM.SelectedItem.Text)
                    .Parameters.AddWithValue("@ScaleUOMNm", GSCALEWTUOM)
                    .Parameters.AddWithValue("@NetWt_KG", NetWtStg_KG) 'FOR ROLL
                    .Parameters.AddWithValue("@RW_CM", RollWdthUOM) 'FOR ROLL
                    .Parameters.AddWithValue("@DIA_CM", DiameterCM) 'FOR ROLL
                    .Parameters.AddWithValue("@GradeID", GradeID) 'FOR ROLL
                End With
                Call cn.Open()
                Call cmdStg.ExecuteNonQuery()
                cmdStg = Nothing
                Call cn.Close()

                'Populate the form document viewer
                LabelPreview = New frmDocumentViewer
                ' The template goes to a temp file named from the form id plus "Label.xml". Any
                ' old copy is deleted first, so the bytes written come fresh from the database.
                LabelXML = Path.GetTempPath & nLabelFormID & "Label.xml"
                If Dir(LabelXML, FileAttribute.Normal) <> "" Then
                    Kill(LabelXML)
                End If

                ''Reselect from the database with Binary set to Text
                If Dir(LabelXML, FileAttribute.Normal) = "" Then
                    ' xDocForm is read with the form id as a parameter. If no row comes back, only
                    ' a message is shown.
                    xdtaDocSettings = New SqlDataAdapter("select * from xDocForm where DocFormID=@DocFormID", cn)
                    xdtaDocSettings.SelectCommand.Parameters.AddWithValue("@DocFormID", nLabelFormID)
                    Dim xcbDoc As SqlClient.SqlCommandBuilder = New SqlClient.SqlCommandBuilder(xdtaDocSettings)
                    Dim xdstDocSettings As DataSet = New DataSet
                    Call cn.Open()
                    xdtaDocSettings.Fill(xdstDocSettings, "Documents")
                    If xdstDocSettings.Tables("Documents").Rows.Count > 0 Then
                        Dim rwTmplt As DataRow
                        rwTmplt = xdstDocSettings.Tables("Documents").Rows(0)
                        Dim b() As Byte
                        Dim lb As Long
                        b = CType(rwTmplt.Item("XMLTemplate"), Byte())
                        ' UBound gives the last index of the template bytes, so writing lb + 1
                        ' bytes copies the whole array.
                        lb = UBound(b)
                        Dim fs As FileStream = New FileStream(LabelXML, FileMode.OpenOrCreate, FileAccess.Write)
                        fs.Write(b, 0, lb + 1)
                        fs.Close()
                        fs = Nothing
                        xcbDoc = Nothing
                        xdstDocSettings = Nothing
                        xdtaDocSettings = Nothing
                    Else
                        MsgBox("No template was returned from the database.")
                    End If
                    Call cn.Close()
                End If
                'Load the report definition                    
                Call cn.Open()
                ' The report name comes from xDoc_GetReportName and selects which report
                ' definition inside the XML file is loaded.
                cmd = New SqlClient.SqlCommand("EXEC xDoc_GetReportName @DocFormID", cn)
                cmd.Parameters.AddWithValue("@DocFormID", nLabelFormID)
                Dim RptName As String = CType(cmd.ExecuteScalar, String)
                Call cn.Close()
                LabelPreview.C1Report1.Load(LabelXML, RptName)
                'Update the report's ConnectionString and DataSource 
                DestCn = SetRptConnection(cn.ConnectionString)
                LabelPreview.C1Report1.DataSource.ConnectionString = DestCn
                LabelPreview.C1Report1.DataSource.RecordSource = "xDoc_GetDocValues(" & NewDocId & ")"

                'Set some preview options
                LabelPreview.C1PrintPreviewControl1.NavigationPanelVisible = False
                ' The preview control shows the loaded report at actual size, with the navigation
                ' panel and rulers hidden.
                LabelPreview.C1PrintPreviewControl1.Document = LabelPreview.C1Report1
                LabelPreview.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.ActualSize
                LabelPreview.C1PrintPreviewControl1.PreviewPane.ShowRulers = False
                ' The temp file is deleted right after the refresh, so the report has to be fully
                ' loaded from it by this point.
                LabelPreview.C1PrintPreviewControl1.Refresh()
                'Delete the temp XML file
                Kill(LabelXML)


                'Show the Label, or send directly to printer and close
                Dim PrintDirect As Boolean = False
                ' Direct printing happens when either the global setting is on or the caller asked
                ' to skip the preview.
                If GPRINTDIRECTTOPRINTER Then
                    PrintDirect = True
                End If
                If bSkipPreview = True Then
                    PrintDirect = True
                End If

                If PrintDirect = False Then
                    LabelPreview.Show()
                Else
                    Dim LabelPrint As New Drawing.Printing.PrinterSettings
                    Dim LabelMan As New C1.C1Preview.C1PrintManager
                    ' Direct printing uses the configured printer name and copy count, and prints
                    ' the same document the preview control holds.
                    LabelPrint.PrinterName = GRPRINTER
                    LabelPrint.Copies = GLABELCOPIES
                    LabelMan.Document = LabelPreview.C1PrintPreviewControl1.Document
                    LabelMan.Print(LabelPrint)
                    LabelPreview = Nothing
                End If

                'Delete the document
                LabelCommandString = "EXEC xDoc_DeleteDoc @DocID"
                ' The document row is deleted right after Show or Print returns, in both paths.
                Call cn.Open()
                Dim deleteCmd As New SqlClient.SqlCommand(LabelCommandString, cn)
                deleteCmd.Parameters.AddWithValue("@DocID", NewDocId)
                deleteCmd.ExecuteNonQuery()
                Call cn.Close()
            End If
            Cursor.Current = Cursors.Default

        Catch ex As OverflowException
            Cursor.Current = Cursors.Default
            ErrorHandler("Check", "PrintLabel", ex.Message, 1, ex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("Check", "PrintLabel", ex.Message, 1, ex)
        End Try
    End Sub

End Module
