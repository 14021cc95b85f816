' Handles the main form's shipping and receiving weigh-ins, barcode-scanner keystrokes and
' unit-type panel switching. The scale buttons read a weight through Scale_GetSettings and
' Scale_GetWt into the gross or tare box. RecalcWt or RecalcShipWt then recomputes net and the
' summary labels, and the save button is marked unsaved. frmMain_KeyPress runs the Enter action of
' the active panel or field, and it buffers characters typed on the shipping or receiving panel in
' KeyedText until a one-second timer passes them to TimerElapsed. Other handlers forward to the
' Receiving, Shipping, Check and Scale routines and share state through form fields, globals such
' as GTRUCKSCALEID, and the connection cn.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports System.Net.Mail
Imports AForge.Video
Imports AForge.Controls
Imports AForge.Video.DirectShow
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Deployment.Application

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Functions"

#Region "Shipping"

    ''' <summary>
    ''' Recomputes the packing slip's net weight and the summary labels from the gross and tare
    ''' boxes and the listed items. Example: a gross of 20000 and a tare of 8000 give a net of
    ''' 12000. Items of 11500 plus 300 EQ give a total of 11800 and a difference of 200, which is
    ''' shown in red.
    ''' </summary>
    Sub RecalcShipWt()
        'Recalc Ship Wt (Entire Packing Slip)
        txtShipNet.Text = CnvStgNum(txtShipGross.Text) - CnvStgNum(txtShipTare.Text)
        ' A tare above the gross would give a negative net, so net is clamped to "0". The
        ' difference below is computed from the clamped value.
        If CnvStgNum(txtShipNet.Text) < 0 Then txtShipNet.Text = "0"

        'Summation of Shipping  Wt, EQ Wt and Total Wt in Summary Area
        Dim ltWt As Decimal = 0
        Dim leqWt As Decimal = 0

        'Recalc Total Wt and EQ Wt'
        Dim lDiff As Decimal
        ' Each list item's Tag holds tab-separated fields. Field 7 is summed as item weight and
        ' field 10 as EQ weight.
        For Each lvi As Telerik.WinControls.UI.ListViewDataItem In lvwShipItems.Items
            ltWt += CnvStgNum(GetField(lvi.Tag, 7, vbTab))
            leqWt += CnvStgNum(GetField(lvi.Tag, 10, vbTab))
        Next lvi

        ' Positive when the scale net exceeds the listed items, negative when the items weigh
        ' more.
        lDiff = CnvStgNum(txtShipNet.Text) - (ltWt + leqWt)

        ' KG shows whole numbers without grouping, so 1234.4 becomes "1234 KG". MT keeps three
        ' decimals, so 12.3456 becomes "12.346 MT". Any other unit groups thousands, as in
        ' "1,234".
        If GSCALEWTUOM = "KG" Then
            lblShipWeight.Text = Format(ltWt, "##0") & " " & GSCALEWTUOM
            lblShipDifference.Text = Format(lDiff, "##0") & " " & GSCALEWTUOM
            lblShipEQWeight.Text = Format(leqWt, "##0") & " " & GSCALEWTUOM
            lblShipWtTotal.Text = Format((ltWt + leqWt), "##0") & " " & GSCALEWTUOM
        ElseIf GSCALEWTUOM = "MT" Then
            lblShipWeight.Text = Format(ltWt, "##0.000") & " " & GSCALEWTUOM
            lblShipDifference.Text = Format(lDiff, "##0.000") & " " & GSCALEWTUOM
            lblShipEQWeight.Text = Format(leqWt, "##0.000") & " " & GSCALEWTUOM
            lblShipWtTotal.Text = Format((ltWt + leqWt), "##0.000") & " " & GSCALEWTUOM
        Else
            lblShipWeight.Text = Format(ltWt, "#,##0") & " " & GSCALEWTUOM
            lblShipDifference.Text = Format(lDiff, "#,##0") & " " & GSCALEWTUOM
            lblShipEQWeight.Text = Format(leqWt, "#,##0") & " " & GSCALEWTUOM
            lblShipWtTotal.Text = Format((ltWt + leqWt), "#,##0") & " " & GSCALEWTUOM
        End If

        ' Any nonzero difference turns the label red, even a fraction hidden by the rounding
        ' above. Zero restores the dark grey.
        If lDiff <> 0 Then
            lblShipDifference.ForeColor = Color.Red
        Else
            lblShipDifference.ForeColor = Color.FromArgb(64, 64, 64)
        End If

    End Sub

