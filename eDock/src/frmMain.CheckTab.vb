' Handles the check-in tab of the main form and several of its settings. Toggles and combo events
' update global flags such as GCHECKTAB, GSEARCHITEMNO, GUPDATEPOSTDATE and GREQUIRESERIAL, and
' each one is written straight to the VB registry-backed settings under "eDock"/"Settings".
' Search, save, clear and print go to the Check module, and the buttons then move focus using the
' ShouldFocusLoc and ShouldFocusItemID fields that those calls and the Leave handlers set. Session
' totals come from a stored procedure over the shared connection cn. A floor-scale read feeds
' PlantShipping.CalcDetail, and paired text boxes and Telerik drop-downs copy typed or picked
' values to each other.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.DirectoryServices.AccountManagement
Imports System.Runtime.InteropServices
Imports AForge
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports Infragistics.Win.UltraWinEditors
Imports Telerik.WinControls.UI

Partial Public Class frmMain
    Inherits Form

#Region "Check-In"

#Region "Grid Modifcations"
    ''' <summary>
    ''' GCHECKTAB is cleared first and set back to True only in the checked branch, so the saved
    ''' value always matches the box. When the staging button is also shown (GCREATEWKSTAB), the
    ''' check button moves to 528 behind staging at 55/56. Otherwise it takes the 402 slot and tab
    ''' index 55 itself.
    ''' </summary>
    Private Sub chkCheckTab_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckTab.CheckedChanged
        GCHECKTAB = False 'set off to rebuild grid
        'Buildgrid?  change check button place and turn on check tab
        If chkCheckTab.Checked = True Then
            cmdStaging.TabStop = True
            cmdCheck.TabStop = True
            If GCREATEWKSTAB = True Then
                cmdCheck.Left = 528
                cmdCheck.TabIndex = 56
                cmdStaging.TabIndex = 55
            Else
                cmdCheck.Left = 402
                cmdCheck.TabIndex = 55
            End If
            GCHECKTAB = True
            cmdCheck.Visible = True
        Else
            ' With the check button hidden, the staging button slides left into the 402 slot and
            ' takes tab index 55 so the tab order stays without a gap.
            If GCREATEWKSTAB = True Then
                cmdStaging.Left = 402
                cmdStaging.TabIndex = 55
            End If
            cmdCheck.TabStop = False
            cmdCheck.Visible = False
        End If
        'Save current state of GCHECKTAB
        SaveSetting("eDock", "Settings", "CheckTab", GCHECKTAB)
    End Sub

    ''' <summary>
    ''' Rebuilds the shipping list's columns from scratch, so existing columns and rows are cleared
    ''' first. Item-number mode uses an 80-wide first column, while serial mode uses 110. The header
    ''' labels shift by the same 30 pixels (107 vs 137, 273 vs 303 and so on).
    ''' </summary>
    Private Sub chkSearchItemNo_CheckedChanged(sender As Object, e As EventArgs) Handles chkSearchItemNo.CheckedChanged
        lvwShipItems.Columns.Clear()
        lvwShipItems.Items.Clear()
        Dim c As ListViewDetailColumn

        GSEARCHITEMNO = False

        ' The Comments column gives back the 30 pixels: in item mode the total is
        ' 80+170+140+55+90+90+135+330 = 1090, and in serial mode it is
        ' 110+170+140+55+90+90+135+300 = 1090. This keeps the grid's overall width fixed.
        If chkSearchItemNo.Checked Then
            'change search to Item No Scan Check Prod & Warehouse Icons
            GSEARCHITEMNO = True
            c = New ListViewDetailColumn("Item No")
            c.Width = 80
            lvwShipItems.Columns.Add(c)

            Label21.Text = "Item No"

            Label26.Left = 107
            Label44.Left = 273
            Label45.Left = 413
            Label65.Left = 470
            Label71.Left = 562
            lblShippingNetWt.Left = 646
            Label195.Left = 790

            c = New ListViewDetailColumn("Product")
            c.Width = 170
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Packaging")
            c.Width = 140
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Units")
            c.Width = 55
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("WH-Loc")
            c.Width = 90
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("WH-Bin")
            c.Width = 90
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Net Weight")
            c.Width = 135
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Comments")
            c.Width = 330
            lvwShipItems.Columns.Add(c)
        Else
            c = New ListViewDetailColumn("Serial No")
            c.Width = 110
            lvwShipItems.Columns.Add(c)
            Label21.Text = "Serial No"

            Label26.Left = 137
            Label44.Left = 303
            Label45.Left = 443
            Label65.Left = 500
            Label71.Left = 592
            lblShippingNetWt.Left = 676
            Label195.Left = 820

            'serial No
            'change search to serial & Check Prod & Warehouse Icons

            c = New ListViewDetailColumn("Product")
            c.Width = 170
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Packaging")
            c.Width = 140
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Units")
            c.Width = 55
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("WH-Loc")
            c.Width = 90
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("WH-Bin")
            c.Width = 90
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Net Weight")
            c.Width = 135
            lvwShipItems.Columns.Add(c)

            c = New ListViewDetailColumn("Comments")
            c.Width = 300
            lvwShipItems.Columns.Add(c)
        End If
        'Rebuild loaded ship list
        If ShipID <> "" Then
            Shipping.Properties(Me, ShipID)
        End If


        'Save current state of GSEARCHITEMNO
        SaveSetting("eDock", "Settings", "SearchItemNo", GSEARCHITEMNO)
    End Sub
#End Region

#Region " Checkin "

#Region " Checkin Proper "
    ''' <summary>
    ''' ShouldFocusLoc is armed before the search and read after it returns. Clearing it during
    ''' Check.Search keeps focus from jumping to the location box.
    ''' </summary>
    Private Sub cmdChkSearch_Click(sender As Object, e As EventArgs) Handles cmdChkSearch.Click
        ShouldFocusLoc = True
        Check.Search(Me)
        If ShouldFocusLoc = True Then 'set check Location text box to active state
            txtChkLoc.Focus()
        End If

        ' Closes the shared connection if the search left it open, so the next Open on cn
        ' elsewhere in the form finds it closed.
        If cn.State <> ConnectionState.Closed Then
            cn.Close()
        End If
    End Sub

    Private Sub cboChkGrade_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkGrade.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' ShouldFocusItemID comes from the Leave handlers of the item ID and roll boxes below. If the
    ''' ID was typed without a roll number, the cursor returns to the ID box, otherwise to the roll
    ''' number.
    ''' </summary>
    Private Sub cmdChkSave_Click(sender As Object, e As EventArgs) Handles cmdChkSave.Click
        Check.Save(Me, True)
        'Set Focus back to id if it was emptied out or lot if item exists
        If ShouldFocusItemID = True Then
            txtChkItemId.Focus()
        Else
            txtChkRollNo.Focus()
        End If


    End Sub

    Private Sub cmdChkClear_Click(sender As Object, e As EventArgs) Handles cmdChkClear.Click
        Check.ClearClicked(Me)
        'Set Focus back to id if it was emptied out or lot if item exists
        If ShouldFocusItemID = True Then
            txtChkItemId.Focus()
        Else
            txtChkRollNo.Focus()
        End If
    End Sub

    Private Sub txtChkRollNo_Load(sender As Object, e As EventArgs) Handles txtChkRollNo.Load

    End Sub

    Private Sub cboChkUnitType_SelectionChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkUnitType.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Index 0 is treated as no physical job: the location is blanked and both the check flag
    ''' button and the session panel are hidden. For any other entry the tab-delimited SelectedValue
    ''' supplies the location from field 3 and the job key from field 1.
    ''' </summary>
    Private Sub cboChkPhysicalJob_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkPhysicalJob.SelectedIndexChanged
        If cboChkPhysicalJob.SelectedIndex = 0 Then
            txtChkPJLoc.Text = "" 'blank out pjlocation
            cmdChkCheck.Enabled = False
            cmdChkCheck.Visible = False
            pnlSession.Enabled = False
            pnlSession.Visible = False
            cmdChkCheck.BackgroundImage = My.Resources.RedFlagGreyBackground
            ChkBoxIsChecked = False
        Else
            txtChkPJLoc.Text = GetField(cboChkPhysicalJob.SelectedValue, 3, vbTab) 'set physical job location
            pnlSession.Enabled = True
            pnlSession.Visible = True

            ' The flag button appears only while saving is enabled. Its image and ChkBoxIsChecked
            ' start from HasCount for the current item ID and job key, white when a count exists
            ' and grey otherwise.
            If cmdChkSave.Enabled Then
                cmdChkCheck.Enabled = True
                cmdChkCheck.Visible = True

                If HasCount(txtChkItemId.Text, GetField(cboChkPhysicalJob.SelectedValue, 1, vbTab)) Then
                    cmdChkCheck.BackgroundImage = My.Resources.RedFlagWhiteBackground52X40
                    ChkBoxIsChecked = True
                Else
                    cmdChkCheck.BackgroundImage = My.Resources.RedFlagGreyBackground
                    ChkBoxIsChecked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The toggle runs only while the physical-job combo sits at index 0 or has no selection and
    ''' the button is enabled. Each click sets IsCmdCheckClick and swaps ChkBoxIsChecked between
    ''' True and False along with the white or grey red-flag image.
    ''' </summary>
    Private Sub cmdChkCheck_Click(sender As Object, e As EventArgs) Handles cmdChkCheck.Click
        ' set physical job item check
        If cboChkPhysicalJob.SelectedIndex < 1 Then
            If cmdChkCheck.Enabled = True Then
                If Not ChkBoxIsChecked Then
                    IsCmdCheckClick = True
                    cmdChkCheck.BackgroundImage = My.Resources.RedFlagWhiteBackground52X40
                    ChkBoxIsChecked = True
                Else
                    IsCmdCheckClick = True
                    cmdChkCheck.BackgroundImage = My.Resources.RedFlagGreyBackground
                    ChkBoxIsChecked = False

                End If
            End If
        End If
    End Sub
    Private Sub cmdChkCheck_Mouseover(sender As Object, e As EventArgs) Handles cmdChkCheck.MouseHover

    End Sub
    Private Sub cmdChkCheck_Mouseleave(sender As Object, e As EventArgs) Handles cmdChkCheck.MouseLeave

    End Sub

    ''' <summary>
    ''' Looks up the session typed in the box when focus leaves it. From the first row it fills the
    ''' normalized ID (column 0), weight (column 1) and quantity (column 2). With no row the fields
    ''' keep their values.
    ''' </summary>
    Private Sub txtSessionID_Leave(sender As Object, e As EventArgs) Handles txtSessionID.Leave
        Dim sSQL As String

        sSQL = "q_eDock_GetSession @SessionID, '', '' "
        Dim cmd As New SqlCommand(sSQL, cn)
        cmd.Parameters.AddWithValue("@SessionID", txtSessionID.Text)
        Dim rs As SqlDataReader = Nothing
        cn.Open()
        Try
            rs = cmd.ExecuteReader
            If rs.Read Then
                txtSessionID.Text = rs(0).ToString.Trim
                ' Kilograms are shown without grouping, so 12345 reads "12345". Other units use
                ' "#,##0" and read "12,345".
                If GSCALEWTUOM = "KG" Then
                    txtSessionWeight.Text = Format(CnvStgNum(rs(1).ToString.Trim), "##0")
                    txtSessionQuantity.Text = Format(CnvStgNum(rs(2).ToString.Trim), "##0")
                Else
                    txtSessionWeight.Text = Format(CnvStgNum(rs(1).ToString.Trim), "#,##0")
                    txtSessionQuantity.Text = Format(CnvStgNum(rs(2).ToString.Trim), "#,##0")
                End If
            End If
        Finally
            If rs IsNot Nothing Then rs.Close()
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Decides, only while the search button is enabled, where Save and Clear send focus next. The
    ''' item ID box is chosen only when it has text and the roll number is empty, so "ABC" with a
    ''' blank roll gives True.
    ''' </summary>
    Private Sub txtChkItemID_Leave(sender As Object, e As EventArgs) Handles txtChkItemId.Leave
        'is this textbox enabled (have we searched?)
        If cmdChkSearch.Enabled = True Then
            If txtChkRollNo.Text.Length < 1 And txtChkItemId.Text.Length > 0 Then
                ShouldFocusItemID = True
            Else
                ShouldFocusItemID = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typing a roll number overrides the choice above so focus goes to the roll box, but an empty
    ''' roll box leaves the earlier value alone.
    ''' </summary>
    Private Sub txtChkRollNo_Leave(sender As Object, e As EventArgs) Handles txtChkRollNo.Leave
        If txtChkRollNo.Text.Length > 0 And cmdChkSearch.Enabled = True Then
            ShouldFocusItemID = False
        End If

    End Sub

    ''' <summary>
    ''' The items dialog needs a session ID, and it runs modally and is disposed once closed.
    ''' </summary>
    Private Sub cmdSessionItems_Click(sender As Object, e As EventArgs) Handles cmdSessionItems.Click
        If txtSessionID.Text = "" Then
            MsgBox("Select a session ID.", vbInformation, "Session")
        Else
            Dim f As New frmSessionItems(txtSessionID.Text)
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub

#End Region

#Region " Check-In Physical Job Wireless Scale "
    Private Sub pnlCheck_Paint(sender As Object, e As PaintEventArgs) Handles pnlCheck.Paint
    End Sub


    ''' <summary>
    ''' A floor-scale ID of 0 means none has been chosen in settings. In that case the user is told
    ''' and no read happens.
    ''' </summary>
    Private Sub cmdPSItemRead_Click(sender As Object, e As EventArgs) Handles cmdPSItemRead.Click
        Dim sScale As String

        If GFLOORSCALEID = 0 Then
            MsgBox("Please choose a floor scale from settings.", vbInformation Or vbOKCancel, "Floor Scale")
            Exit Sub
        End If

        ' A blank settings string from Scale_GetSettings stops the read, so the weight box keeps
        ' its old value.
        sScale = General.Scale_GetSettings(Me, GFLOORSCALEID)
        If String.IsNullOrWhiteSpace(sScale) Then
            Exit Sub
        End If

        ' The scale reading is written to the item weight box before PlantShipping.CalcDetail
        ' runs, so the calculation sees the new weight.
        txtPSItemWt.Text = General.Scale_GetWt(sScale)
        Call PlantShipping.CalcDetail(Me)
    End Sub
#End Region

#End Region

#Region "Settings"
    ''' <summary>
    ''' Keeps GUPDATEPOSTDATE equal to the box and persists it under "PostDate" at each change.
    ''' </summary>
    Private Sub chkPostDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkPostDate.CheckedChanged
        If chkPostDate.Checked = True Then
            'change ischeck to true
            GUPDATEPOSTDATE = True
        Else
            GUPDATEPOSTDATE = False
        End If
        SaveSetting("eDock", "Settings", "PostDate", GUPDATEPOSTDATE)

    End Sub
