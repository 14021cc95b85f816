' Drives the plant receiving screen: it builds the item list columns, resets the form for a new
' ticket, looks up the PO number for the chosen account and location, recomputes the weight
' totals, closes the item editor, and prints the scale ticket. NewTicket calls SetReceiveHeaders
' and RecalcWt after clearing the form, so the grid layout and the weight labels match an empty
' ticket. Every routine reports exceptions through ErrorHandler instead of rethrowing them. The
' database routines share the module-level connections cn and cn2 and open and close them around
' each call, so they expect those connections to be closed on entry.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports C1.C1Preview
Imports C1.C1Report
Imports C1.Win.C1Preview
Imports Telerik.WinControls.UI
Imports Infragistics.Win

Partial Module PlantReceiving
    ''' <summary>
    ''' Rebuilds the lvwPRItems columns for either a routed ticket or a plain one. In route mode
    ''' there are five columns totalling 1080 wide (Customer, Location, Grade, Quantity, Units);
    ''' otherwise there are three totalling 970, with a wide Grade column.
    ''' </summary>
    Public Sub SetReceiveHeaders(ByVal f As frmMain, ByVal bRoute As Boolean)

        Try

            ' Clearing first lets the routine be called again on the same list without adding the
            ' columns a second time.
            f.lvwPRItems.Columns.Clear()

            Dim objCol As ListViewDetailColumn

            If bRoute = True Then
                objCol = New ListViewDetailColumn("Customer")
                objCol.Width = 280
                f.lvwPRItems.Columns.Add(objCol)

                objCol = New ListViewDetailColumn("Location")
                objCol.Width = 260
                f.lvwPRItems.Columns.Add(objCol)

                objCol = New ListViewDetailColumn("Grade")
                objCol.Width = 280
                f.lvwPRItems.Columns.Add(objCol)

                objCol = New ListViewDetailColumn("Quantity")
                objCol.Width = 140
                f.lvwPRItems.Columns.Add(objCol)

                objCol = New ListViewDetailColumn("Units")
                objCol.Width = 120
                f.lvwPRItems.Columns.Add(objCol)
            Else
                objCol = New ListViewDetailColumn("Grade")
                objCol.Width = 710
                f.lvwPRItems.Columns.Add(objCol)

                objCol = New ListViewDetailColumn("Quantity")
                objCol.Width = 110
                f.lvwPRItems.Columns.Add(objCol)

                objCol = New ListViewDetailColumn("Units")
                objCol.Width = 150
                f.lvwPRItems.Columns.Add(objCol)
            End If

            ' The value 0 converts to False, so column headers are hidden whichever layout is
            ' chosen.
            f.lvwPRItems.ShowColumnHeaders = 0

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "SetReceiveHeaders", ex.Message, 1, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the scale ticket template from the database, binds it to the ticket query for WksNo,
    ''' and renders a PDF that replaces the ticket document attached to WksNo. It then either shows
    ''' the preview form or prints straight to GSTPRINTER, depending on GPRINTDIRECTTOPRINTER;
    ''' bSkipPreview is not read.
    ''' </summary>
    Public Sub PrintScaleTicket(ByVal WksNo As String, ByVal TicketType As String, Optional ByVal bSkipPreview As Boolean = False)

        Try

            Dim bReprint As Boolean = False
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim frm As frmDocumentViewer
            Dim da As SqlDataAdapter
            Dim cb As SqlCommandBuilder
            Dim ds As DataSet
            Dim dr As DataRow
            Dim FileData() As Byte
            Dim MaxBufferSize As Long
            Dim sSql As String
            Dim TicketID As Long = 0

            ' The receipt print format uses its own form name; every other value of GPRINTFORMAT
            ' falls back to the standard ticket form.
            If GPRINTFORMAT = "Receipt" Then
                sSql = "xDoc_GetFormIDbyName 'EDOCKRCTKR'"
            Else
                sSql = "xDoc_GetFormIDbyName 'EDOCKRCTK'"
            End If
            cn.Open()
            TicketID = CType(New SqlCommand(sSql, cn).ExecuteScalar, Long)
            cn.Close()

            ' An ID of 0 means no form matched the name, so the routine stops before creating any
            ' file.
            If TicketID = 0 Then
                MsgBox("Unable to find Scale Ticket template." & vbCrLf & vbCrLf &
                       "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If


            bReprint = False

            Dim Prn As SqlCommand

            frm = New frmDocumentViewer
            ' The temp file name includes the form ID, so the two ticket templates never share a
            ' file.
            Dim strTmp As String = Path.GetTempPath & TicketID & "ScaleTicket.xml"
            '*** First, check to see if file is somehow left over
            If Dir(strTmp) <> "" Then Kill(strTmp)

            ' After the Kill above this test is always true, so the template is rewritten from the
            ' database on every print.
            If Dir(strTmp) = "" Then
                da = New SqlDataAdapter("select * from xDocForm where DocFormID='" & TicketID & "'", cn)
                cb = New SqlCommandBuilder(da)
                ds = New DataSet
                cn.Open()
                da.Fill(ds, "Documents")

                If ds.Tables("Documents").Rows.Count > 0 Then
                    dr = ds.Tables("Documents").Rows(0)

                    FileData = DirectCast(dr.Item("XMLTemplate"), Byte())
                    ' UBound returns the last index rather than the length, which is why the write
                    ' below passes MaxBufferSize + 1; a 500-byte template gives 499 + 1 = 500
                    ' bytes written.
                    MaxBufferSize = UBound(FileData)
                    ' ...now write the data to disk. 
                    Dim fs As New FileStream(strTmp, FileMode.OpenOrCreate, FileAccess.Write)
                    fs.Write(FileData, 0, MaxBufferSize + 1)
                    fs.Close()
                    fs = Nothing
                    cb = Nothing
                    ds = Nothing
                    da = Nothing
                Else
                    MsgBox("No Scale Ticket template was returned from the database.")
                End If
                cn.Close()
            End If

            Dim Rpt As String

            cn.Open()
            ' The report name stored for the form selects which report definition inside the
            ' template XML is loaded.
            Prn = New SqlCommand("xDoc_GetReportName " & TicketID, cn)
            Rpt = CType(Prn.ExecuteScalar, String)
            cn.Close()

            frm.C1Report1.Load(strTmp, Rpt)

            Dim cnStr As String
            cnStr = SetRptConnection(cn.ConnectionString)

            frm.C1Report1.DataSource.ConnectionString = cnStr
            ' Single quotes in WksNo are doubled so the ticket number stays one string literal
            ' inside the query text; O'Neil becomes O''Neil.
            frm.C1Report1.DataSource.RecordSource = "q_eDock_GetPlantRcvTicket('" & Replace(WksNo, "'", "''") & "')"

            frm.C1PrintPreviewControl1.NavigationPanelVisible = False
            frm.C1PrintPreviewControl1.Document = frm.C1Report1
            frm.C1PrintPreviewControl1.PreviewPane.ZoomMode = ZoomModeEnum.ActualSize
            frm.C1PrintPreviewControl1.PreviewPane.ShowRulers = ShowRulersFlags.None
            frm.C1PrintPreviewControl1.Refresh()
            ' The report definition is already loaded into C1Report1, so the temp template copy
            ' can be deleted here.
            Kill(strTmp)

            ' save the report to a temp file
            Dim strReport As String = Path.GetTempPath & TicketType & "Ticket" & CnvStgNum(WksNo) & ".pdf"

            frm.C1Report1.RenderToFile(strReport, FileFormatEnum.PDF)
            ' Any earlier document of this ticket type is removed first, so a reprint leaves one
            ' attachment rather than piling up copies.
            General.DeleteDocument(WksNo, TicketType & " Ticket", "eDock " & TicketType & " Ticket")
            AttachDocument(WksNo, strReport, TicketType & " Ticket", "eDock " & TicketType & " Ticket")

            ' Direct printing sends the rendered preview document to the configured printer with
            ' GLABELCOPIES copies and never shows the viewer form.
            If Not GPRINTDIRECTTOPRINTER Then
                frm.Show()
            Else
                '*** This is the print portion
                Dim oPS As New System.Drawing.Printing.PrinterSettings
                Dim CurrentManager As New C1.C1Preview.C1PrintManager
                oPS.PrinterName = GSTPRINTER
                oPS.Copies = GLABELCOPIES
                CurrentManager.Document = frm.C1PrintPreviewControl1.Document
                CurrentManager.Print(oPS)
                frm = Nothing
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch exO As OverflowException
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ErrorHandler("Receiving", "PrintScaleTicket", exO.Message, 1, exO)
        Catch ex As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ErrorHandler("Receiving", "PrintScaleTicket", ex.Message, 1, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Closes the item edit panel and returns to the ticket view. When ItemChanged is set it first
    ''' offers to save, naming the selected detail or a new one.
    ''' </summary>
    Public Sub Item_Cancel(ByVal f As frmMain)

        Dim DetailNo As Integer = 0

        Try
            If f.ItemChanged = True Then
                For Each ctl As iListItem In f.PanelItemsPR.Controls
                    If ctl.iSelected = True Then
                        ' The message shows the index plus one, so an item with iIndex 2 is named
                        ' detail 3; DetailNo stays 0 when nothing is selected, which gives the
                        ' wording "new detail".
                        DetailNo = ctl.iIndex + 1
                        Exit For
                    End If
                Next
                If MsgBox("Save change(s) to" & IIf(DetailNo <> 0, " detail " & CStr(DetailNo), " new detail") & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.Yes Then
                    ' If saving fails the routine exits here, so the edit panel stays open and the
                    ' user's changes are kept.
                    If Item_Insert(f, True, False) = False Then Exit Sub
                End If
            End If

            ' Clearing both the selection and the current item stops the next open of the editor
            ' from reusing the last row.
            f.lvwPRItems.SelectedItem = Nothing
            f.lvwPRItems.CurrentItem = Nothing

            f.PanelPRItem.Visible = 0
            f.PanelPlantRcv.Visible = 1
            f.PanelHeader.Visible = 1

            f.lvwPRItems.Focus()
            f.Activate()

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "Item_Cancel", ex.Message, 1, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Reports unsaved ticket changes by checking the save button's image. The result is True only
    ''' when ImageIndex is 13; if an exception occurs it stays False.
    ''' </summary>
    Public Function HasChanged(ByVal f As frmMain) As Boolean

        HasChanged = False

        Try

            If f.cmdPRSave.ImageIndex = 13 Then
                HasChanged = True
            End If

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "HasChanged", ex.Message, 1, ex)
        End Try

    End Function
    ''' <summary>
    ''' Resets every field on the plant receiving form to a blank OPEN ticket and reserves a new
    ''' Dispatch ID for it. If HasChanged reports unsaved work the user can cancel, and nothing is
    ''' reset.
    ''' </summary>
    Public Sub NewTicket(ByVal f As frmMain)

        Dim NewID As Integer

        Try
            If HasChanged(f) Then
                If MsgBox("Unsaved changes will be lost. Proceed?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.No Then Exit Sub
            End If

            ' The lock on the ticket number still shown is released before that number is
            ' overwritten by the new ID further down.
            ReleaseLockRec(f.lblPRTicketNo.Text)

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Layout is suspended during the bulk reset; both the normal path and the Catch call
            ' ResumeLayout so the form is never left suspended.
            f.SuspendLayout()
            f.PanelPlantRcv.Enabled = True
            f.PlantWksDeleteList.Clear()
            f.PlantBinDeleteList.Clear()

            f.TimeStampReceive = 0
            f.RouteType = ""
            f.txtPRDispatchNo.Text = ""
            f.FreightChg = 0
            f.PRNotes = ""
            f.cmdPRNote.ImageIndex = 22
            f.ScaleTicketNotes = ""
            f.InvoiceDt = ""

            f.IsManualContract = False
            f.OldGrossWt = 0
            f.OldTareWt = 0

            f.IsNewTicket = True
            GRESTOREHEADER(1) = "T"

            f.lblPRTareWt.Text = "0" & " " & GSCALEWTUOM
            f.lblPRGrossWt.Text = "0" & " " & GSCALEWTUOM
            f.lblPRNetWt.Text = "0" & " " & GSCALEWTUOM
            f.lblPRDiffNetWt.Text = "0" & " " & GSCALEWTUOM

            f.lblPRTicketAdjustment.Text = "0" & " " & GSCALEWTUOM

            ' The status combo is set to the position where OPEN appears in the cboStatus list.
            f.cboPRStatus.SelectedIndex = Find_ComboItem(f.cboStatus, "OPEN")

            f.txtPRReceiveDt.Value = Now.Date

            f.cboPRAccount.SelectedIndex = -1
            If GDEFDEPT.Trim <> "" Then
                f.cboPRDept.SelectedValue = GDEFDEPT
            Else
                f.cboPRDept.SelectedIndex = 0
            End If
            f.cboPRLocation.SelectedIndex = -1
            f.cboPRLocation.DataSource = Nothing

            f.cboPRTradeType.SelectedIndex = -1
            f.cboPREquipType.SelectedIndex = 0

            f.cboPRCarrier.SelectedIndex = -1
            f.cboPRDriver.SelectedIndex = 0

            f.txtPRTare.Text = 0
            f.txtPRGross.Text = 0
            f.txtPRNet.Text = 0

            f.lblPROrder.Text = ""

            f.GrossDtRcv = Nothing
            f.TareDtRcv = Nothing

            f.txtPRRefNo.Text = ""
            f.TicketType = "1"
            f.lblPRDispatch.Text = "Dispatch #"
            f.cboPRLocation.Visible = 1
            f.lblPRLocation.Visible = 1
            f.PanelPRLabels.Visible = 1
            f.PanelPRRouteLabels.Visible = 0
            ' Passing False selects the three-column non-route layout, which matches TicketType
            ' "1" and the non-route labels set just above.
            SetReceiveHeaders(f, False)

            f.BuySellNo = ""

            f.cboPRTruckNo.Text = ""

            f.lvwPRItems.Items.Clear()
            f.ClosedPeriod = False
            f.SupplierPaid = False
            f.FreightPaid = False

            ' The stored procedure returns the next Dispatch ID through a 15-character varchar
            ' output parameter, which is converted to a number for f.ID and the ticket label.
            Dim SqlCmd = New SqlCommand("q_GetNextSystemIDXP", cn)
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Parameters.AddWithValue("@TableNm", "Dispatch")
            Dim outPutParameter = New SqlParameter("@ReturnID", "")
            outPutParameter.Direction = ParameterDirection.Output
            outPutParameter.SqlDbType = SqlDbType.VarChar
            outPutParameter.Size = 15
            SqlCmd.Parameters.Add(outPutParameter)
            cn.Open()
            SqlCmd.ExecuteNonQuery()
            NewID = CnvStgNum(CnvText(outPutParameter.Value))
            cn.Close()
            SqlCmd = Nothing

            f.ID = NewID
            f.lblPRTicketNo.Text = NewID

            ' RecalcWt runs after the items are cleared and the weights zeroed, so all of the
            ' total labels show 0.
            RecalcWt(f)
            FormatTabs(f, 2)
            f.PanelLogin.Visible = 0
            f.PanelSettings.Visible = 0
            f.PanelReceiving.Visible = 0
            f.PanelOpen.Visible = 0
            f.PanelPlantShip.Visible = 0
            f.PanelPlantShip.Visible = 0
            f.PanelPlantRcv.Visible = 1
            f.SavedReceive = True
            f.ResumeLayout()

        Catch ex As Exception
            ' A failed ID request or reset still resumes layout, leaving the form partly reset but
            ' responsive.
            f.ResumeLayout()
            ErrorHandler("PlantReceiving", "NewTicket", ex.Message, 1, ex)
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Fetches the PO number for the receive date, account, location and, when ordering by
    ''' department, the selected department, and shows it in lblPROrder and f.PONo. MatchDetail is
    ''' not read.
    ''' </summary>
    Public Sub GetPriceContractNo(ByVal f As frmMain, Optional ByVal MatchDetail As Boolean = False)

        Dim CntrctNo As String
        Dim PONo As String
        Dim RcvDt As String
        Dim CpID As String
        Dim AddrType As String
        Dim ExtCoID As String

        Try
            ' The lookup is skipped when the date is invalid, the first location field is blank, a
            ' manual contract is set, or a route is active (PRROUTEID not 0); lblPROrder and PONo
            ' then keep their old values.
            If IsDate(f.txtPRReceiveDt.Value) = False Or Trim(GetField(f.cboPRLocation.Text, 1, vbTab)) = "" Or f.IsManualContract = True Or PRROUTEID <> 0 Then Exit Sub

            CntrctNo = ""
            PONo = ""
            RcvDt = CnvIntlDate(DateValue(f.txtPRReceiveDt.Value), 4, False)
            CpID = Trim(f.cboPRAccount.SelectedValue)
            AddrType = Trim(GetField(f.cboPRLocation.Text, 1, vbTab))
            ExtCoID = ""
            ' The department is only passed when GORDERBYDEPT is on and a department is selected;
            ' otherwise @COID is an empty string.
            If Declarations.GORDERBYDEPT And f.cboPRDept.SelectedIndex <> -1 Then ExtCoID = f.cboPRDept.SelectedValue.ToString.Trim()
            cn2.Open()

            Dim Rd As SqlDataReader, Cmd As SqlCommand
            Cmd = New SqlCommand("q_GetDispatchContract ", cn2)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.AddWithValue("@RcvDt", RcvDt)
            Cmd.Parameters.AddWithValue("@CpID", CpID)
            Cmd.Parameters.AddWithValue("@AddressType", AddrType)
            Cmd.Parameters.AddWithValue("@COID", ExtCoID)
            ' The exact-match setting is sent as 1 or 0.
            Cmd.Parameters.AddWithValue("@UseExactMatch", IIf(Declarations.GPEXACTPO = True, 1, 0))
            Rd = Cmd.ExecuteReader
            ' The first returned row supplies the contract number in column 0 and the PO number in
            ' column 1; when no row comes back the PO is cleared to an empty string.
            If Rd.Read Then
                CntrctNo = Rd(0).ToString.Trim
                PONo = Rd(1).ToString.Trim
            Else
                PONo = ""
            End If
            f.lblPROrder.Text = PONo
            f.PONo = PONo
            Rd.Close()
            cn2.Close()

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "GetPriceContractNo", ex.Message, 1, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Recomputes the ticket net weight and totals the item weights taken from each list item's
    ''' tab-separated Tag, then fills the total, adjustment and difference labels.
    ''' </summary>
    Public Sub RecalcWt(ByVal f As frmMain)

        Dim TotalNetWt As Decimal
        Dim TotalAdj As Decimal
        Dim Difference As Integer
        Dim lvItem As ListViewDataItem

        Try
            ' Net is gross minus tare, clamped at 0; gross 30000 and tare 12000 give 18000, while
            ' tare 31000 gives 0 instead of -1000.
            f.txtPRNet.Text = CnvStgNum(f.txtPRGross.Text) - CnvStgNum(f.txtPRTare.Text)
            If CnvStgNum(f.txtPRNet.Text) < 0 Then
                f.txtPRNet.Text = "0"
            End If
            TotalNetWt = 0
            TotalAdj = 0
            Difference = 0
            ' For each item, fields 29 and 39 of the Tag add to the adjustment total, field 5 adds
            ' to the net total and field 7 adds to the difference.
            For Each lvItem In f.lvwPRItems.Items
                TotalAdj = TotalAdj + CnvStgNum(GetField(CStr(lvItem.Tag), 29, vbTab)) + CnvStgNum(GetField(CStr(lvItem.Tag), 39, vbTab))
                TotalNetWt = TotalNetWt + CnvStgNum(GetField(CStr(lvItem.Tag), 5, vbTab))
                Difference = Difference + CnvStgNum(GetField(CStr(lvItem.Tag), 7, vbTab))
            Next

            ' KG totals are shown without thousands separators, so 18000 shows as "18000 KG"; any
            ' other unit uses "#,##0", which gives "18,000".
            If GSCALEWTUOM = "KG" Then
                f.lblPRTotalNetWt.Text = Format(TotalNetWt, "##0") & " " & GSCALEWTUOM
                f.lblPRDifference.Text = Format(Difference, "##0")
                f.lblPRAdjustment.Text = Format(TotalAdj, "##0") & " " & GSCALEWTUOM
                f.lblPRTotalWt.Text = Format(TotalNetWt + TotalAdj, "##0") & " " & GSCALEWTUOM
            Else
                f.lblPRTotalNetWt.Text = Format(TotalNetWt, "#,##0") & " " & GSCALEWTUOM
                f.lblPRDifference.Text = Format(Difference, "#,##0")
                f.lblPRAdjustment.Text = Format(TotalAdj, "#,##0") & " " & GSCALEWTUOM
                f.lblPRTotalWt.Text = Format(TotalNetWt + TotalAdj, "#,##0") & " " & GSCALEWTUOM
            End If

            f.lblPRDifference.ForeColor = Color.FromArgb(64, 64, 64)

            ' The ticket adjustment label copies the item adjustment total, so the ticket net
            ' computed below is gross minus tare minus the summed item adjustments.
            f.lblPRTicketAdjustment.Text = f.lblPRAdjustment.Text

            If GSCALEWTUOM = "KG" Then
                ' The ticket net and its difference from the summed item net are worked out from
                ' the label texts and not from the text boxes; with gross 30000, tare 12000 and
                ' adjustment 500, net is 17500, and an item total of 17000 leaves a difference of
                ' 500.
                f.lblPRNetWt.Text = Format(CnvStgNum(f.lblPRGrossWt.Text) - CnvStgNum(f.lblPRTareWt.Text) - CnvStgNum(f.lblPRTicketAdjustment.Text), "##0") & " " & GSCALEWTUOM
                f.lblPRDiffNetWt.Text = Format(CnvStgNum(f.lblPRNetWt.Text) - CnvStgNum(f.lblPRTotalNetWt.Text), "##0") & " " & GSCALEWTUOM
            Else
                f.lblPRNetWt.Text = Format(CnvStgNum(f.lblPRGrossWt.Text) - CnvStgNum(f.lblPRTareWt.Text) - CnvStgNum(f.lblPRTicketAdjustment.Text), "#,##0") & " " & GSCALEWTUOM
                f.lblPRDiffNetWt.Text = Format(CnvStgNum(f.lblPRNetWt.Text) - CnvStgNum(f.lblPRTotalNetWt.Text), "#,##0") & " " & GSCALEWTUOM
            End If

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "RecalcWt", ex.Message, 1, ex)
        End Try

    End Sub
End Module