#End Region
#End Region

    ''' <summary>
    ''' NumberMask returns True to reject the character. Only an accepted keystroke marks the
    ''' receive as unsaved and updates the save button through FormatSave.
    ''' </summary>
    Private Sub txtTare_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTare.KeyPress

        e.Handled = NumberMask(e.KeyChar, False, False, False)

        If Not e.Handled Then SavedReceive = False : FormatSave(cmdSave, False)

    End Sub
    ''' <summary>
    ''' Runs on every key release, including keys that NumberMask rejected, so the tare timestamp is
    ''' refreshed even when the text did not change.
    ''' </summary>
    Private Sub txtTare_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTare.KeyUp

        TareDtRcv = Date.Now
        ' RecalcWt must run first so that the net box checked next holds the new value. When
        ' automatic apply is on and the net is positive, the net is applied straight away.
        RecalcWt()

        'Autoapply after first keyup (First number) - if gross already entered.
        If GAUTOAPPLYRCVWEIGHT And CnvStgNum(txtNet.Text) > 0 Then Receiving.ApplyNetWt(Me)

    End Sub
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        Receiving.Item_Delete(Me)

    End Sub

    Private Sub cmdAddScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddScale.Click
        Scale_Add(Me)
    End Sub

    Private Sub cmdEditScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditScale.Click
        Scale_Edit(Me)
    End Sub

    Private Sub cmdDeleteScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteScale.Click
        Scale_Delete(Me)
    End Sub

    Private Sub lvwScale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwScale.Click
        Scale_Edit(Me)
    End Sub

    ''' <summary>
    ''' Shared by the Gross and Tare buttons, which are told apart by the button caption. Changing
    ''' the "Gross" caption would send every reading to the tare box.
    ''' </summary>
    Private Sub cmdGross_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGross.Click, cmdTare.Click

        ' GTRUCKSCALEID is swapped to the scale picked in the receiving combo for this reading and
        ' put back on every exit path. This leaves the shipping scale untouched, since
        ' cmdShipGross_Click reads it from the same global.
        Dim TruckScaleOld As Integer = GTRUCKSCALEID
        ' The scale id is field 2 of the tab-separated combo text. An Integer id of 0 compares
        ' equal to Nothing, so 0 is treated as no scale chosen.
        GTRUCKSCALEID = CnvStgNum(GetField(cboTruckScaleReceiving.Text, 2, vbTab))
        If GTRUCKSCALEID = Nothing Then
            MsgBox("Please choose truck scale.", vbInformation, "Truck Scale")
            GTRUCKSCALEID = TruckScaleOld
            Exit Sub
        End If

        Dim gridstr As String = Scale_GetSettings(Me, GTRUCKSCALEID)
        ' An empty settings string stops the reading, and the global is restored before leaving.
        If String.IsNullOrWhiteSpace(gridstr) Then GTRUCKSCALEID = TruckScaleOld : Exit Sub
        If sender.text = "Gross" Then
            txtGross.Text = Scale_GetWt(gridstr)
            GrossDtRcv = Date.Now
        Else
            txtTare.Text = Scale_GetWt(gridstr)
            TareDtRcv = Date.Now
        End If
        ' Net is recalculated before the save button is marked, whichever box was filled.
        RecalcWt()
        SavedReceive = False : FormatSave(cmdSave, False)

        GTRUCKSCALEID = TruckScaleOld

    End Sub

    ''' <summary>
    ''' The choice is kept in the per-user Visual Basic settings store under eDock/Settings, so it
    ''' survives restarts. Both branches write the new value of GSCALEINTEGRATION.
    ''' </summary>
    Private Sub chkScale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkScale.Click

        If chkScale.Checked = True Then
            GSCALEINTEGRATION = True
            SaveSetting("eDock", "Settings", "ScaleIntegration", GSCALEINTEGRATION)
        Else
            GSCALEINTEGRATION = False
            SaveSetting("eDock", "Settings", "ScaleIntegration", GSCALEINTEGRATION)
        End If
    End Sub

    Private Sub cmdTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTicket.Click

        ' The id is read before any save, so the ticket printed below is for the record that was
        ' on screen.
        Dim RcvID As String = ID

        ' Declining the prompt leaves without printing. Accepting saves first, so the ticket
        ' reflects the current edits.
        If Not SavedReceive Then
            If MsgBox("Ticket changes must be saved in order to print Scale Ticket.", vbQuestion + vbYesNo, "Scale Ticket") = vbNo Then Exit Sub
            Receiving.Save(Me)
        End If

        Receiving.PrintScaleTicket(RcvID, "Receiving", False, False)

    End Sub

    ''' <summary>
    ''' Resets the flag to False and sets it True only when checked, then stores it the same way as
    ''' the scale-integration option.
    ''' </summary>
    Private Sub chkOSK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOSK.CheckedChanged
        GOSK = False
        If chkOSK.Checked = True Then GOSK = True
        SaveSetting("eDock", "Settings", "OSK", GOSK)
    End Sub

    ''' <summary>
    ''' Same steps as cmdOpenRefresh_Click: hides the order number label and reloads the open loads
    ''' list.
    ''' </summary>
    Private Sub cboOpenType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        Fill_OpenLoads(Me)

    End Sub

    Private Sub cmdShipRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipRefresh.Click

        ' Prompts only when there are unsaved changes. Answering No keeps the edits; otherwise
        ' Properties reloads the slip for ShipID and discards them.
        If Not SavedShip Then If MsgBox("Unsaved changes will be lost." & vbNewLine & "Continue refresh?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Shipping Refresh") = MsgBoxResult.No Then Exit Sub

        Shipping.Properties(Me, ShipID)

    End Sub

    Private Sub cmdShipSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipSave.Click
        Shipping.Save(Me, "")
    End Sub

    Private Sub cmdShipAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipAdd.Click

        Shipping.Item_AddByLotNo(Me)

    End Sub

    Private Sub cmdShipLkup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipLkup.Click
        Shipping.Item_AddByLkup(Me)
    End Sub

    ''' <summary>
    ''' Unlike the receiving buttons, this uses the scale stored in GTRUCKSCALEID from settings
    ''' directly. A value of 0 counts as none chosen.
    ''' </summary>
    Private Sub cmdShipGross_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipGross.Click, cmdShipTare.Click

        If GTRUCKSCALEID = Nothing Then
            MsgBox("Please choose truck scale from settings.", vbInformation, "Truck Scale")
            Exit Sub
        End If

        Dim gridstr As String = Scale_GetSettings(Me, GTRUCKSCALEID)
        If String.IsNullOrWhiteSpace(gridstr) Then Exit Sub
        ' The caption decides the target box: "Gross" fills gross and anything else fills tare,
        ' each with its own timestamp.
        If sender.text = "Gross" Then
            txtShipGross.Text = Scale_GetWt(gridstr)
            GrossDtShip = Date.Now
        Else
            txtShipTare.Text = Scale_GetWt(gridstr)
            TareDtShip = Date.Now
        End If
        ' RecalcShipWt refreshes net and the difference label before the slip is marked unsaved.
        RecalcShipWt()
        SavedShip = False : FormatSave(cmdShipSave, False)

    End Sub

    Private Sub cmdShipDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShipDelete.Click
        Shipping.Item_Delete(Me)
    End Sub

    ''' <summary>
    ''' Same masking as the receiving tare box; accepted keys mark the slip unsaved.
    ''' </summary>
    Private Sub txtShipTare_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShipTare.KeyPress
        e.Handled = NumberMask(e.KeyChar, False, False, False)
        If Not e.Handled Then SavedShip = False : FormatSave(cmdShipSave, False)
    End Sub

    Private Sub txtShipGross_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShipGross.KeyPress
        e.Handled = NumberMask(e.KeyChar, False, False, False)
        If Not e.Handled Then SavedShip = False : FormatSave(cmdShipSave, False)
    End Sub

    ''' <summary>
    ''' Each key release restamps the time and recalculates, so the summary follows typing as it
    ''' happens.
    ''' </summary>
    Private Sub txtShipTare_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtShipTare.KeyUp
        TareDtShip = Date.Now
        RecalcShipWt()
    End Sub

    Private Sub txtShipGross_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtShipGross.KeyUp
        GrossDtShip = Date.Now
        RecalcShipWt()
    End Sub

    Private Sub cmdCancel_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Timer tick for the scanner buffer. The timer is stopped and dropped first, so the next
    ''' keystroke in frmMain_KeyPress starts a fresh one-second window. The buffer is then parsed
    ''' for whichever panel is visible and emptied in every branch.
    ''' </summary>
    Private Sub TimerElapsed()

        t.Enabled = False
        t = Nothing

        If Me.PanelShipping.Visible Then
            ' The buffer is discarded while a lot is being added, when no Enter was buffered, or
            ' when it holds only an Enter.
            If GADDINGLOT Or Not KeyedText.Contains(vbCr) Or KeyedText = vbCr Then
                KeyedText = ""
            Else
                Dim sParsedLot() As String
                ' Splitting on carriage return keeps a trailing empty element: "L1\rL2\r" gives
                ' "L1", "L2" and "".
                sParsedLot = Split(KeyedText, vbCr)

                Shipping.Item_AddLotNoList(Me, sParsedLot)

                KeyedText = ""
            End If
        ElseIf Me.PanelReceiving.Visible Then
            If Not KeyedText.Contains(vbCr) Or KeyedText = vbCr Then
                KeyedText = ""
            Else
                Dim sParsedLot As String
                ' Only the text before the first carriage return is used, so "L1\rL2\r" yields
                ' "L1" and the rest is dropped with the buffer.
                sParsedLot = KeyedText.Remove(KeyedText.IndexOf(vbCr))
                UpdateRcvItemScanned(sParsedLot)
                KeyedText = ""
            End If
        Else
            KeyedText = ""
        End If

    End Sub

    ''' <summary>
    ''' Form-level key handler that drives Enter actions and buffers scanner input. It sees keys
    ''' typed in child controls only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub frmMain_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' barcode scan
        If Not GLOGGEDIN Then

            ' Before login, Enter acts as the OK button and is consumed, and every other key
            ' passes through untouched.
            If e.KeyChar = vbCr Then
                cmdOK_Click(cmdOK, New EventArgs())
                e.Handled = True
            Else
                Exit Sub
            End If

        Else
            ' The checks below for Enter are separate Ifs rather than ElseIf. A single Enter can
            ' therefore trigger more than one action when several panels or fields qualify.
            If e.KeyChar = vbCr Then

                If Me.PanelRcvItem.Visible Then
                    Dim sender2 As New Object()
                    Dim e2 As New EventArgs()
                    cmdItemSaveNew_Click1(sender, e)

                ElseIf Me.pnlCheck.Visible Then

                    ' Enter in the roll or item field runs a fresh search. The typed value is
                    ' kept, the form is cleared, and only the focused field's value is put back.
                    If txtChkRollNo.Focused Or txtChkItemId.Focused Then  'Check in-progress

                        Dim sSavedRollNo As String = txtChkRollNo.Text
                        Dim sSavedItemID As String = txtChkItemId.Text


                        ItemChkChanged = False
                        Check.ClearClicked(Me)

                        ' The flag records which field started the search, so focus returns there
                        ' afterwards.
                        If txtChkRollNo.Focused Then
                            txtChkRollNo.Text = sSavedRollNo
                            ShouldFocusItemID = False
                        End If
                        If txtChkItemId.Focused Then
                            txtChkItemId.Text = sSavedItemID
                            ShouldFocusItemID = True
                        End If

                        ShouldFocusLoc = True

                        ' The focus chosen next depends on cmdChkSearch.Enabled and the flags as
                        ' they stand after Check.Search. A disabled search button with
                        ' ShouldFocusLoc set moves to the location field. Otherwise the roll or
                        ' item field is refocused and selected for the next scan.
                        Check.Search(Me)

                        'Set Focus
                        If Not cmdChkSearch.Enabled And ShouldFocusLoc = True Then
                            txtChkLoc.Focus()
                            If cn.State <> ConnectionState.Closed Then cn.Close()
                        ElseIf ShouldFocusItemID = True Then
                            txtChkItemId.Focus()
                            txtChkItemId.SelectAll()
                        Else
                            txtChkRollNo.Focus()
                            txtChkRollNo.SelectAll()
                        End If

                    ElseIf txtChkLoc.Focused And cmdChkSave.Enabled Then  'Check was created and waiting to be saved. 

                        ' Enter in the location field while saving is enabled saves the check,
                        ' then returns focus to the field the scan came from.
                        Check.Save(Me, True)

                        If ShouldFocusItemID = True Then
                            txtChkItemId.Focus()
                            txtChkItemId.SelectAll()
                        Else
                            txtChkRollNo.Focus()
                            txtChkRollNo.SelectAll()
                        End If

                    End If

                End If

                ' Enter in the session box looks up the session through a parameterized stored
                ' procedure call and shows its weight and quantity.
                If txtSessionID.Focused Then 'Verify Receive
                    Dim sSQL As String = "q_eDock_GetSession @SessionID, '', ''"
                    Dim cmdSearch As New SqlCommand(sSQL, cn)
                    cmdSearch.Parameters.AddWithValue("@SessionID", txtSessionID.Text)
                    Dim dr As SqlDataReader = Nothing
                    ' The shared connection must be closed at this point, because opening an
                    ' already open SqlConnection throws. The Finally block closes it again even
                    ' when the read fails.
                    cn.Open()
                    Try
                        dr = cmdSearch.ExecuteReader
                        ' When no row comes back, the boxes keep their current values.
                        If dr.Read Then
                            txtSessionID.Text = dr(0).ToString.Trim
                            ' Only KG drops thousands separators. Every other unit, including MT,
                            ' shows whole numbers with grouping.
                            If GSCALEWTUOM = "KG" Then
                                txtSessionWeight.Text = Format(CnvStgNum(dr(1).ToString.Trim), "##0")
                                txtSessionQuantity.Text = Format(CnvStgNum(dr(2).ToString.Trim), "##0")
                            Else
                                txtSessionWeight.Text = Format(CnvStgNum(dr(1).ToString.Trim), "#,##0")
                                txtSessionQuantity.Text = Format(CnvStgNum(dr(2).ToString.Trim), "#,##0")
                            End If
                        End If
                    Finally
                        If dr IsNot Nothing Then dr.Close()
                        cn.Close()
                    End Try
                End If

                If txtSearch.Focused Then WksLkup(Me) 'Search Transaction

                'Intransit Items
                If Me.PanelPRItem.Visible Then PlantReceiving.Item_Insert(Me, False, False)
                ' On the in-transit item panels, Enter inserts the entered item.
                If Me.PanelPSItem.Visible Then PlantShipping.Item_Insert(Me, False, False)


                ' scan
                If Me.PanelReceiving.Visible And scanMode = True Then

                    ' In receiving scan mode, the Enter itself is appended to the buffer as the
                    ' terminator that TimerElapsed looks for.
                    KeyedText &= e.KeyChar

                    ' A timer is created only when none is running, so every key within one second
                    ' of the first goes into the same buffer.
                    If t Is Nothing Then
                        t = New System.Windows.Forms.Timer()
                        AddHandler t.Tick, AddressOf TimerElapsed
                        t.Interval = 1000
                        t.Enabled = True
                    End If

                End If

                If Me.PanelShipping.Visible Then

                    ' On the shipping panel every Enter is buffered, which separates the lot
                    ' numbers for the split in TimerElapsed.
                    KeyedText &= e.KeyChar


                    If t Is Nothing Then
                        t = New System.Windows.Forms.Timer()
                        AddHandler t.Tick, AddressOf TimerElapsed
                        t.Interval = 1000
                        t.Enabled = True
                    End If

                End If

                ' Enter is consumed in every logged-in case, so it does not also reach the focused
                ' control.
                e.Handled = True

            Else
                ' Non-Enter keys are ignored outside the shipping and receiving panels. On those
                ' panels they are buffered whatever the scan mode and are not marked handled, so
                ' they also reach the focused control.
                If Me.PanelShipping.Visible = False And Me.PanelReceiving.Visible = False Then
                    Exit Sub
                Else
                    If Me.PanelReceiving.Visible And scanMode = True Then
                        ' In scan mode the receiving scan box is focused so the incoming
                        ' characters land there.
                        If Not txtScanned.Focused Then txtScanned.Focus()
                    End If

                    KeyedText &= e.KeyChar

                    If t Is Nothing Then
                        t = New System.Windows.Forms.Timer()
                        AddHandler t.Tick, AddressOf TimerElapsed
                        t.Interval = 1000
                        t.Enabled = True

                    End If

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' The bill of lading is printed from the stored slip, so printing is refused until the slip is
    ''' saved.
    ''' </summary>
    Private Sub cmdBOL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBOL.Click

        If Not SavedShip Then
            MsgBox("Packing-Slip must be saved to print the BOL.", vbInformation, "BOL")
        Else
            Shipping.PrintBOL(ShipID, False)
        End If

    End Sub

    Private Sub cmdPackingList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPackingList.Click

        If Not SavedShip Then
            MsgBox("Packing-Slip must be saved to print the Packing List.", vbInformation, "BOL")
        Else
            Shipping.PrintPackingList(ShipID, False)
        End If

    End Sub

    Private Sub cmdOpenRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenRefresh.Click

        lblOrderNo.Text = ""
        lblOrderNo.Visible = False
        Fill_OpenLoads(Me)

    End Sub

    ''' <summary>
    ''' TextChanged also fires when a scale reading is written into the box. A positive gross from
    ''' either source therefore selects COMPLETED, and this happens after SetStatusScaled has run.
    ''' </summary>
    Private Sub txtShipGross_ValueChanged(sender As Object, e As EventArgs) Handles txtShipGross.TextChanged
        General.SetStatusScaled(Me)
        If CnvStgNum(txtShipGross.Text) > 0 Then
            cboShipStatus.SelectedIndex = PublicFunctions.Find_ComboItem(cboShipStatus, "COMPLETED")
        End If
    End Sub

    Private Sub txtShipTare_ValueChanged(sender As Object, e As EventArgs) Handles txtShipTare.TextChanged
        General.SetStatusScaled(Me)
    End Sub

    Private Sub txtGross_ValueChanged1(sender As Object, e As EventArgs) Handles txtGross.TextChanged
        General.SetStatusScaled(Me)
    End Sub

    ''' <summary>
    ''' Receiving selects COMPLETED on a positive tare, whereas shipping does so on a positive
    ''' gross.
    ''' </summary>
    Private Sub txtTare_ValueChanged(sender As Object, e As EventArgs) Handles txtTare.TextChanged
        General.SetStatusScaled(Me)
        If CnvStgNum(txtTare.Text) > 0 Then
            cboStatus.SelectedIndex = PublicFunctions.Find_ComboItem(cboStatus, "COMPLETED")
        End If
    End Sub


    Private Sub mnuShipDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShipDelete.Click
        Shipping.Item_Delete(Me)
    End Sub

    Private Sub mnuRcvAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRcvAdd.Click
        Receiving.Item_Add(Me)
    End Sub

    Private Sub mnuRcvDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRcvDelete.Click
        Receiving.Item_Delete(Me)
    End Sub

    Private Sub mnuRcvEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRcvEdit.Click
        Receiving.Item_Properties(Me, False, False)
    End Sub

    Private Sub mnuShipAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShipAdd.Click
        Shipping.Item_AddByLotNo(Me)
    End Sub

    ''' <summary>
    ''' Shows the item-detail panel and fields for the unit type named in field 2 of the selected
    ''' value. It then reloads the tare adjustment from field 1 and recalculates the item weight.
    ''' </summary>
    Private Sub cboUnitType_SelectionChanged(sender As Object, e As EventArgs) Handles cboUnitType.SelectedIndexChanged


        Select Case GetField(cboUnitType.SelectedValue, 2, vbTab)

            Case "Roll"

                PanelRcvItemRolls.Visible = True
                PanelRcvItemPlastics.Visible = False
                PanelRcvItemDefault.Visible = False

                PanelRcvItemRolls.Enabled = True
                PanelRcvItemPlastics.Enabled = False
                PanelRcvItemDefault.Enabled = False

                txtComment.Visible = True
                lblComment.Visible = True
                txtComment.Enabled = True
                lblComment.Enabled = True

                txtDiameter.Visible = True
                cboDiameterUOM.Visible = True
                txtRollWidth.Visible = True
                cboRollWidthUOM.Visible = True
                txtCoreSize.Visible = True
                cboCoreSizeUOM.Visible = True
                txtLinearLen1.Visible = True
                cboLinearLengthUOM.Visible = True


                txtDiameter.Enabled = True
                cboDiameterUOM.Enabled = True
                txtRollWidth.Enabled = True
                cboRollWidthUOM.Enabled = True
                txtCoreSize.Enabled = True
                cboCoreSizeUOM.Enabled = True
                txtLinearLen1.Enabled = True
                cboLinearLengthUOM.Enabled = True

                Label30.Text = "DIAMETER"
                Label31.Visible = True
                Label46.Visible = True
                Label38.Visible = True

                cboSheetSize.Visible = False
                cboSheetSizeUOM.Visible = False
                cboSheetSize.Enabled = False
                cboSheetSizeUOM.Enabled = False

            ' Sheet reuses the roll panel with the roll dimension fields hidden. It relabels the
            ' panel caption and shows the sheet-size combos instead.
            Case "Sheet"

                PanelRcvItemRolls.Visible = True
                PanelRcvItemPlastics.Visible = False
                PanelRcvItemDefault.Visible = False

                PanelRcvItemRolls.Enabled = True
                PanelRcvItemPlastics.Enabled = False
                PanelRcvItemDefault.Enabled = False


                txtComment.Visible = True
                lblComment.Visible = True
                txtComment.Enabled = True
                lblComment.Enabled = True

                txtDiameter.Visible = False
                cboDiameterUOM.Visible = False
                txtRollWidth.Visible = False
                cboRollWidthUOM.Visible = False
                txtCoreSize.Visible = False
                cboCoreSizeUOM.Visible = False
                txtLinearLen1.Visible = False
                cboLinearLengthUOM.Visible = False

                txtDiameter.Enabled = False
                cboDiameterUOM.Enabled = False
                txtRollWidth.Enabled = False
                cboRollWidthUOM.Enabled = False
                txtCoreSize.Enabled = False
                cboCoreSizeUOM.Enabled = False
                txtLinearLen1.Enabled = False
                cboLinearLengthUOM.Enabled = False


                Label30.Text = "SHEET SIZE"
                Label31.Visible = False
                Label46.Visible = False
                Label38.Visible = False

                cboSheetSize.Visible = True
                cboSheetSizeUOM.Visible = True

                cboSheetSize.Enabled = True
                cboSheetSizeUOM.Enabled = True

            ' Plastic and Default leave the roll dimension fields as the last Roll or Sheet choice
            ' set them, since those fields sit on the hidden roll panel.
            Case "Plastic"

                PanelRcvItemRolls.Visible = False
                PanelRcvItemPlastics.Visible = True
                PanelRcvItemDefault.Visible = False

                PanelRcvItemRolls.Enabled = False
                PanelRcvItemPlastics.Enabled = True
                PanelRcvItemDefault.Enabled = False

                txtComment.Visible = True
                lblComment.Visible = True

                txtComment.Enabled = True
                lblComment.Enabled = True

                cboSheetSize.Visible = False
                cboSheetSizeUOM.Visible = False

                cboSheetSize.Enabled = False
                cboSheetSizeUOM.Enabled = False

            Case "Default"

                PanelRcvItemRolls.Visible = False
                PanelRcvItemPlastics.Visible = False
                PanelRcvItemDefault.Visible = True

                PanelRcvItemRolls.Enabled = False
                PanelRcvItemPlastics.Enabled = False
                PanelRcvItemDefault.Enabled = True


                txtComment.Visible = False
                lblComment.Visible = False

                txtComment.Enabled = False
                lblComment.Enabled = False

                cboSheetSize.Visible = False
                cboSheetSizeUOM.Visible = False

                cboSheetSize.Enabled = False
                cboSheetSizeUOM.Enabled = False

            ' Any unrecognised type is laid out like Default.
            Case Else
                PanelRcvItemRolls.Visible = False
                PanelRcvItemPlastics.Visible = False
                PanelRcvItemDefault.Visible = True

                PanelRcvItemRolls.Enabled = False
                PanelRcvItemPlastics.Enabled = False
                PanelRcvItemDefault.Enabled = True

                txtComment.Visible = False
                lblComment.Visible = False
                txtComment.Enabled = False
                lblComment.Enabled = False

                cboSheetSize.Visible = False
                cboSheetSizeUOM.Visible = False

                cboSheetSize.Enabled = False
                cboSheetSizeUOM.Enabled = False

        End Select

        ' Set before ItemChanged and RecalcItemWt, so the weight recalculation uses the new
        ' adjustment.
        txtTarePer.Text = GetUnitTypeAdj(GetField(cboUnitType.SelectedValue, 1, vbTab))

        ItemChanged = True
        RecalcItemWt()
    End Sub

    ''' <summary>
    ''' Same idea for the check panel: shows the roll or sheet detail panel and records the mode in
    ''' txtChkMode. The comments move up when no detail panel is shown.
    ''' </summary>
    Private Sub cboChkUnitType_SelectionChanged(sender As Object, e As EventArgs) Handles cboChkUnitType.SelectedIndexChanged

        Select Case GetField(cboChkUnitType.SelectedValue, 2, vbTab)
            Case "Roll"

                pnlChkRoll.Visible = True
                pnlChkSheet.Visible = False

                pnlChkRoll.Enabled = True
                pnlChkSheet.Enabled = False

                ' With a detail panel visible, the comments sit lower at y 278 and 295. Without
                ' one they move up to y 183 and 200.
                lblChkComments.Location = New Point(59, 278)
                txtChkComments.Location = New Point(56, 295)

                txtChkMode.Text = "Roll"


            Case "Sheet"

                pnlChkRoll.Visible = False
                pnlChkSheet.Visible = True

                pnlChkRoll.Enabled = False
                pnlChkSheet.Enabled = True

                lblChkComments.Location = New Point(59, 278)
                txtChkComments.Location = New Point(56, 295)

                txtChkMode.Text = "Sheet"


            Case "Plastic"


                pnlChkRoll.Visible = False
                pnlChkSheet.Visible = False

                pnlChkRoll.Enabled = False
                pnlChkSheet.Enabled = False

                lblChkComments.Location = New Point(59, 183)
                txtChkComments.Location = New Point(56, 200)

                txtChkMode.Text = "Plastic"

            Case "Default"

                pnlChkRoll.Visible = False
                pnlChkSheet.Visible = False

                pnlChkRoll.Enabled = False
                pnlChkSheet.Enabled = False

                lblChkComments.Location = New Point(59, 183)
                txtChkComments.Location = New Point(56, 200)

                txtChkMode.Text = "Default"


            Case Else

                pnlChkRoll.Visible = False
                pnlChkSheet.Visible = False

                pnlChkRoll.Enabled = False
                pnlChkSheet.Enabled = False

                lblChkComments.Location = New Point(59, 183)
                txtChkComments.Location = New Point(56, 200)
                ' Unrecognised types are recorded as "Other".
                txtChkMode.Text = "Other"

        End Select

        If Me.cboChkUnitType.SelectedValue <> "" Then
        End If

        ' The change is flagged only while the search button is disabled. Picking a type while
        ' search is still enabled does not mark the check as changed.
        If cmdChkSearch.Enabled = False Then ItemChkChanged = True

        RecalcChkItemWt()

    End Sub


End Class
