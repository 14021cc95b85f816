' A lookup dialog for picking stock rows to add to an order. The rows can come from grade lists,
' contract grades, a customer's reserved orders, a pasted list of item or serial numbers, or
' barcode scans. The Grade, Contract and Reserved buttons share one handler that swaps the visible
' combo box, and the combo's index change runs the matching lookup routine against the form
' itself. Checking or unchecking a row, by mouse, scan or Select All, passes that row's units and
' weight to UpdateSelectedVals, which keeps running selected totals in txtSelUnits and txtSelWt.
' While scan mode is on, focus stays in txtScan, most other controls are disabled, and OK ignores
' Enter.
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI

Public Class frmInvLkup
    ''' <summary>
    ''' Order used as the contract for Fill_ContractGrades and as the fallback selection in cboSO
    ''' when the Reserved list has no selection of its own.
    ''' </summary>
    Public OrderNo As String
    ''' <summary>
    ''' Customer passed to Fill_InventoryLkupSOs to build the Reserved order list.
    ''' </summary>
    Public CustNm As String
    ''' <summary>
    ''' True between Start Scanner and Stop Scanner; cmdOK_Click and txtScan_LostFocus both read it.
    ''' </summary>
    Public InScanMode As Boolean
    ''' <summary>
    ''' Scanned IDs the user agreed to add although they were in stock but not in the list; these
    ''' are only appended here, never removed.
    ''' </summary>
    Public NonReservedItems As New List(Of String)
    Public AddRollMsgBoxOpen As Boolean

    ''' <summary>
    ''' cmdOK is the AcceptButton, so Enter from the scanner would click it; in scan mode the click
    ''' is ignored. DialogResult ends the dialog hidden, not disposed, so its fields and list stay
    ''' readable, and Tag carries the result (Hide alone leaves the other forms disabled under Mono).
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If Not InScanMode Then 'ignore Entry key if we are in scan mode
            Me.Tag = MsgBoxResult.Ok
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Cancel disposes the form instead of setting DialogResult, so Tag is never set to Ok on this
    ''' path.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Reset on every load so a reused instance does not open still in scan mode.
    ''' </summary>
    Private Sub frmInvLkup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InScanMode = False
        AddRollMsgBoxOpen = False
    End Sub

    ''' <summary>
    ''' One handler serves all three source buttons, so it chooses a branch by the sender's caption;
    ''' renaming a caption stops its branch from running.
    ''' </summary>
    Private Sub cmdItemGrade_Click(sender As Object, e As EventArgs) Handles cmdItemGrade.Click, cmdItemContract.Click, cmdItemReserved.Click

        ' Gainsboro marks the active source button, so clicking the active one again exits before
        ' any list is reloaded.
        Try

            'Check to see if it's the same button clicked as before
            If (TryCast(sender, Button).Text = "Grade" And cmdItemGrade.BackColor = Color.Gainsboro) Then Exit Sub
            If (TryCast(sender, Button).Text = "Contract" And cmdItemContract.BackColor = Color.Gainsboro) Then Exit Sub
            If (TryCast(sender, Button).Text = "Reserved" And cmdItemReserved.BackColor = Color.Gainsboro) Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            If TryCast(sender, Button).Text = "Grade" Then
                cboGrade.Items.Clear()
                cboGrade.Visible = True
                cboSO.Visible = False
                ' Added before the fill call so "(All)" sits at index 0, which the selection at
                ' the end of this handler picks.
                cboGrade.Items.Add("(All)")
                Label2.Text = "Product"
                Call Fill_Grades(cboGrade)
                cmdItemGrade.BackColor = Color.Gainsboro
                cmdItemContract.BackColor = Color.White
                cmdItemReserved.BackColor = Color.White

            ElseIf TryCast(sender, Button).Text = "Contract" Then
                cboGrade.Items.Clear()
                cboGrade.Visible = True
                cboSO.Visible = False
                Label2.Text = "Product"
                ' No "(All)" entry in contract mode, so an empty combo after this call means the
                ' contract has no grades.
                Call Fill_ContractGrades(OrderNo, cboGrade)
                cmdItemGrade.BackColor = Color.White
                cmdItemContract.BackColor = Color.Gainsboro
                cmdItemReserved.BackColor = Color.White

                ' Falls back to the full grade list and shows Grade as active, so the user is
                ' never left with an empty product combo.
                If cboGrade.Items.Count = 0 Then
                    MsgBox("No grades on contract.", vbExclamation, "Contract")
                    cboGrade.Items.Add("(All)")
                    Call Fill_Grades(cboGrade)
                    cmdItemGrade.BackColor = Color.Gainsboro
                    cmdItemContract.BackColor = Color.White
                End If

            ElseIf TryCast(sender, Button).Text = "Reserved" Then
                ' Reserved mode uses cboSO instead of cboGrade, and the label changes to match.
                cboGrade.Visible = False
                cboSO.Visible = True

                Label2.Text = "Order"
                Call Fill_InventoryLkupSOs(CustNm, cboSO)
                ' If the fill left an order selected, the reserved rows are loaded now; otherwise
                ' the form's own OrderNo is tried, and if it matches an entry, cboSO's index
                ' change handler runs the reserved lookup.
                If cboSO.SelectedValue IsNot Nothing Then
                    Call Item_Lkup_Reserved(Me)
                Else
                    cboSO.SelectedValue = OrderNo
                End If

                ' If neither the fill nor OrderNo gave a selection, SelectedValue is set to an
                ' empty string rather than left as Nothing.
                If cboSO.SelectedValue Is Nothing Then cboSO.SelectedValue = ""

                cmdItemGrade.BackColor = Color.White
                cmdItemContract.BackColor = Color.White
                cmdItemReserved.BackColor = Color.Gainsboro
            End If

            ' cboGrade was just cleared, so moving to index 0 raises SelectedIndexChanged, and
            ' that handler's Item_Lkup call is what fills the list in Grade and Contract modes.
            If cboGrade.Items.Count > 0 And TryCast(sender, Button).Text <> "Reserved" Then cboGrade.SelectedIndex = 0
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The cursor is restored before reporting, so an error does not leave the wait cursor
            ' showing.
            Cursor.Current = Cursors.Default
            ErrorHandler("frmInvLkup", "cmdItemGrade_Click", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each grade change reloads the list through Item_Lkup, which gets the whole form.
    ''' </summary>
    Private Sub cboGrade_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboGrade.SelectedIndexChanged
        Call Item_Lkup(Me)
    End Sub

    ''' <summary>
    ''' Each order change reloads the list through Item_Lkup_Reserved, which gets the whole form.
    ''' </summary>
    Private Sub cboSO_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboSO.SelectedIndexChanged
        Call Item_Lkup_Reserved(Me)
    End Sub

    ''' <summary>
    ''' The check box is toggled by code on mouse up, and the totals move with it: unchecking passes
    ''' the same units and weight with a "-" prefix, so "12" and "1,250" become "-12" and "-1,250"
    ''' and are subtracted.
    ''' </summary>
    Private Sub lvwItems_MouseUp(sender As Object, e As MouseEventArgs) Handles lvwItems.MouseUp
        If lvwItems.SelectedItems.Count > 0 Then

            Dim SelItm As Telerik.WinControls.UI.ListViewDataItem
            SelItm = lvwItems.SelectedItems.Item(0)

            ' CheckState 1 is the checked state; any other state is treated as unchecked and
            ' becomes checked.
            If SelItm.CheckState = 1 Then 'checked

                SelItm.CheckState = 0
                UpdateSelectedVals("-" + SelItm.SubItems.Item(3), "-" + SelItm.SubItems.Item(6))

            Else
                SelItm.CheckState = 1
                UpdateSelectedVals(SelItm.SubItems.Item(3), SelItm.SubItems.Item(6))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Replaces the drawn check box with an image from imListview: index 1 for checked rows, index
    ''' 0 for the rest. Border, fill and check mark are hidden so only the image shows, and both
    ''' branches set the image because the event runs for each visual item as it is formatted.
    ''' </summary>
    Private Sub lvwItems_VisualItemFormatting(sender As Object, e As Telerik.WinControls.UI.ListViewVisualItemEventArgs) Handles lvwItems.VisualItemFormatting

        Dim VI = TryCast(e.VisualItem.ToggleElement, ListViewItemCheckbox)

        VI.CheckMarkPrimitive.ImageElement.Visibility = Telerik.WinControls.ElementVisibility.Visible
        VI.CheckMarkPrimitive.Border.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        VI.CheckMarkPrimitive.Fill.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        VI.CheckMarkPrimitive.CheckElement.Visibility = Telerik.WinControls.ElementVisibility.Hidden

        If e.VisualItem.Data.CheckState = 1 Then
            VI.CheckMarkPrimitive.ImageElement.Image = imListview.Images.Item(1)
        Else
            VI.CheckMarkPrimitive.ImageElement.Image = imListview.Images.Item(0)
        End If

    End Sub

    ''' <summary>
    ''' Checks every row and adds each row's units and weight to the selected totals.
    ''' </summary>
    Private Sub cmdSelectAll_Click(sender As Object, e As EventArgs) Handles cmdSelectAll.Click
        If lvwItems.Items.Count <= 0 Then Exit Sub

        For Each itm In lvwItems.Items
            itm.CheckState = 1
            UpdateSelectedVals(itm.SubItems.Item(3), itm.SubItems.Item(6))
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row; txtSelUnits and txtSelWt are not changed here.
    ''' </summary>
    Private Sub cmdClearAll_Click(sender As Object, e As EventArgs) Handles cmdClearAll.Click
        If lvwItems.Items.Count <= 0 Then Exit Sub

        For Each itm In lvwItems.Items
            itm.CheckState = 0
        Next
    End Sub

    ''' <summary>
    ''' Handles one scan per Enter or semicolon key (186 is Keys.OemSemicolon). A known ID toggles
    ''' its row; an unknown one gets the reason from ItemNotFoundMsg.
    ''' </summary>
    Private Sub txtScan_KeyUp(sender As Object, e As KeyEventArgs) Handles txtScan.KeyUp

        Dim scan As String = txtScan.Text

        If (e.KeyCode = Keys.Enter Or e.KeyCode = 186) And scan IsNot Nothing And scan <> "" Then

            ' The semicolon typed by the scanner stays in the text at KeyUp, so it is removed
            ' before the lookup.
            scan = scan.Replace(";", "") 'remove the ";"

            Dim x As Telerik.WinControls.UI.ListViewDataItem = GetItem(scan)
            If x Is Nothing Then

                Dim msg As String = ItemNotFoundMsg(scan)
                ' Relies on the exact wording ItemNotFoundMsg returns for unreserved stock; if
                ' that text changes, the add prompt is never offered.
                If msg.Contains("but available in stock") Then
                    ' If Item info did not get found in list, prompt user if they want to add it on.
                    If GISNORKOL Then
                        ' Cancel is the default button, and Cancel shows the question again, so an
                        ' Enter from the scanner cannot dismiss it; only an explicit Yes or No
                        ' leaves the loop.
                        Dim ans As DialogResult = MessageBox.Show(String.Format("Item {0} available in stock, but not found on list. Add Anyway? ", scan.Trim), "Scan Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                        While ans = Windows.Forms.DialogResult.Cancel
                            ans = MessageBox.Show(String.Format("Item {0} available in stock, but not found on list. Add Anyway? ", scan.Trim), "Scan Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                        End While
                        If ans = Windows.Forms.DialogResult.Yes Then
                            NonReservedItems.Add(scan)
                        End If
                    Else
                        Dim ans As DialogResult = MessageBox.Show(String.Format("Item {0} available in stock, but not found on list. Add Anyway? ", scan.Trim), "Scan Warning", MessageBoxButtons.YesNo)
                        If ans = Windows.Forms.DialogResult.Yes Then
                            NonReservedItems.Add(scan)
                        End If

                    End If
                Else
                    MsgBox(msg)
                End If

                ' ItemNotFoundMsg returns while its connection is still open, so it is closed here
                ' after every lookup.
                If cn.State = ConnectionState.Open Then cn.Close()

            ElseIf x.CheckState = 1 And GSECONDSCAN = False Then 'if already checked, remove item from list

                scan = scan.Replace(";", "") 'remove the ";"

                ' With GSECONDSCAN off, scanning a checked row asks whether to uncheck it and
                ' subtract its values. With GSECONDSCAN on, the scan falls through to the branch
                ' below.
                Dim ans As DialogResult = MessageBox.Show(String.Format("{0} already selected. Remove from list?", scan.Trim), "Scan Warning", MessageBoxButtons.YesNo)
                If ans = Windows.Forms.DialogResult.Yes Then
                    x.CheckState = 0
                    UpdateSelectedVals("-" + x.SubItems.Item(3), "-" + x.SubItems.Item(6))
                End If

            Else
                ' Checks the row and adds its units and weight.
                x.CheckState = 1
                UpdateSelectedVals(x.SubItems.Item(3), x.SubItems.Item(6))
            End If

            'empty textbox
            txtScan.ResetText()
            ' The box is cleared and refocused so the next scan starts from empty text.
            txtScan.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Keeps keyboard input in txtScan while scanning, so scanner keystrokes cannot land in another
    ''' control.
    ''' </summary>
    Private Sub txtScan_LostFocus(sender As Object, e As EventArgs) Handles txtScan.LostFocus
        If InScanMode Then
            txtScan.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first row whose first sub-item matches val, ignoring case, or Nothing if none
    ''' does. In rows built by cmdTypePaste_Click that is the lot number in item mode and the roll
    ''' number in serial mode. val must not be Nothing.
    ''' </summary>
    Public Function GetItem(ByVal val As String) As Telerik.WinControls.UI.ListViewDataItem
        For i = 0 To lvwItems.Items.Count - 1
            If lvwItems.Items.ElementAt(i).SubItems(0).ToString.ToUpper = val.ToUpper Then
                Return lvwItems.Items.ElementAt(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Toggles scan mode. Turning it on disables every button and combo except this one, so only
    ''' scans change the selection until Stop Scanner.
    ''' </summary>
    Private Sub cmdScanner_Click(sender As Object, e As EventArgs) Handles cmdScanner.Click

        If InScanMode Then
            InScanMode = False
            cmdOK.Enabled = True
            cmdCancel.Enabled = True
            cmdTypePaste.Enabled = True
            cmdClearAll.Enabled = True
            cmdItemContract.Enabled = True
            cmdItemGrade.Enabled = True
            cmdItemReserved.Enabled = True
            cmdSelectAll.Enabled = True
            cboGrade.Enabled = True
            cboSO.Enabled = True
            cmdScanner.Text = "Start Scanner"
        Else
            InScanMode = True
            cmdTypePaste.Enabled = False
            cmdOK.Enabled = False
            cmdCancel.Enabled = False
            cmdClearAll.Enabled = False
            cmdItemContract.Enabled = False
            cmdItemGrade.Enabled = False
            cmdItemReserved.Enabled = False
            cmdSelectAll.Enabled = False
            cboGrade.Enabled = False
            cboSO.Enabled = False
            cmdScanner.Text = "Stop Scanner"
            txtScan.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Replaces the list with rows looked up for each line typed or pasted into frmScanner, all
    ''' checked, and recomputes the list totals in txtUnitTotal and txtWtTotal.
    ''' </summary>
    Private Sub cmdTypePaste_Click(sender As Object, e As EventArgs) Handles cmdTypePaste.Click

        Try

            Dim frm As New frmScanner
            Dim arr() As String

            ' GSEARCHITEMNO decides both the dialog prompt and which stored procedure each line is
            ' looked up with.
            If GSEARCHITEMNO Then
                frm.Label2.Text = "Type or paste a list of Item Nos."
                frm.Label1.Text = "Item No:"
            Else
                frm.Label2.Text = "Type or paste a list of Serial Nos."
                frm.Label1.Text = "Serial No:"
            End If

            frm.txtLotNo.Text = ""
            ' Tag is preset to Cancel, so closing the dialog counts as a cancel unless the dialog
            ' sets Tag itself.
            frm.Tag = MsgBoxResult.Cancel
            frm.ShowDialog()
            If frm.Tag = MsgBoxResult.Cancel Then frm.Dispose() : Exit Sub
            arr = frm.txtLotNo.Text.Split(System.Environment.NewLine)
            frm.Dispose()

            'totalize fields
            Dim TotalWt As Double = 0
            Dim TotalUnits As Double = 0

            'clear list
            lvwItems.Items.Clear()

            ' cnt counts rows across all pasted lines and is the next free index in ListItemData,
            ' which grows one slot per row through ReDim Preserve: three rows leave indices 0 to 2
            ' and cnt at 3.
            Dim cnt As Integer = 0
            Dim Reader As SqlDataReader

            Dim Lot As String
            Dim Desc As String
            Dim uT As String
            Dim units As String
            Dim whse As String
            Dim Bin As String
            Dim Wt As Double
            Dim Comment As String
            Dim RollNo As String

            Dim itm As ListViewDataItem
            Dim ListItemData() As ListViewDataItem

            'Loop through each item in the Serial Number List that was populated with stock
            For Each item In arr

                ' The shared connection is opened and closed once per pasted line, so it must be
                ' closed when this loop starts.
                If GSEARCHITEMNO Then

                    Using command2 As New SqlCommand("q_eDock_GetLotInfo @ItemNo", cn)
                        command2.Parameters.AddWithValue("@ItemNo", item.Trim)
                        cn.Open()
                        Reader = command2.ExecuteReader

                        While Reader.Read

                            'Add ListViewItem to Holding Array
                            ReDim Preserve ListItemData(cnt)

                            'create ListViewItem
                            Lot = Reader("LotNo").ToString.Trim
                            Desc = Reader("Description").ToString.Trim
                            uT = Reader("UnitType").ToString.Trim
                            units = Reader("Units").ToString.Trim
                            whse = Reader("WarehouseLocation").ToString.Trim
                            Bin = Reader("WarehouseBin").ToString.Trim
                            Wt = Reader("Wt").ToString.Trim
                            Comment = Reader("Comment").ToString.Trim
                            RollNo = Reader("RollNo").ToString.Trim

                            itm = New ListViewDataItem(Lot)

                            ' In item mode the first sub-item is the lot number, so GetItem
                            ' matches scans against lots. Sub-items then run 1 description, 2 unit
                            ' type, 3 units, 4 warehouse, 5 bin, 6 weight and 7 comment, which is
                            ' why UpdateSelectedVals is given indices 3 and 6.
                            itm.SubItems.Add(Lot)
                            itm.SubItems.Add(Desc)
                            itm.SubItems.Add(uT)
                            itm.SubItems.Add(units)
                            itm.SubItems.Add(whse)
                            itm.SubItems.Add(Bin)

                            ' Weight shown by GSCALEWTUOM: whole numbers for KG, three decimals
                            ' for MT, otherwise whole numbers with thousands separators.
                            If GSCALEWTUOM = "KG" Then
                                itm.SubItems.Add(Format(Wt, "##0"))
                            ElseIf GSCALEWTUOM = "MT" Then
                                itm.SubItems.Add(Format(Wt, "##0.000"))
                            Else 'lb
                                itm.SubItems.Add(Format(Wt, "#,##0"))
                            End If

                            ' Values that are not numeric are left out of the list totals instead
                            ' of raising an error.
                            If IsNumeric(units) Then TotalUnits += Double.Parse(units)
                            If IsNumeric(Wt) Then TotalWt += Double.Parse(Wt)

                            itm.CheckState = True
                            itm.SubItems.Add(Comment)
                            ' Tag holds the lot number, in serial mode too (the caller adds checked rows by lot).
                            itm.Tag = Lot

                            'Add item to end of complete array
                            ReDim Preserve ListItemData(cnt)
                            ListItemData(cnt) = itm

                            cnt = cnt + 1

                        End While

                        Reader.Close()
                        cn.Close()

                    End Using

                Else

                    ' Same as the item branch except that the first sub-item is the roll number,
                    ' so scans match roll numbers.
                    Using command2 As New SqlCommand("q_eDock_GetSerialInfo @SerialNo", cn)
                        command2.Parameters.AddWithValue("@SerialNo", item.Trim)
                        cn.Open()
                        Reader = command2.ExecuteReader

                        While Reader.Read

                            'Add ListViewItem to Holding Array
                            ReDim Preserve ListItemData(cnt)

                            'create ListViewItem
                            Lot = Reader("LotNo").ToString.Trim
                            Desc = Reader("Description").ToString.Trim
                            uT = Reader("UnitType").ToString.Trim
                            units = Reader("Units").ToString.Trim
                            whse = Reader("WarehouseLocation").ToString.Trim
                            Bin = Reader("WarehouseBin").ToString.Trim
                            Wt = Reader("Wt").ToString.Trim
                            Comment = Reader("Comment").ToString.Trim
                            RollNo = Reader("RollNo").ToString.Trim

                            itm = New ListViewDataItem(Lot)


                            itm.SubItems.Add(RollNo)
                            itm.SubItems.Add(Desc)
                            itm.SubItems.Add(uT)
                            itm.SubItems.Add(units)
                            itm.SubItems.Add(whse)
                            itm.SubItems.Add(Bin)

                            If GSCALEWTUOM = "KG" Then
                                itm.SubItems.Add(Format(Wt, "##0"))
                            ElseIf GSCALEWTUOM = "MT" Then
                                itm.SubItems.Add(Format(Wt, "##0.000"))
                            Else 'lb
                                itm.SubItems.Add(Format(Wt, "#,##0"))
                            End If

                            itm.SubItems.Add(Comment)
                            itm.Tag = Lot

                            If IsNumeric(units) Then TotalUnits += Double.Parse(units)
                            If IsNumeric(Wt) Then TotalWt += Double.Parse(Wt)

                            itm.CheckState = True

                            'Add item to end of complete array
                            ReDim Preserve ListItemData(cnt)
                            ListItemData(cnt) = itm

                            cnt = cnt + 1

                        End While

                        Reader.Close()
                        cn.Close()

                    End Using

                End If

            Next
            'Set Totals
            txtUnitTotal.Text = Format(TotalUnits, "##0")

            ' The list weight total uses the same unit formats as the row weights.
            If GSCALEWTUOM = "KG" Then
                txtWtTotal.Text = Format(TotalWt, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                txtWtTotal.Text = Format(TotalWt, "##0.000")
            Else 'lb
                txtWtTotal.Text = Format(TotalWt, "#,##0")
            End If

            ' If no line returned a row, ListItemData was never assigned and the now empty list
            ' stays as it is.
            If cnt > 0 Then
                Dim countbefore As Integer = lvwItems.Items.Count
                lvwItems.Items.AddRange(ListItemData)

                'set newly added items to check
                For i = countbefore To lvwItems.Items.Count - 1
                    ' Rows are checked again after AddRange, and only from the first new index
                    ' onward.
                    lvwItems.Items(i).CheckState = 1
                Next
            Else
                Exit Sub
            End If

        Catch ex As Exception
            ErrorHandler("frmInvLkup", "cmdScanner_Click", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Explains why a scanned ID is not in the list. Returns one of three messages: in stock but
    ''' unreserved, reserved to a customer and order, or not found. It returns while the reader and
    ''' the shared connection are still open, so the caller must close cn.
    ''' </summary>
    Public Function ItemNotFoundMsg(ByVal ItemID) As String
        'could not find on page - find out why and what state
        Dim Reader As SqlDataReader

        Dim command As SqlCommand = cn.CreateCommand
        command.CommandType = CommandType.StoredProcedure
        command.CommandText = "q_eDock_LookForItem"
        ' The stored procedure gets the current warehouse's ID and, by GSEARCHITEMNO, either
        ' @ItemNo or @SerialNo.
        command.Parameters.AddWithValue("@WhseCpID", GetWarehouseCPID(GCURRENTWAREHOUSE))
        If GSEARCHITEMNO Then
            command.Parameters.AddWithValue("@ItemNo", ItemID)
        Else
            command.Parameters.AddWithValue("@SerialNo", ItemID)
        End If

        cn.Open()
        Reader = command.ExecuteReader

        If Reader.Read Then

            ' Column 0 is the order the item is reserved to; Null or blank means unreserved stock,
            ' and column 1 holds the customer.
            If IsDBNull(Reader(0)) Then  'SO NO
                Return String.Format("Item {0} not found on list, but available in stock", ItemID)
            ElseIf Reader(0).ToString.Trim = "" Then
                Return String.Format("Item {0} not found on list, but available in stock", ItemID)
            Else
                Return String.Format("Item {0} not found on list, currently reserved to Customer: [{1}] on Order: [{2}]", ItemID, Reader(1).ToString.Trim, Reader(0).ToString.Trim)
            End If
        Else
            ' No row returned means the warehouse has no record of this ID.
            Return String.Format("Item {0} not found on list", ItemID)
        End If

    End Function

    ''' <summary>
    ''' Adds a signed amount to the selected totals shown in txtSelUnits and txtSelWt, so callers
    ''' subtract by passing a value with a "-" prefix. Both boxes must already hold numbers.
    ''' </summary>
    Public Sub UpdateSelectedVals(ByVal Units As String, ByVal Wt As String)

        Dim UnitTot As Double = Double.Parse(txtSelUnits.Text)
        Dim WtTot As Double = Double.Parse(txtSelWt.Text)

        ' Commas are removed because lb weights are shown with thousands separators; "-1,250"
        ' becomes -1250. A value that is not numeric leaves its total unchanged.
        If IsNumeric(Units.Replace(",", "")) = True Then UnitTot = UnitTot + Double.Parse(Units.Replace(",", ""))
        If IsNumeric(Wt.Replace(",", "")) = True Then WtTot = WtTot + Double.Parse(Wt.Replace(",", ""))

        ' The new weight total uses the same unit formats as the row weights.
        If GSCALEWTUOM = "KG" Then
            txtSelWt.Text = Format(WtTot, "##0")
        ElseIf GSCALEWTUOM = "MT" Then
            txtSelWt.Text = Format(WtTot, "##0.000")
        Else 'lb
            txtSelWt.Text = Format(WtTot, "#,##0")
        End If

        ' The units total always uses thousands separators, whatever GSCALEWTUOM is.
        txtSelUnits.Text = Format(UnitTot, "#,##0")

    End Sub

End Class