#End Region

    Private Sub cbo_ChkValueChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkRollRWUOM.SelectedIndexChanged, cboChkRollDiameterUOM.SelectedIndexChanged, cboChkRollBWUOM.SelectedIndexChanged, cboChkSheetCondition.SelectedIndexChanged, cboChkSheetSheetSizeUOM.SelectedIndexChanged, cboChkSheetBWUOM.SelectedIndexChanged, cboChkRollCondition.SelectedIndexChanged, cboChkSheetSheetSize.SelectedIndexChanged, cboChkRollCoreSizeUOM.SelectedIndexChanged, cboChkRollClass.SelectedIndexChanged, cboChkRollFinish.SelectedIndexChanged, cboChkRollLenUOM.SelectedIndexChanged, cboChkRollColor.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Copies the picked sheet size into its text box only when a real item is selected (index not
    ''' -1) and the text differs, so identical text is not rewritten.
    ''' </summary>
    Private Sub cboChkSheetSheetSize_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkSheetSheetSize.SelectedIndexChanged
        If txtChkSheetSize.Text <> cboChkSheetSheetSize.Text And cboChkSheetSheetSize.SelectedIndex <> -1 Then
            txtChkSheetSize.Text = cboChkSheetSheetSize.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies the picked condition into the sheet condition box whenever the texts differ,
    ''' including when nothing is selected.
    ''' </summary>
    Private Sub cboChkSheetCondition_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkSheetCondition.SelectedIndexChanged
        If txtChkSheetCondition.Text <> cboChkSheetCondition.Text Then
            txtChkSheetCondition.Text = cboChkSheetCondition.Text
        End If
    End Sub

    ''' <summary>
    ''' Besides requiring a selection, the equipment number is copied back only when the list holds
    ''' more than one entry.
    ''' </summary>
    Private Sub cboPREquipNo_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPREquipNo.SelectedIndexChanged
        If txtPREquipNo.Text <> cboPREquipNo.Text And cboPREquipNo.SelectedIndex <> -1 Then
            If cboPREquipNo.Items.Count > 1 Then
                txtPREquipNo.Text = cboPREquipNo.Text
            End If
        End If
    End Sub

    Private Sub cboPRTruckNo_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRTruckNo.SelectedIndexChanged
        If txtPRTruckNo.Text <> cboPRTruckNo.Text Then
            txtPRTruckNo.Text = cboPRTruckNo.Text
        End If
    End Sub

    Private Sub cboChkRollCondition_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkRollCondition.SelectedIndexChanged
        If txtChkRollCondition.Text <> cboChkRollCondition.Text Then
            txtChkRollCondition.Text = cboChkRollCondition.Text
        End If
    End Sub

    Private Sub cboChkRollColor_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkRollColor.SelectedIndexChanged
        If txtChkRollColor.Text <> cboChkRollColor.Text Then
            txtChkRollColor.Text = cboChkRollColor.Text
        End If
    End Sub

    Private Sub cboChkRollFinish_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkRollFinish.SelectedIndexChanged
        If txtChkRollFinish.Text <> cboChkRollFinish.Text Then
            txtChkRollFinish.Text = cboChkRollFinish.Text
        End If
    End Sub

    Private Sub cboChkRollClass_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboChkRollClass.SelectedIndexChanged
        If txtChkRollClass.Text <> cboChkRollClass.Text Then
            txtChkRollClass.Text = cboChkRollClass.Text
        End If
    End Sub

    Private Sub cboPREquipType_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPREquipType.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' On each key release the typed text is pushed into the combo's Text. Only when the combo does
    ''' not end up with that text are the items scanned for an exact match to select. If the scan
    ''' reaches the last item with no match, index 0 is selected instead. For example, with items A,
    ''' B, C and "X" typed, C has index 2 = Count-1, so index 0 is picked. With an empty list
    ''' nothing is selected.
    ''' </summary>
    Private Sub txtPREquipNo_KeyPress(sender As Object, e As EventArgs) Handles txtPREquipNo.KeyUp
        Dim RLDI As RadListDataItem

        cboPREquipNo.Text = txtPREquipNo.Text
        If txtPREquipNo.Text <> cboPREquipNo.Text Then

            For Each RLDI In cboPREquipNo.Items
                If txtPREquipNo.Text = RLDI.Text Then
                    cboPREquipNo.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboPREquipNo.Items.Count - 1 Then
                    cboPREquipNo.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same exact-match-or-index-0 scan as the equipment box. Here the truck combo's selection
    ''' handler copies whatever it selects back into the box without the item-count check.
    ''' </summary>
    Private Sub txtPRTruckNo_KeyPress(sender As Object, e As EventArgs) Handles txtPRTruckNo.KeyUp
        Dim RLDI As RadListDataItem

        cboPRTruckNo.Text = txtPRTruckNo.Text
        If txtPRTruckNo.Text <> cboPRTruckNo.Text Then

            For Each RLDI In cboPRTruckNo.Items
                If txtPRTruckNo.Text = RLDI.Text Then
                    cboPRTruckNo.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboPRTruckNo.Items.Count - 1 Then
                    cboPRTruckNo.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for the carrier. The carrier combo's selection handler is empty, so a selection
    ''' made here never rewrites the typed text.
    ''' </summary>
    Private Sub txtPSCarrier_KeyPress(sender As Object, e As EventArgs) Handles txtPSCarrier.KeyUp
        Dim RLDI As RadListDataItem

        cboPSCarrier.Text = txtPSCarrier.Text

        If txtPSCarrier.Text <> cboPSCarrier.Text Then

            For Each RLDI In cboPSCarrier.Items
                If txtPSCarrier.Text = RLDI.Text Then
                    cboPSCarrier.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboPSCarrier.Items.Count - 1 Then
                    cboPSCarrier.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for sheet size. A match or the index-0 fallback is copied back into the box by
    ''' cboChkSheetSheetSize_SelectedIndexChanged because its index is not -1.
    ''' </summary>
    Private Sub txtChkSheetSheetSize_KeyPress(sender As Object, e As EventArgs) Handles txtChkSheetSize.KeyUp
        Dim RLDI As RadListDataItem

        cboChkSheetSheetSize.Text = txtChkSheetSize.Text

        If txtChkSheetSize.Text <> cboChkSheetSheetSize.Text Then

            For Each RLDI In cboChkSheetSheetSize.Items
                If txtChkSheetSize.Text = RLDI.Text Then
                    cboChkSheetSheetSize.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboChkSheetSheetSize.Items.Count - 1 Then
                    cboChkSheetSheetSize.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for sheet condition. The condition combo's handler copies the selected text back
    ''' whenever it differs.
    ''' </summary>
    Private Sub txtChkSheetCondition_KeyPress(sender As Object, e As EventArgs) Handles txtChkSheetCondition.KeyUp
        Dim RLDI As RadListDataItem

        cboChkSheetCondition.Text = txtChkSheetCondition.Text

        If txtChkSheetCondition.Text <> cboChkSheetCondition.Text Then

            For Each RLDI In cboChkSheetCondition.Items
                If txtChkSheetCondition.Text = RLDI.Text Then
                    cboChkSheetCondition.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboChkSheetCondition.Items.Count - 1 Then
                    cboChkSheetCondition.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for roll condition, with unconditional copy-back from
    ''' cboChkRollCondition_SelectedIndexChanged when the texts differ.
    ''' </summary>
    Private Sub txtChkRollCondition_KeyPress(sender As Object, e As EventArgs) Handles txtChkRollCondition.KeyUp
        Dim RLDI As RadListDataItem

        cboChkRollCondition.Text = txtChkRollCondition.Text

        If txtChkRollCondition.Text <> cboChkRollCondition.Text Then

            For Each RLDI In cboChkRollCondition.Items
                If txtChkRollCondition.Text = RLDI.Text Then
                    cboChkRollCondition.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboChkRollCondition.Items.Count - 1 Then
                    cboChkRollCondition.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for roll color, and the color combo's handler mirrors any differing selection back
    ''' into the box.
    ''' </summary>
    Private Sub txtChkRollColor_KeyPress(sender As Object, e As EventArgs) Handles txtChkRollColor.KeyUp
        Dim RLDI As RadListDataItem

        cboChkRollColor.Text = txtChkRollColor.Text

        If txtChkRollColor.Text <> cboChkRollColor.Text Then

            For Each RLDI In cboChkRollColor.Items
                If txtChkRollColor.Text = RLDI.Text Then
                    cboChkRollColor.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboChkRollColor.Items.Count - 1 Then
                    cboChkRollColor.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for roll finish, mirrored back by cboChkRollFinish_SelectedIndexChanged.
    ''' </summary>
    Private Sub txtChkRollFinish_KeyPress(sender As Object, e As EventArgs) Handles txtChkRollFinish.KeyUp
        Dim RLDI As RadListDataItem

        cboChkRollFinish.Text = txtChkRollFinish.Text

        If txtChkRollFinish.Text <> cboChkRollFinish.Text Then

            For Each RLDI In cboChkRollFinish.Items
                If txtChkRollFinish.Text = RLDI.Text Then
                    cboChkRollFinish.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboChkRollFinish.Items.Count - 1 Then
                    cboChkRollFinish.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same scan for roll class, mirrored back by cboChkRollClass_SelectedIndexChanged.
    ''' </summary>
    Private Sub txtChkRollClass_KeyPress(sender As Object, e As EventArgs) Handles txtChkRollClass.KeyUp
        Dim RLDI As RadListDataItem

        cboChkRollClass.Text = txtChkRollClass.Text

        If txtChkRollClass.Text <> cboChkRollClass.Text Then

            For Each RLDI In cboChkRollClass.Items
                If txtChkRollClass.Text = RLDI.Text Then
                    cboChkRollClass.SelectedItem = RLDI
                    Exit For
                ElseIf RLDI.Index = cboChkRollClass.Items.Count - 1 Then
                    cboChkRollClass.SelectedIndex = 0
                    Exit Sub
                End If
            Next

        End If
    End Sub

    Private Sub cboPREquipNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboPREquipNo.KeyPress

    End Sub

    Private Sub txtPRRefNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPRRefNo.KeyPress

    End Sub

    Private Sub txtPRTruckNo_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    Private Sub txtPRTruckNo_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub cboPRTruckNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboPRTruckNo.KeyPress

    End Sub

    Private Sub txtShipEquipNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtShipEquipNo.KeyPress

    End Sub

    Private Sub txtShipDt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtShipDt.KeyPress

    End Sub

    Private Sub txtPSEquipNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPSEquipNo.KeyPress

    End Sub

    Private Sub txtPSBooking_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPSBooking.KeyPress

    End Sub

    Private Sub txtPSSealNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPSSealNo.KeyPress

    End Sub

    Private Sub txtPSShipDt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPSShipDt.KeyPress

    End Sub

    Private Sub txtComments_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComments.KeyPress

    End Sub

    Private Sub txtReceiveDt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReceiveDt.KeyPress

    End Sub

    Private Sub txtPRReceiveDt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPRReceiveDt.KeyPress

    End Sub

    Private Sub cboPRItemGrade_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPRItemGrade.SelectedIndexChanged

    End Sub

    Private Sub cboPSCarrier_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboPSCarrier.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' GDONELOADING stops the selection made while the form loads from being saved or prompting. A
    ''' later change saves the unit at once, even if the user declines the restart.
    ''' </summary>
    Private Sub cboScaleUOM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboScaleUOM.SelectedIndexChanged
        Dim Ret As MsgBoxResult

        If GDONELOADING Then
            SaveSetting("eDock", "Settings", "ScaleUOM", cboScaleUOM.SelectedItem)
            Ret = MsgBox("A restart is required to use new Scale settings, restart now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Scale")
            If Ret = MsgBoxResult.No Then
                Exit Sub
            Else
                ' General.Shutdown runs before End, which ends the process right away without
                ' further form events. This lets the new scale unit be read at the next start.
                Call General.Shutdown()
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' GPRINTDIRECTTOPRINTER is passed through so Check.PrintLabel decides how the label is
    ''' printed.
    ''' </summary>
    Private Sub cmdChkPrint_Click(sender As Object, e As EventArgs) Handles cmdChkPrint.Click
        Check.PrintLabel(Me, GPRINTDIRECTTOPRINTER)
    End Sub

    ''' <summary>
    ''' Keeps GREQUIRESERIAL equal to the box and persists it under "RequireSerial" at each change.
    ''' </summary>
    Private Sub ChkRequireSerial_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequireSerial.CheckedChanged
        If chkRequireSerial.Checked = True Then
            'change ischeck to true
            GREQUIRESERIAL = True
        Else
            GREQUIRESERIAL = False
        End If
        SaveSetting("eDock", "Settings", "RequireSerial", GREQUIRESERIAL)
    End Sub

    ''' <summary>
    ''' The search dialog gets this form as its argument, runs modally, and is disposed when it
    ''' closes.
    ''' </summary>
    Private Sub CmdSearchPOSO_Click(sender As Object, e As EventArgs) Handles cmdSearchPOSO.Click
        Dim f As New frmSearchPOSO(Me)

        f.ShowDialog()
        f.Dispose()
    End Sub
#End Region
End Class
