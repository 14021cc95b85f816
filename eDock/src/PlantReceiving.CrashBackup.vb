' Saves the open receiving ticket from the main form into two current-user registry values: one
' for the header and one for the item lines. Fields within each value are joined with "~".
' SaveHeader fills the shared GRESTOREHEADER array slot by slot and then joins it. SaveItemList
' builds one record per list view item from the tab-separated fields in the item's Tag and joins
' the records with "|". The two methods do not depend on each other, and each overwrites only its
' own registry value.
Imports Telerik.WinControls.UI

Partial Module PlantReceiving


    ''' <summary>
    ''' Each slot index is a fixed position in the saved string. Combo selections get their own Try
    ''' blocks, so a missing selection stores an empty slot instead of cancelling the save. Any
    ''' other failure goes to ErrorHandler, and then nothing is written to the registry.
    ''' </summary>
    Public Sub SaveHeader(f As frmMain)
        Try
            GRESTOREHEADER(0) = CnvText(f.lblPRTicketNo.Text)
            GRESTOREHEADER(1) = CnvText(f.IsNewTicket)
            GRESTOREHEADER(2) = CnvText(f.cboPRStatus.Text)
            GRESTOREHEADER(3) = CnvText(f.txtPRReceiveDt.Value)
            Try
                ' SelectedItem is Nothing when no entry is chosen, so reading Value throws; that
                ' case is caught here and the slot is left empty.
                GRESTOREHEADER(4) = CnvText(f.cboPRAccount.SelectedItem.Value)
            Catch ex As Exception
                GRESTOREHEADER(4) = ""
            End Try
            GRESTOREHEADER(5) = CnvText(f.cboPRLocation.Text)
            Try
                ' Unlike the other slots, this value is stored as returned, without CnvText or
                ' CStr.
                GRESTOREHEADER(6) = f.cboPRDept.SelectedValue
            Catch ex As Exception
                GRESTOREHEADER(6) = ""
            End Try
            GRESTOREHEADER(7) = PRUSERID
            Try
                GRESTOREHEADER(8) = CnvText(f.cboPRCarrier.SelectedItem.Value)
            Catch ex As Exception
                GRESTOREHEADER(8) = ""
            End Try
            GRESTOREHEADER(9) = CnvText(f.txtPREquipNo.Text)
            Try
                GRESTOREHEADER(10) = CStr(f.cboPREquipType.SelectedValue)
            Catch ex As Exception
                GRESTOREHEADER(10) = ""
            End Try
            GRESTOREHEADER(11) = CnvText(f.TimeStampReceive)
            GRESTOREHEADER(12) = CnvText(f.lblPRTareWt.Text)
            GRESTOREHEADER(13) = CnvText(f.lblPRGrossWt.Text)
            GRESTOREHEADER(14) = CnvText(f.lblPRNetWt.Text)
            GRESTOREHEADER(15) = CnvText(f.PONo)
            GRESTOREHEADER(16) = CnvText(f.GrossDtRcv)
            GRESTOREHEADER(17) = CnvText(f.TareDtRcv)
            GRESTOREHEADER(18) = CnvText(f.txtPRRefNo.Text)
            Try
                GRESTOREHEADER(19) = CStr(f.cboPRTradeType.SelectedValue)
            Catch ex As Exception
                GRESTOREHEADER(19) = ""
            End Try
            Try
                GRESTOREHEADER(20) = CStr(f.cboPRDriver.SelectedItem.Value)
            Catch ex As Exception
                GRESTOREHEADER(20) = ""
            End Try
            GRESTOREHEADER(21) = CnvText(f.RouteType)
            GRESTOREHEADER(22) = PRROUTEID
            GRESTOREHEADER(23) = CnvText(f.txtPRDispatchNo.Text)
            GRESTOREHEADER(24) = CnvText(f.FreightChg)
            GRESTOREHEADER(25) = CnvText(f.PRNotes)
            GRESTOREHEADER(26) = CnvText(f.ScaleTicketNotes)
            GRESTOREHEADER(27) = CnvText(f.InvoiceDt)
            GRESTOREHEADER(28) = CnvText(f.IsManualGross)
            GRESTOREHEADER(29) = CnvText(f.IsManualTare)
            GRESTOREHEADER(30) = CnvText(f.txtPRTruckNo.Text)
            GRESTOREHEADER(31) = CnvText(f.TicketType)
            GRESTOREHEADER(32) = CnvText(f.BuySellNo)
            ' The manual contract flag is stored as "T" or an empty string, while the other
            ' booleans here pass through CnvText.
            GRESTOREHEADER(33) = IIf(f.IsManualContract, "T", "")

            Dim s As String = ""

            ' Every slot gets a trailing "~", including empty ones, so each field keeps its
            ' position.
            For Each itm As String In GRESTOREHEADER
                s &= itm & "~"
            Next

            ' Removes only the final separator. For example, slots "A", "" and "B" build "A~~B~"
            ' and become "A~~B".
            s = s.Remove(s.Count() - 1, 1)

            ' SetValue creates the key if it is absent and replaces any earlier snapshot.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", s)
        Catch ex As Exception
            ErrorHandler("PlantReceiving", "SaveHeader", ex.Message & " backup was not created.", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' There is no error handling here, so any exception from field parsing or the registry write
    ''' goes to the caller.
    ''' </summary>
    Public Sub SaveItemList(f As frmMain)
        Dim records As String = ""
        Dim record As String = ""
        Dim QtyIn As Double
        Dim isEachUnit As Integer
        Dim WtIn As Double
        Dim WtInUOM As String

        For Each itm As ListViewDataItem In f.lvwPRItems.Items
            QtyIn = 0
            isEachUnit = 0
            ' By default the weight and its unit come straight from Tag fields 9 and 10.
            WtIn = GetField(itm.Tag, 9, vbTab)
            WtInUOM = GetField(itm.Tag, 10, vbTab)
            ' For "E" lines, field 9 becomes the quantity and the weight is per unit: field 11
            ' divided by field 5, rounded to 5 places. For example, 100 / 8 gives 12.5, and the
            ' unit becomes the scale unit.
            If GetField(itm.Tag, 10, vbTab) = "E" Then
                QtyIn = GetField(itm.Tag, 9, vbTab)
                WtIn = Math.Round(CnvStgNum(GetField(itm.Tag, 11, vbTab)) / CnvNum(GetField(itm.Tag, 5, vbTab)), 5)
                ' A NaN result, such as 0 divided by 0, is stored as 0.
                If WtIn.ToString = "NaN" Then WtIn = 0
                WtInUOM = GSCALEWTUOM
                isEachUnit = 1
            End If
            record = GetField(itm.Tag, 47, vbTab)
            ' For ticket type "M", the next four positions take Tag fields 1–3 and list column 2.
            ' Otherwise they take fields 0–2 and column 0, so the same positions hold different
            ' data depending on the ticket type.
            If f.TicketType = "M" Then
                record &= "~" & GetField(itm.Tag, 1, vbTab)
                record &= "~" & GetField(itm.Tag, 2, vbTab)
                record &= "~" & GetField(itm.Tag, 3, vbTab)
                record &= "~" & itm(2).ToString
            Else
                record &= "~" & GetField(itm.Tag, 0, vbTab)
                record &= "~" & GetField(itm.Tag, 1, vbTab)
                record &= "~" & GetField(itm.Tag, 2, vbTab)
                record &= "~" & itm(0).ToString
            End If
            record &= "~" & GetField(itm.Tag, 13, vbTab)
            record &= "~" & GetField(itm.Tag, 33, vbTab)
            record &= "~" & GetField(itm.Tag, 15, vbTab)
            ' A constant "0" keeps this position filled.
            record &= "~" & "0"

            record &= "~" & GetField(itm.Tag, 4, vbTab)

            record &= "~" & GetField(itm.Tag, 5, vbTab)

            ' The scale unit is written for every line, whatever the item's own unit is.
            record &= "~" & GSCALEWTUOM

            record &= "~" & GetField(itm.Tag, 28, vbTab)
            record &= "~" & GetField(itm.Tag, 12, vbTab)
            record &= "~" & GetField(itm.Tag, 7, vbTab) 'Gross by pallet
            record &= "~" & GetField(itm.Tag, 8, vbTab) 'Tare by pallet

            record &= "~" & GetField(itm.Tag, 14, vbTab)
            record &= "~" & GetField(itm.Tag, 29, vbTab)
            record &= "~" & GetField(itm.Tag, 30, vbTab)
            record &= "~" & GetField(itm.Tag, 34, vbTab)
            record &= "~" & CnvText(WtIn)
            record &= "~" & CnvText(WtInUOM)

            record &= "~" & GetField(itm.Tag, 35, vbTab)
            record &= "~" & GetField(itm.Tag, 36, vbTab)
            record &= "~" & GetField(itm.Tag, 38, vbTab) ' Item Type
            record &= "~" & GetField(itm.Tag, 39, vbTab)
            record &= "~" & GetField(itm.Tag, 40, vbTab) ' Transit NO
            record &= "~" & GetField(itm.Tag, 41, vbTab) ' STD/Barging Pack (P,N)
            record &= "~" & GetField(itm.Tag, 43, vbTab)
            record &= "~" & GetField(itm.Tag, 44, vbTab)
            record &= "~" & GetField(itm.Tag, 45, vbTab)
            record &= "~" & GetField(itm.Tag, 46, vbTab)
            ' The record ends with the each-unit flag (0 or 1), the quantity counted (0 unless the
            ' line is "E"), and the raw Tag field 11.
            record &= "~" & CnvText(isEachUnit)
            record &= "~" & CnvText(QtyIn)
            record &= "~" & GetField(itm.Tag, 11, vbTab)
            ' Every record is prefixed with "|"; only the first one is removed after the loop.
            records &= "|" & record
        Next

        ' With no items, records stays empty and an empty string is saved.
        If records.Length > 0 Then records = records.Remove(0, 1)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", records)

    End Sub

End Module
