' Handles tab switching, the Open-tickets list and the receiving weight display for the main
' window. Each tab button first checks the login flag and calls CheckNewTab. It then saves the
' connection settings and mode if they changed, shows its own panel and hides the rest, and
' recycling mode swaps in the plant panels. The Open-tab filter buttons update persisted search
' flags and refill the list through Fill_OpenLoads. Clicking a row loads the ticket named in the
' row's tab-delimited Tag. Receiving edits clear SavedReceive, and gross-weight keystrokes feed
' RecalcWt, which derives net weight and totals from the item rows' Tags.
Imports System.Windows.Forms
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Restyles the Save button from the current SavedReceive state once the mouse is released, so
    ''' the button reflects whether the ticket still has unsaved edits.
    ''' </summary>
    Private Sub cmdSave_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdSave.MouseUp
        Call FormatSave(cmdSave, SavedReceive)
    End Sub

    ''' <summary>
    ''' The refresh button swaps between three image indexes: one while pressed, one while hovered,
    ''' and one on leave or release.
    ''' </summary>
    Private Sub cmdRefresh_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdRefresh.MouseDown
        cmdRefresh.ImageIndex = 16
    End Sub

    Private Sub cmdRefresh_MouseEnter(sender As Object, e As EventArgs) Handles cmdRefresh.MouseEnter
        cmdRefresh.ImageIndex = 18
    End Sub

    Private Sub cmdRefresh_MouseLeave(sender As Object, e As EventArgs) Handles cmdRefresh.MouseLeave
        cmdRefresh.ImageIndex = 17
    End Sub

    Private Sub cmdRefresh_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdRefresh.MouseUp
        cmdRefresh.ImageIndex = 17
    End Sub

    ''' <summary>
    ''' Shows the receiving tab, choosing the plant panel in recycling mode or the standard panel
    ''' otherwise. It refuses to open the standard panel when no ticket ID is loaded.
    ''' </summary>
    Private Sub cmdReceiving_Click(sender As Object, e As EventArgs) Handles cmdReceiving.Click

        If Not GLOGGEDIN Then Exit Sub


        Call CheckNewTab(Me)

        ' ServerName, DatabaseName and DBPassword cache the last saved connection values. The
        ' settings are written only when a text box differs from the cache, and updating the cache
        ' afterwards stops later tab switches from saving the same values again.
        If ServerName <> txtConnServer.Text Or DatabaseName <> txtConnDB.Text Or DBPassword <> txtConnPassword.Text Then
            Call SaveConnection(Me)
            ServerName = txtConnServer.Text
            DatabaseName = txtConnDB.Text
            DBPassword = txtConnPassword.Text
        End If


        ' Mode changes are flagged elsewhere and persisted here on leaving the current tab.
        ' Clearing the flag keeps later tab switches from saving again.
        If GCHANGEDMODE Then
            Call SaveMode(Me)
            GCHANGEDMODE = False
        End If


        Try

            ' Recycling mode always shows the plant receiving panel. With an empty or blank ID it
            ' starts a new ticket instead of asking the user to open one.
            If GEDOCKRECYCLINGMODE = True Then

                PanelReceiving.Visible = False
                PanelPlantRcv.Visible = True

                If Trim(ID) = "" Then
                    PlantReceiving.NewTicket(Me)
                End If

            Else
                ' Standard receiving needs a ticket already loaded from the Open tab. A blank ID
                ' (Trim removes spaces) stops here before any panel is changed.
                If Trim(ID) = "" Then
                    MsgBox("Use the Open tab to open a ticket.", vbInformation, "Receiving")
                    Exit Sub
                End If

                PanelReceiving.Visible = True
                PanelPlantRcv.Visible = False
                ' Entering the receiving tab always turns scan mode off and resets the scan button
                ' colours to match.
                scanMode = False
                cmdScanMode.BackColor = System.Drawing.Color.Gainsboro
                cmdScanMode.ForeColor = System.Drawing.SystemColors.ControlText

                ' The header fields are re-enabled only when receiving is not locked down. When it
                ' is locked, they keep whatever enabled state they already had.
                If Not GRECEIVINGLOCKEDDOWN Then
                    cboStatus.Enabled = True
                    txtReceiveDt.Enabled = True
                    cboCarrier.Enabled = True
                    txtEquipNo.Enabled = True
                    txtBOL.Enabled = True
                    txtComments.Enabled = True
                    txtGross.Enabled = True
                    txtTare.Enabled = True
                End If

            End If

            Me.Text = "EDOCK - RECEIVING"
            Call FormatTabs(Me, 2)
            PanelOpen.Visible = False
            PanelShipping.Visible = False
            PanelLogin.Visible = False
            PanelSettings.Visible = False
            PanelPlantShip.Visible = False
            pnlCheck.Visible = False
            ' DoEvents lets the panel changes repaint before the handler returns.
            Application.DoEvents()

        Catch ex As Exception
            ErrorHandler("frmMain", "cmdReceiving_Click", ex.Message, 1, ex)

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Shows the Open tab and reloads its ticket list.
    ''' </summary>
    Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click

        ' Exiting when the Open panel is already visible avoids reloading the list on a repeated
        ' click.
        If Not GLOGGEDIN Or PanelOpen.Visible = True Then Exit Sub

        Me.FormBorderStyle = FormBorderStyle.Sizable

        Call CheckNewTab(Me)

        If ServerName <> txtConnServer.Text Or DatabaseName <> txtConnDB.Text Or DBPassword <> txtConnPassword.Text Then
            Call SaveConnection(Me)
            ServerName = txtConnServer.Text
            DatabaseName = txtConnDB.Text
            DBPassword = txtConnPassword.Text
        End If


        If GCHANGEDMODE Then
            Call SaveMode(Me)
            GCHANGEDMODE = False
        End If

        Me.Text = "EDOCK - OPEN"
        Call FormatTabs(Me, 1)
        PanelLogin.Visible = False
        PanelSettings.Visible = False
        PanelReceiving.Visible = False
        PanelShipping.Visible = False
        PanelPlantShip.Visible = False
        PanelPlantRcv.Visible = False
        PanelOpen.Visible = True
        pnlCheck.Visible = False
        ' The first DoEvents paints the Open panel before Fill_OpenLoads runs, so the tab appears
        ' before the list is filled.
        Application.DoEvents()
        Fill_OpenLoads(Me)


        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Shows the settings panel. Unlike the other tabs, it saves nothing on entry.
    ''' </summary>
    Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click

        If Not GLOGGEDIN Then Exit Sub


        Call CheckNewTab(Me)


        Me.Text = "EDOCK - SETTINGS"
        Call FormatTabs(Me, 0)
        PanelLogin.Visible = False
        PanelSettings.Visible = True
        PanelReceiving.Visible = False
        pnlNewWks.Visible = False
        PanelOpen.Visible = False
        PanelShipping.Visible = False
        PanelPlantRcv.Visible = False
        PanelPlantShip.Visible = False
        PanelPSItem.Visible = False
        pnlCheck.Visible = False

        ' Copies the current connection text boxes into the cache without saving. As a result,
        ' only edits made while on Settings are seen as changes and saved when another tab is
        ' chosen.
        ServerName = txtConnServer.Text
        DatabaseName = txtConnDB.Text
        DBPassword = txtConnPassword.Text

    End Sub

    ''' <summary>
    ''' Logs the user out once ValidateLogout allows it. Pending connection and mode changes are
    ''' saved first, then everything except the login panel is hidden.
    ''' </summary>
    Private Sub cmdLogout_Click(sender As Object, e As EventArgs) Handles cmdLogout.Click

        If Not ValidateLogout(Me, False) Then Exit Sub

        Call CheckNewTab(Me)

        If ServerName <> txtConnServer.Text Or DatabaseName <> txtConnDB.Text Or DBPassword <> txtConnPassword.Text Then
            Call SaveConnection(Me)
            ServerName = txtConnServer.Text
            DatabaseName = txtConnDB.Text
            DBPassword = txtConnPassword.Text
        End If


        If GCHANGEDMODE Then
            Call SaveMode(Me)
            GCHANGEDMODE = False
        End If

        txtLogin.Text = ""
        txtPassword.Text = ""
        lblUser.Text = ""
        lblUser.Tag = ""
        lblWarehouse.Text = ""
        ' Setting SavedReceive to True means the next session does not start with a stale
        ' unsaved-changes state.
        SavedReceive = True

        ' Hides every top-level control on the form, so only the login panel set visible below
        ' remains.
        For Each ctl As Control In Me.Controls

            ctl.Visible = False

        Next


        PanelLogin.Visible = True
        txtLogin.Focus()
        ' Clearing GLOGGEDIN disables the other tab buttons and the search filters, since each of
        ' them exits early when it is False.
        GLOGGEDIN = False
        GDONELOADING = False


        ' Locks held by this user are released only when GPESSLOCKING is set.
        If GPESSLOCKING = True Then
            ReleaseUserLocks()
        End If

    End Sub

    ''' <summary>
    ''' Shows the shipping tab. It mirrors the receiving tab but checks ShipID, and it never creates
    ''' a new ticket.
    ''' </summary>
    Private Sub cmdShipping_Click(sender As Object, e As EventArgs) Handles cmdShipping.Click

        If Not GLOGGEDIN Then Exit Sub


        Call CheckNewTab(Me)

        If ServerName <> txtConnServer.Text Or DatabaseName <> txtConnDB.Text Or DBPassword <> txtConnPassword.Text Then
            Call SaveConnection(Me)
            ServerName = txtConnServer.Text
            DatabaseName = txtConnDB.Text
            DBPassword = txtConnPassword.Text
        End If


        If GCHANGEDMODE Then
            Call SaveMode(Me)
            GCHANGEDMODE = False
        End If



        If GEDOCKRECYCLINGMODE = True Then

            PanelShipping.Visible = False
            PanelPlantShip.Visible = True

        Else

            ' Standard shipping needs a ticket already opened. A blank ShipID stops here before
            ' any panel changes.
            If Trim(ShipID) = "" Then
                MsgBox("Use the Open tab to open a ticket.", vbInformation, "Shipping")
                Exit Sub
            End If

            PanelShipping.Visible = True
            PanelPlantShip.Visible = False

        End If

        Me.Text = "EDOCK - SHIPPING"
        Call FormatTabs(Me, 3)
        PanelLogin.Visible = False
        PanelSettings.Visible = False
        PanelReceiving.Visible = False
        PanelOpen.Visible = False
        PanelPlantRcv.Visible = False
        pnlCheck.Visible = False

    End Sub


    Private Sub cmdLookup_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click

        'Call Add Item
        Call Receiving.Item_Add(Me)

    End Sub

    ''' <summary>
    ''' In master-tag mode a single master label prints without confirmation. Otherwise the user
    ''' must confirm before every label is printed.
    ''' </summary>
    Private Sub cmdScanner_Click(sender As Object, e As EventArgs) Handles cmdLabel.Click

        If GMASTERTAG Then
            Receiving.PrintMasterLabel(Me, False)
        Else
            If MsgBox("Print All Labels?", vbQuestion + vbYesNo, "Receiving") = vbNo Then Exit Sub
            Receiving.PrintLabels(Me, False)
        End If

    End Sub

    ''' <summary>
    ''' Toggles an on/off search filter. The flag is passed ByRef so the caller's variable flips,
    ''' the new value is stored with SaveSetting under the given key, and the button is recoloured.
    ''' For example, a pressed button saves "False", becomes unpressed and gets the unselected
    ''' colours.
    ''' </summary>
    Public Sub SetButtonFormat(ByRef aButton As Button, ByRef isPressed As Boolean, ByRef txtSetting As String)
        If isPressed = True Then
            SaveSetting("eDock", "Settings", txtSetting, CStr(False))
            isPressed = False
            aButton.ForeColor = TextColorUnselected
            aButton.BackColor = BackgroundColorUnselected
        Else
            SaveSetting("eDock", "Settings", txtSetting, CStr(True))
            isPressed = True
            aButton.BackColor = BackgroundColorSelected
            aButton.ForeColor = TextColorSelected
        End If
    End Sub


    ''' <summary>
    ''' Selects one of the four date-range buttons, which behave as a single choice stored in
    ''' OpenSearchDate.
    ''' </summary>
    Public Sub SetButtonFormatDate(ByRef aButton As Button, txtDateType As String)
        ' Nothing happens when the chosen range is already active. Otherwise the choice is
        ' persisted, all four buttons are reset to unselected, and only the one whose Name matches
        ' aButton is highlighted.
        If OpenSearchDate <> txtDateType Then
            SaveSetting("eDock", "Settings", "OpenSearchDate", txtDateType)
            OpenSearchDate = txtDateType
            cmdSearchToday.BackColor = BackgroundColorUnselected
            cmdSearchToday.ForeColor = TextColorUnselected
            cmdSearchThisWeek.BackColor = BackgroundColorUnselected
            cmdSearchThisWeek.ForeColor = TextColorUnselected
            cmdSearch30Days.BackColor = BackgroundColorUnselected
            cmdSearch30Days.ForeColor = TextColorUnselected
            cmdSearchAll.BackColor = BackgroundColorUnselected
            cmdSearchAll.ForeColor = TextColorUnselected
            If aButton.Name = cmdSearchToday.Name Then
                aButton.BackColor = BackgroundColorSelected
                aButton.ForeColor = TextColorSelected
            End If
            If aButton.Name = cmdSearchThisWeek.Name Then
                aButton.BackColor = BackgroundColorSelected
                aButton.ForeColor = TextColorSelected
            End If
            If aButton.Name = cmdSearch30Days.Name Then
                aButton.BackColor = BackgroundColorSelected
                aButton.ForeColor = TextColorSelected
            End If
            If aButton.Name = cmdSearchAll.Name Then
                aButton.BackColor = BackgroundColorSelected
                aButton.ForeColor = TextColorSelected
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each filter handler clears and hides lblOrderNo, updates its flag or date range, then
    ''' refills the Open list so the list matches the buttons.
    ''' </summary>
    Private Sub cmdSearchOpen_Click(sender As Object, e As EventArgs) Handles cmdSearchOpen.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchStatusOpen, "OpenSearchStatusOpen")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchScaled_Click(sender As Object, e As EventArgs) Handles cmdSearchScaled.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchStatusScaled, "OpenSearchStatusScaled")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchStarted_Click(sender As Object, e As EventArgs) Handles cmdSearchStarted.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchStatusStarted, "OpenSearchStatusStarted")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchCompleted_Click(sender As Object, e As EventArgs) Handles cmdSearchCompleted.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchStatusCompleted, "OpenSearchStatusCompleted")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchGraded_Click(sender As Object, e As EventArgs) Handles cmdSearchGraded.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchStatusGraded, "OpenSearchStatusGraded")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchReceiving_Click(sender As Object, e As EventArgs) Handles cmdSearchReceiving.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchTypeReceiving, "OpenSearchTypeReceiving")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchShipping_Click(sender As Object, e As EventArgs) Handles cmdSearchShipping.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormat(sender, OpenSearchTypeShipping, "OpenSearchTypeShipping")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchToday_Click(sender As Object, e As EventArgs) Handles cmdSearchToday.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormatDate(sender, "TODAY")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchThisWeek_Click(sender As Object, e As EventArgs) Handles cmdSearchThisWeek.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormatDate(sender, "THISWEEK")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearch30Days_Click(sender As Object, e As EventArgs) Handles cmdSearch30Days.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormatDate(sender, "30DAYS")
        Fill_OpenLoads(Me)
    End Sub

    Private Sub cmdSearchAll_Click(sender As Object, e As EventArgs) Handles cmdSearchAll.Click
        If Not GLOGGEDIN Then Exit Sub
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        SetButtonFormatDate(sender, "ALL")
        Fill_OpenLoads(Me)
    End Sub

    ''' <summary>
    ''' Refills the Open list after clearing lblOrderNo, in the same way as the filter buttons.
    ''' </summary>
    Private Sub cboCreated_SelectionChanged(sender As Object, e As EventArgs)
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        Fill_OpenLoads(Me)
    End Sub

    ''' <summary>
    ''' Text columns listed by name are left-aligned. Every other column has its local alignment
    ''' cleared, so it falls back to the element's default.
    ''' </summary>
    Private Sub lvwOpen_CellFormatting(sender As Object, e As Telerik.WinControls.UI.ListViewCellFormattingEventArgs) Handles lvwOpen.CellFormatting
        Dim dCol As Telerik.WinControls.UI.ListViewDetailColumn
        dCol = e.CellElement.Data

        If dCol.Name = "Wks#" Or dCol.Name = "Reference" Or dCol.Name = "Date" Or dCol.Name = "Account" Or dCol.Name = "Location" Or dCol.Name = "Equipment#" Or dCol.Name = "Order#" Or dCol.Name = "Images" Then
            e.CellElement.TextAlignment = ContentAlignment.MiddleLeft
        Else
            ' Telerik formatting events reuse cell elements. Resetting the alignment here stops a
            ' left alignment set for one column from carrying over when the element displays
            ' another column.
            e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.TextAlignmentProperty, CType(32, Telerik.WinControls.ValueResetFlags))
        End If
    End Sub

    ''' <summary>
    ''' Opens the clicked ticket, routing to the plant or standard receiving or shipping code
    ''' according to recycling mode and the user's permission flags.
    ''' </summary>
    Private Sub lvwOpen_Click(sender As Object, e As EventArgs) Handles lvwOpen.ItemMouseClick

        If lvwOpen.SelectedItems.Count < 1 Then Exit Sub

        Dim txtID As String
        Dim txtType As String

        ' The row Tag is tab-delimited: field 1 holds the ticket ID and field 2 holds the ticket
        ' type.
        txtID = GetField(lvwOpen.SelectedItems(0).Tag, 1, Chr(9))
        txtType = GetField(lvwOpen.SelectedItems(0).Tag, 2, Chr(9))

        ' Only the exact type "RECEIVING" takes this branch; any other type value is handled as
        ' shipping. The caption is set before the permission check, so it changes even when the
        ' open is refused.
        If txtType = "RECEIVING" Then
            Me.Text = "EDOCK - RECEIVING"
            If GEDOCKRECYCLINGMODE = True And GCANUSERECEIVING = True Then
                Call PlantReceiving.Properties(Me, txtID, True, True)
            ElseIf GCANUSERECEIVING = True Then
                Call Receiving.Properties(Me, txtID)
                Call Receiving.SetEnabledStatus(Me, True)
            Else
                MsgBox("Cannot open receiving tickets with current permissions.", vbInformation, "Open")
            End If


        Else
            Me.Text = "EDOCK - SHIPPING"
            If GEDOCKRECYCLINGMODE = True And GCANUSESHIPPING = True Then
                Call PlantShipping.Properties(Me, txtID, "")
            ElseIf GCANUSESHIPPING = True Then
                Call Shipping.Properties(Me, txtID)
            Else
                MsgBox("Cannot open shipping tickets with current permissions.", vbInformation, "Open")
            End If
        End If


    End Sub


    ''' <summary>
    ''' Reloads the current receiving ticket from ID, discarding any edits. It asks first only when
    ''' SavedReceive is False.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click

        'refresh
        If SavedReceive = False Then
            If MsgBox("Unsaved changes will be lost." & vbNewLine & "Continue refresh?", vbQuestion + vbYesNo, "Receiving Refresh") = vbNo Then Exit Sub
        End If

        Call Receiving.Properties(Me, ID)

    End Sub

    ''' <summary>
    ''' The change handlers below mark the ticket unsaved and restyle the Save button, so a later
    ''' refresh or logout can detect pending edits.
    ''' </summary>
    Private Sub cboStatus_SelectionChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedIndexChanged
        SavedReceive = False
        Call FormatSave(cmdSave, False)
    End Sub

    Private Sub txtReceiveDt_KeyPress(sender As Object, e As System.EventArgs) Handles txtReceiveDt.KeyPress
        SavedReceive = False
        Call FormatSave(cmdSave, False)
    End Sub

    Private Sub txtEquipNo_ValueChanged(sender As Object, e As System.EventArgs) Handles txtEquipNo.TextChanged, txtBOL.TextChanged
        SavedReceive = False
        Call FormatSave(cmdSave, False)
    End Sub

    ''' <summary>
    ''' NumberMask decides whether the typed key is rejected by setting e.Handled. Only an accepted
    ''' key marks the ticket unsaved.
    ''' </summary>
    Private Sub txtGross_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGross.KeyPress
        e.Handled = NumberMask(e.KeyChar, False, False, False)
        If e.Handled = False Then
            SavedReceive = False
            Call FormatSave(cmdSave, False)
        End If
    End Sub

    ''' <summary>
    ''' After each gross-weight key, the gross timestamp is updated and the weights are
    ''' recalculated.
    ''' </summary>
    Private Sub txtGross_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtGross.KeyUp

        GrossDtRcv = Now()
        Call RecalcWt()

        ' Auto-apply runs only when it is enabled and the recalculated net is positive. A gross
        ' weight below or equal to tare therefore never overwrites item quantities.
        If GAUTOAPPLYRCVWEIGHT = True And CnvStgNum(txtNet.Text) > 0 Then 'if a net weight is avail, ApplyNetWt will apply the net as Received Qty for each item line
            Call Receiving.ApplyNetWt(Me)
        End If

    End Sub

    ''' <summary>
    ''' Derives net weight and the receiving summary labels from the gross and tare boxes and from
    ''' the item rows' tab-delimited Tags.
    ''' </summary>
    Public Sub RecalcWt()
        ' Net is gross minus tare, clamped at zero. For example, gross 40,000 and tare 15,000 give
        ' 25,000, while gross 10 and tare 12 give -2, shown as "0".
        txtNet.Text = CnvStgNum(txtGross.Text) - CnvStgNum(txtTare.Text)
        If CnvStgNum(txtNet.Text) < 0 Then
            txtNet.Text = "0"
        End If
        Dim dEquiv As Decimal = 0
        Dim dTot As Decimal = 0
        Dim dDif As Decimal = 0
        ' Sums two Tag fields across all item rows: field 12 is added to dEquiv and field 9 to
        ' dTot.
        For Each li As Telerik.WinControls.UI.ListViewDataItem In lvwItems.Items
            dEquiv = dEquiv + CnvStgNum(GetField(li.Tag, 12, Chr(9))) 'sum equivalant weight
            dTot = dTot + CnvStgNum(GetField(li.Tag, 9, Chr(9))) 'sum invoice quantity
        Next
        ' The difference uses the clamped net. Example: net 25,000, invoice total 24,000 and
        ' equivalent 500 give a total of 24,500 and a difference of 500.
        dDif = CnvStgNum(txtNet.Text) - (dTot + dEquiv)
        ' The number format depends on the scale unit: whole numbers for "KG", three decimals for
        ' "MT" (24.5 shows as "24.500", but "24.5" for the equivalent weight), and thousands
        ' separators otherwise (24500 shows as "24,500").
        If GSCALEWTUOM = "KG" Then
            lblWeight.Text = Format(dTot, "##0") & " " & GSCALEWTUOM
            lblDifference.Text = Format(dDif, "##0") & " " & GSCALEWTUOM
            lblEQWeight.Text = Format(dEquiv, "##0") & " " & GSCALEWTUOM
            lblWtTotal.Text = Format(dTot + dEquiv, "##0") & " " & GSCALEWTUOM
        ElseIf GSCALEWTUOM = "MT" Then
            lblWeight.Text = Format(dTot, "##0.000") & " " & GSCALEWTUOM
            lblDifference.Text = Format(dDif, "##0.000") & " " & GSCALEWTUOM
            lblEQWeight.Text = Format(dEquiv, "##0.###") & " " & GSCALEWTUOM
            lblWtTotal.Text = Format(dTot + dEquiv, "##0.000") & " " & GSCALEWTUOM
        Else
            lblWeight.Text = Format(dTot, "#,##0") & " " & GSCALEWTUOM
            lblDifference.Text = Format(dDif, "#,##0") & " " & GSCALEWTUOM
            lblEQWeight.Text = Format(dEquiv, "#,##0") & " " & GSCALEWTUOM
            lblWtTotal.Text = Format(dTot + dEquiv, "#,##0") & " " & GSCALEWTUOM
        End If

        ' These are Double, so fractional quantities are kept in the running sums.
        Dim dCsgQty As Double = 0
        Dim dUnitQty As Double = 0

        ' Only rows whose field 24 is exactly "1" count toward the consignment and unit totals.
        ' CDbl is used here rather than CnvStgNum.
        For ii = 0 To lvwItems.Items.Count - 1
            If GetField(lvwItems.Items(ii).Tag, 24, Chr(9)) = "1" Then 'lItem.chkConsignment
                dCsgQty = dCsgQty + CDbl(GetField(lvwItems.Items(ii).Tag, 9, Chr(9))) 'Invoice Qty
                dUnitQty = dUnitQty + CDbl(GetField(lvwItems.Items(ii).Tag, 5, Chr(9))) 'Unit Count 
            End If
        Next
        ' The consignment total takes its unit name from field 10 of the first item row, whichever
        ' row that is.
        If dCsgQty <> 0 Then
            lblConfirmed.Text = Format(dCsgQty, "#,##0") + " " + CnvUOM_Name(GetField(lvwItems.Items(0).Tag, 10, Chr(9)))
        Else
            lblConfirmed.Text = 0
        End If
        ' Unit label examples: 0 gives "0", 1 gives "1-Unit", 3 gives "3-Units" and 2.5 gives
        ' "2.5-Units".
        If dUnitQty = 0 Then
            lblUnits.Text = "0"
        ElseIf dUnitQty = 1 Then
            lblUnits.Text = "1-Unit"
        Else
            lblUnits.Text = dUnitQty.ToString & "-Units"
        End If

        ' Any non-zero difference, positive or negative, turns the difference label red; an exact
        ' match shows it in dark grey.
        If dDif <> 0 Then
            lblDifference.ForeColor = Color.Red
        Else
            lblDifference.ForeColor = Color.FromArgb(64, 64, 64)
        End If
    End Sub

End Class
