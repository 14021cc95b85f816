' Builds and outputs two receiving documents for the ticket open in the main form: a breakdown
' sheet and an item label. Each routine reads a report layout stored as bytes in the database and
' writes it to a temporary XML file. It loads that file into a new document viewer's report,
' points the report's data source at a stored procedure call, and then deletes the file. The
' breakdown sheet is also rendered to PDF and attached to the ticket. The label first saves its
' field values as a temporary document row whose ID feeds the report, and removes that row
' afterwards. Both routines share the module connection cn, opening and closing it around each
' database step, and end by either showing the preview or printing straight to a configured
' printer.
Imports System.Data.SqlClient
Imports System.IO

Partial Module Receiving

    ''' <summary>
    ''' Reads the three weights from the form, builds the breakdown report from the stored layout,
    ''' saves a PDF copy against the ticket, then previews or prints it. Any exception restores the
    ''' normal cursor and goes to ErrorHandler, so a failure part way leaves whatever was already
    ''' written or attached.
    ''' </summary>
    Public Sub PrintBreakDown(f As frmMain)

        Dim sReportNm As String
        Dim Viewer As frmDocumentViewer
        Dim filepath As String
        Dim sConnectionString As String
        Dim cbCmd As SqlCommandBuilder
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim sSelectCmd As String
        Dim dr As DataRow
        Dim arrBytes() As Byte
        Dim numbytes As Long
        Dim fstr As FileStream
        Dim DocTitle As String
        Dim sTicketNo As String
        Dim prod_desc As String
        Dim NetDbl, GrossDbl, TareDbl As Double
        Dim DocPrefix As String
        Dim Printed As Boolean
        Dim l_FormID As String
        Try
            Printed = False
            sTicketNo = f.ID
            TareDbl = 0
            GrossDbl = 0
            NetDbl = 0

            ' A blank or non-numeric box gives 0 rather than an exception, because TryParse sets
            ' its target to zero when parsing fails.
            Double.TryParse(f.txtTare.Text, TareDbl)
            Double.TryParse(f.txtGross.Text, GrossDbl)
            Double.TryParse(f.txtNet.Text, NetDbl)

            Cursor.Current = Cursors.WaitCursor

            l_FormID = "ERCVBRKDN"
            DocTitle = "Breakdown Sheet"
            prod_desc = "Breakdown Sheet"
            DocPrefix = "Receiving"

            Printed = False

            Dim PrintDt As DateTime = DateTime.Now

            Viewer = New frmDocumentViewer

            ' The temporary name depends only on the form ID, so each run reuses the same path.
            ' The old copy is removed first because FileMode.OpenOrCreate does not truncate, and a
            ' shorter template would otherwise keep trailing bytes of the previous file.
            filepath = System.IO.Path.GetTempPath & l_FormID & "Breakdown" & ".xml"

            If Dir(filepath, FileAttribute.Normal) <> "" Then
                Kill(filepath)
            End If

            ' The template is written only when the file is absent after the Kill above.
            If Dir(filepath, FileAttribute.Normal) = "" Then

                ' The layout comes from the XMLMaster binary column of the first xDocMaster row
                ' whose FormID matches.
                da = New SqlDataAdapter("select * from xDocMaster where FormID='" & l_FormID & "'", cn)
                cbCmd = New SqlCommandBuilder(da)
                ds = New DataSet
                cn.Open()
                da.Fill(ds, "Documents")
                ' With no matching row the user is told, but the routine carries on to the report
                ' load with no layout file written.
                If ds.Tables("Documents").Rows.Count > 0 Then
                    dr = ds.Tables("Documents").Rows(0)
                    arrBytes = dr("XMLMaster")
                    ' UBound returns the last index, so adding one gives the byte count; a
                    ' 2,048-byte template has UBound 2047 and writes 2,048 bytes.
                    numbytes = UBound(arrBytes) + 1
                    fstr = New FileStream(filepath, FileMode.OpenOrCreate, FileAccess.Write)
                    fstr.Write(arrBytes, 0, numbytes)
                    fstr.Close()
                    fstr = Nothing
                    cbCmd = Nothing
                    ds = Nothing
                    da = Nothing
                Else
                    MsgBox("No Breakdown template was returned from the database.")
                End If
                cn.Close()
            End If

            ' Names the report to pick out of the layout file when it is loaded below.
            sReportNm = "EDOCK BREAKDOWN SHEET"
            ' sTicketNo is placed inside a SQL string literal, so its single quotes are doubled. For ID
            ' 12, gross 1500, tare 200 and net 1300, this gives
            ' eDock_Doc_BreakDownSheetMaster('12', 1500, 200, 1300).
            sSelectCmd = String.Format(System.Globalization.CultureInfo.InvariantCulture, "eDock_Doc_BreakDownSheetMaster('{0}', {1}, {2}, {3})", _
                                       Replace(sTicketNo, "'", "''"), GrossDbl, TareDbl, NetDbl)

            ' The layout must be loaded before the data source is set, since Load replaces the
            ' report definition. The connection string is passed through SetRptConnection before
            ' the report uses it.
            Viewer.C1Report1.Load(filepath, sReportNm)
            sConnectionString = SetRptConnection(cn.ConnectionString)
            Viewer.C1Report1.DataSource.ConnectionString = sConnectionString
            Viewer.C1Report1.DataSource.RecordSource = sSelectCmd
            ' Landscape is forced here whatever orientation the stored layout has.
            Viewer.C1Report1.Layout.Orientation = C1.C1Report.OrientationEnum.Landscape
            Viewer.C1PrintPreviewControl1.NavigationPanelVisible = False
            Viewer.C1PrintPreviewControl1.Document = Viewer.C1Report1
            Viewer.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.PageWidth
            Viewer.C1PrintPreviewControl1.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
            Viewer.C1PrintPreviewControl1.Refresh()
            ' The layout file is deleted only after the preview has been refreshed from it.
            Kill(filepath)

            ' The PDF goes to the temp folder under a name built from the prefix and CnvStgNum of
            ' the ticket ID, so each ticket reuses its own file name.
            filepath = System.IO.Path.GetTempPath & DocPrefix & "BreakdownSheet" & CnvStgNum(sTicketNo) & ".pdf"

            Viewer.C1Report1.RenderToFile(filepath, C1.C1Report.FileFormatEnum.PDF)
            ' DeleteDocument is called with the same ticket and names as AttachDocument, and
            ' before it, so the new PDF is attached after the old entry under those names is
            ' handled.
            DeleteDocument(sTicketNo, DocPrefix & " BreakdownSheet", "eDock " & DocPrefix & " BreakdownSheet")
            AttachDocument(sTicketNo, filepath, DocPrefix & " BreakdownSheet", "eDock " & DocPrefix & " BreakdownSheet")

            ' With direct printing off, the viewer is shown and stays open. Otherwise the document
            ' is printed on GSTPRINTER with GLABELCOPIES copies and the viewer is disposed without
            ' being shown.
            If Not GPRINTDIRECTTOPRINTER Then
                Viewer.Show()
            Else
                Dim printerSettings As New System.Drawing.Printing.PrinterSettings()
                Dim m_objManager As New C1.C1Preview.C1PrintManager()

                printerSettings.PrinterName = GSTPRINTER
                printerSettings.Copies = GLABELCOPIES
                m_objManager.Document = Viewer.C1PrintPreviewControl1.Document

                m_objManager.Print(printerSettings)

                Viewer.C1Report1.Dispose()
                Viewer.Dispose()
                Viewer = Nothing
            End If

            Cursor.Current = Cursors.Default
        Catch ex As OverflowException
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintBreakdownSheet", ex.Message, 1, ex)
        Catch exMain As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintBreakdownSheet", exMain.Message, 1, exMain)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the form, checks for the barcode font, looks up the label form and gathers the label
    ''' fields from the form. It stores the fields as a temporary document, renders the label from
    ''' that document, previews or prints it, deletes the document, and then sets field 24 of each
    ''' selected list item's Tag to "1". isScan and bSkipPreview only affect the choice between
    ''' preview and direct print.
    ''' </summary>
    Public Sub PrintLabel(ByVal f As frmMain, ByVal isScan As Boolean, Optional ByVal bSkipPreview As Boolean = False)

        Dim Printed As Boolean
        Dim DocID As Long
        Dim Viewer As frmDocumentViewer
        Dim da As SqlDataAdapter
        Dim LotNo As String
        Dim ReceiveDate As String
        Dim l_UOM As String
        Dim UOM As String
        Dim TareWt As String
        Dim typedesc As String
        Dim ItemColor As String
        Dim lblComment As String
        Dim FinishedRollFields As String
        Dim rwFinishes As String
        Dim rwConditions As String
        Dim sUnitType As String
        Dim NetWt As String
        Dim GrossWt As String
        Dim Hold As String
        Dim AddrType As String
        Dim CaliperFld As String
        Dim Diameter As String
        Dim DiameterUOM As String
        Dim RollWidth As String
        Dim RollMeasureUOM As String
        Dim CoreSize As String
        Dim coreSizeUOM As String
        Dim LinearLen As String
        Dim LinearLenUOM As String
        Dim NetWtKG As String
        Dim sRollWidthCM As String
        Dim sDiameterCM As String
        Dim dr As SqlDataReader
        Dim DocFormID As Long
        Dim sSQL As String
        Dim prod_desc As String
        Dim DocTitle As String
        Dim Barcd As String
        Dim PONo As String
        Dim cmd As SqlCommand
        Dim BasisWt As String
        Dim supp_userdefined1 As String
        Dim filepath As String
        Dim cbCmd As SqlCommandBuilder
        Dim ds As DataSet
        Dim drDoc As DataRow
        Dim arrBytes() As Byte
        Dim numbytes As Long
        Dim fstr As FileStream

        Try
            Printed = False
            ' These are String variables, so assigning 0 stores "0". Unit types other than Roll or
            ' Sheet therefore send "0" for caliper, diameter, roll width, core size and linear
            ' length, with empty unit names.
            CaliperFld = 0
            Diameter = 0
            DiameterUOM = ""
            RollWidth = 0
            RollMeasureUOM = ""
            CoreSize = 0
            coreSizeUOM = ""
            LinearLen = 0
            LinearLenUOM = ""
            NetWtKG = ""
            sRollWidthCM = ""
            sDiameterCM = ""

            ' The form is saved first, so it is saved even when the label is then skipped for a
            ' missing font, a missing template or a waste or blank lot.
            Save(f)

            If Not FontExists("Code39AzaleaRegular2") Then
                MsgBox("Unable to print barcode: Barcode font Code39AzaleaRegular2 not installed.", MsgBoxStyle.Exclamation, "Checking")
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            DocFormID = 0
            ' GLABELFORMAT chooses which of the two named label forms to use.
            If GLABELFORMAT = "Inbound Label" Then
                sSQL = "xDoc_GetFormIDbyName 'INBNDLABEL'"
            Else
                sSQL = "xDoc_GetFormIDbyName 'EDOCKALTLB'"
            End If

            ' The connection is opened only when it is not already open, and is closed straight
            ' after the lookup.
            If cn.State.ToString <> "Open" Then cn.Open()
            DocFormID = New SqlCommand(sSQL, cn).ExecuteScalar
            cn.Close()

            ' An empty scalar result converts to 0 when assigned to the Long, so 0 means no label
            ' form was found.
            If DocFormID = 0 Then
                MsgBox("Unable to find Label template." & vbCrLf & vbCrLf & "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            prod_desc = "Label"
            DocTitle = "Label"
            Barcd = f.ID
            Printed = False

            LotNo = f.lblLotNo.Tag.Trim
            PONo = f.PONo

            ' Lots marked as waste, and blank lots, are saved but get no label.
            If LotNo = "*WASTE" Or UCase(LotNo) = "(WASTE)" Then
                Exit Sub
            End If

            If Trim(LotNo) = "" Then
                Exit Sub
            End If

            Dim Wh As String = Trim(f.lblWarehouse.Text)
            Dim WhseLoc As String = ""

            If LotNo <> "*WASTE" And UCase(LotNo) <> "(WASTE)" Then

                Dim receiveDT As DateTime = DateTime.Now

                ReceiveDate = CnvIntlDate(f.txtReceiveDt.Value, 4)
                l_UOM = GSCALEWTUOM
                UOM = ""

                ' Despite its name, UOM holds the grade name; it is sent below as both @Grade and
                ' @InvoiceDesc.
                UOM = GetGradeName(GetField(f.cboGrade.SelectedValue, 1))
                Dim GradeID As Object = GetField(f.cboGrade.SelectedValue, 1)
                sUnitType = CnvUnitName(GetField(f.cboUnitType.Text, 1).Trim)

                ' The number format follows the scale unit. With net 1234.4, KG gives "1234", MT
                ' gives "1234.400", and any other unit gives "1,234" with a thousands separator.
                If GSCALEWTUOM = "KG" Then
                    TareWt = Format(CnvStgNum(f.txtWt_Adj.Text), "##0")
                    NetWt = Format(CnvStgNum(f.txtQty.Text), "##0")
                ElseIf GSCALEWTUOM = "MT" Then
                    TareWt = Format(CnvStgNum(f.txtWt_Adj.Text), "##0.000")
                    NetWt = Format(CnvStgNum(f.txtQty.Text), "##0.000")
                Else
                    TareWt = Format(CnvStgNum(f.txtWt_Adj.Text), "#,##0")
                    NetWt = Format(CnvStgNum(f.txtQty.Text), "#,##0")
                End If
                ' The KG net and the gross are both derived from the already formatted strings, so
                ' they carry that rounding. Gross is tare plus net, turned back into a string on
                ' assignment.
                NetWtKG = Format(CnvToUom(CnvStgNum(NetWt), GSCALEWTUOM, "KG"), "##0.00")
                GrossWt = CnvStgNum(TareWt) + CnvStgNum(NetWt)

                typedesc = f.cboInvClass.Text
                ItemColor = f.cboColor.Text
                lblComment = f.txtComment.Text

                ' Only Roll and Sheet units take the dimension fields and their units from the
                ' form. Plastic, Default and every other type keep the initial "0" and "" values
                ' and differ only in which boxes supply finish and condition.
                If GetField(f.cboUnitType.SelectedValue, 2) = "Roll" Or GetField(f.cboUnitType.SelectedValue, 2) = "Sheet" Then
                    FinishedRollFields = f.cboFinishRoll.Text
                    RollWidth = f.txtRollWidth.Text
                    RollMeasureUOM = f.cboRollWidthUOM.Text
                    CoreSize = f.txtCoreSize.Text
                    coreSizeUOM = f.cboCoreSizeUOM.Text
                    rwConditions = f.cboConditionRoll.Text
                    LinearLen = f.txtLinearLen1.Text
                    LinearLenUOM = f.cboLinearLengthUOM.Text
                    Diameter = f.txtDiameter.Text
                    DiameterUOM = f.cboDiameterUOM.Text
                    CaliperFld = f.txtCaliper.Text
                ElseIf GetField(f.cboUnitType.SelectedValue, 2) = "Plastic" Then
                    FinishedRollFields = f.cboFinish.Text
                    rwConditions = f.cboLCondition.Text
                ElseIf GetField(f.cboUnitType.SelectedValue, 2) = "Default" Then
                    FinishedRollFields = f.cboFinish.Text
                    rwConditions = f.cboConditionDefault.Text
                Else
                    FinishedRollFields = f.cboFinish.Text
                    rwConditions = f.cboConditionDefault.Text
                End If
                ' The melt value is always read from the plastics box, whatever the unit type.
                rwFinishes = f.cboPlasticsMelt.Text

                Dim SerialNo As String = f.txtRollNo.Text

                WhseLoc = f.txtWhseLoc.Text

                ' The CM conversions also run for non-roll units, on the "0" values with empty
                ' unit names.
                sRollWidthCM = CnvToLengthUOM(RollWidth, RollMeasureUOM, "CM")
                sDiameterCM = CnvToLengthUOM(Diameter, DiameterUOM, "CM")

                BasisWt = f.txtBasisWt.Text
                Dim Supplier As String = f.txtSupplier.Text.Trim
                Dim BOL As String = f.txtBOL.Text.Trim
                Dim AvgBaleWt As String = f.txtTarePer.Text.Trim
                Dim TimeValue As String = DateTime.Now.ToString("HH:mm")
                Dim Units As Integer = CnvStgNum(f.txtUnits.Text)

                ' Reads the hold flag and address type for this ticket. If no row comes back, Hold
                ' and AddrType keep no value.
                cmd = New SqlCommand

                With cmd
                    .CommandText = "q_WksLabelInfoEdock"
                    .Connection = cn
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@BuysellNo", Barcd)
                End With

                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    Hold = dr("Hold")
                    AddrType = CnvText(dr("AddrType"))

                    ' The flag is compared as the text "False", so it becomes "0"; any other value
                    ' becomes "1".
                    If Hold = "False" Then
                        Hold = "0"
                    Else
                        Hold = "1"
                    End If
                End If
                dr.Close()
                cmd = Nothing
                cn.Close()

                supp_userdefined1 = ""
                cmd = cn.CreateCommand
                cmd.CommandText = "SELECT UserDefined1 FROM CounterParty WHERE CpID = @CpID"
                ' Appending "" turns a Nothing supplier ID into an empty string before it becomes
                ' the parameter value.
                cmd.Parameters.AddWithValue("@CpID", f.SupplierID & "")
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then supp_userdefined1 = dr(0)
                cmd = Nothing
                cn.Close()

                'Start Saving Document 
                cmd = New SqlCommand()
                With cmd
                    .CommandText = "xDoc_SaveDocument"
                    .Connection = cn
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@DocFormID", DocFormID)
                    .Parameters.AddWithValue("@SourceID", Barcd)
                    .Parameters.AddWithValue("@DocTitle", DocTitle)
                    .Parameters.AddWithValue("@CreatedDt", Now())
                    .Parameters.AddWithValue("@CreatedBy", "DALVODOR")
                    .Parameters.AddWithValue("@ModifiedDt", Now())
                    .Parameters.AddWithValue("@ModifiedBy", "DALVODOR")

                    Dim parameter As New SqlParameter("@DocID", SqlDbType.Int, 5)
                    parameter.Direction = ParameterDirection.Output
                    .Parameters.Add(parameter)

                    cn.Open()
                    .ExecuteNonQuery()
                    DocID = CnvNum(parameter.Value)
                End With
                cmd = Nothing
                cn.Close()

                ' A zero ID means no document was created, so no values are stored and nothing is
                ' printed.
                If DocID = 0 Then
                    MsgBox("Unable to save label data." & vbCrLf & vbCrLf & "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                'Start Saving Document properties
                cmd = New SqlCommand()
                ' Stores every label value against DocID. The report reads these values back
                ' through xDoc_GetDocValues with the same ID.
                With cmd
                    .CommandText = "xDoc_SaveLabelDocValues"
                    .Connection = cn
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@DocID", CStr(DocID))
                    .Parameters.AddWithValue("@Class", typedesc)
                    .Parameters.AddWithValue("@Color", ItemColor)
                    .Parameters.AddWithValue("@Comments", lblComment)
                    .Parameters.AddWithValue("@Form", FinishedRollFields)
                    .Parameters.AddWithValue("@Grade", UOM)
                    ' Gross and tare pass through SQLNumMask, while net is sent as the formatted
                    ' string.
                    .Parameters.AddWithValue("@Gross", SQLNumMask(GrossWt))
                    .Parameters.AddWithValue("@LotNo", LotNo)
                    .Parameters.AddWithValue("@Melt", rwFinishes)
                    .Parameters.AddWithValue("@Net", NetWt)
                    .Parameters.AddWithValue("@Received", ReceiveDate)
                    .Parameters.AddWithValue("@Serial", SerialNo)
                    .Parameters.AddWithValue("@Tare", SQLNumMask(TareWt))
                    .Parameters.AddWithValue("@Type", rwConditions)
                    .Parameters.AddWithValue("@WarehouseNm", Wh)
                    .Parameters.AddWithValue("@Dept", GDEFDEPT)
                    .Parameters.AddWithValue("@RollNo", SerialNo)
                    .Parameters.AddWithValue("@BasisWt", BasisWt)
                    .Parameters.AddWithValue("@CoreSize", CoreSize)
                    .Parameters.AddWithValue("@RollWidth", RollWidth)
                    .Parameters.AddWithValue("@Diameter", Diameter)
                    .Parameters.AddWithValue("@PONo", PONo)
                    .Parameters.AddWithValue("@Specs", "")
                    ' The lot number is passed through code128 and then Fix_Barcode before it is
                    ' stored as its own value.
                    .Parameters.AddWithValue("@128LotNo", Fix_Barcode(code128(LotNo)))
                    .Parameters.AddWithValue("@Caliper", CaliperFld)
                    .Parameters.AddWithValue("@BuySellNo", Barcd)
                    .Parameters.AddWithValue("@DiameterUOM", DiameterUOM)
                    .Parameters.AddWithValue("@RollWdUOM", RollMeasureUOM)
                    .Parameters.AddWithValue("@LinearLen", LinearLen)
                    .Parameters.AddWithValue("@LengthUOM", LinearLenUOM)
                    .Parameters.AddWithValue("@CoreSizeUOM", coreSizeUOM)
                    .Parameters.AddWithValue("@InvoiceDesc", UOM)
                    .Parameters.AddWithValue("@WHLoc", WhseLoc)
                    .Parameters.AddWithValue("@Units", Units)
                    .Parameters.AddWithValue("@SHEETSIZE", "")
                    .Parameters.AddWithValue("@SHEETSIZEUOM", "")
                    .Parameters.AddWithValue("@UserID", GUSERID)
                    .Parameters.AddWithValue("@UserName", GUSERNM)
                    .Parameters.AddWithValue("@Supplier", Supplier)
                    .Parameters.AddWithValue("@BOL", BOL)
                    .Parameters.AddWithValue("@AvgBaleWt", AvgBaleWt)
                    .Parameters.AddWithValue("@Hold", Hold)
                    .Parameters.AddWithValue("@AddrType", AddrType)
                    .Parameters.AddWithValue("@Time", TimeValue)
                    .Parameters.AddWithValue("@UnitType", sUnitType)
                    .Parameters.AddWithValue("@VendorID", f.SupplierID)
                    .Parameters.AddWithValue("@Supp_UserDefined1", supp_userdefined1)
                    .Parameters.AddWithValue("@BasisWtUOM", f.cboBasisWtUOM.SelectedItem.Text)
                    .Parameters.AddWithValue("@ScaleUOMNm", GSCALEWTUOM)
                    .Parameters.AddWithValue("@NetWt_KG", NetWtKG)
                    .Parameters.AddWithValue("@RW_CM", sRollWidthCM)
                    .Parameters.AddWithValue("@DIA_CM", sDiameterCM)
                    .Parameters.AddWithValue("@GradeID", GradeID)

                    cn.Open()
                    .ExecuteNonQuery()
                End With
                cmd = Nothing
                cn.Close()
                'End Saving Document properties 

                'Start xDoc Print
                Try
                ' The Finally below deletes the stored document whether this block completes or
                ' throws, so its values last only while the label is built.
                Viewer = New frmDocumentViewer
                filepath = System.IO.Path.GetTempPath & DocFormID & "Label" & ".xml"

                If Dir(filepath, FileAttribute.Normal) <> "" Then
                    Kill(filepath)
                End If

                If Dir(filepath, FileAttribute.Normal) = "" Then
                    ' The label layout comes from the XMLTemplate column of the xDocForm row for
                    ' the chosen form ID, written to its own temporary file the same way as the
                    ' breakdown layout.
                    da = New SqlDataAdapter("select * from xDocForm where DocFormID='" & DocFormID & "'", cn)
                    cbCmd = New SqlCommandBuilder(da)
                    ds = New DataSet
                    cn.Open()
                    da.Fill(ds, "Documents")
                    If ds.Tables("Documents").Rows.Count > 0 Then
                        drDoc = ds.Tables("Documents").Rows(0)
                        arrBytes = drDoc("XMLTemplate")
                        numbytes = UBound(arrBytes) + 1
                        fstr = New FileStream(filepath, FileMode.OpenOrCreate, FileAccess.Write)
                        fstr.Write(arrBytes, 0, numbytes)
                        fstr.Close()
                        fstr = Nothing
                        cbCmd = Nothing
                        ds = Nothing
                        da = Nothing
                    Else
                        MsgBox("No template was returned from the database.")
                    End If
                    cn.Close()
                End If

                Dim rpName As String
                cn.Open()
                ' The report name inside the layout file is looked up by form ID rather than
                ' fixed.
                cmd = New SqlCommand("xDoc_GetReportName " & DocFormID, cn)
                rpName = cmd.ExecuteScalar
                cn.Close()
                Viewer.C1Report1.Load(filepath, rpName)
                Dim rptconnstr As String = SetRptConnection(cn.ConnectionString)
                Viewer.C1Report1.DataSource.ConnectionString = rptconnstr
                ' Ties the report to the document saved above; the ID is a Long, so it is placed
                ' in the call as a number.
                Viewer.C1Report1.DataSource.RecordSource = "xDoc_GetDocValues(" & DocID & ")"
                Viewer.C1PrintPreviewControl1.NavigationPanelVisible = False
                Viewer.C1PrintPreviewControl1.Document = Viewer.C1Report1
                Viewer.C1PrintPreviewControl1.PreviewPane.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.PageWidth
                Viewer.C1PrintPreviewControl1.PreviewPane.ShowRulers = C1.Win.C1Preview.ShowRulersFlags.None
                Viewer.C1PrintPreviewControl1.Refresh()
                Kill(filepath)

                'end xDoc Print
                Dim bDirPrint As Boolean = False
                ' Direct printing is chosen when GPRINTDIRECTTOPRINTER is set and the call is not
                ' a scan, or GSCANTOPRINTER is set and it is, or bSkipPreview is true. With isScan
                ' true, GSCANTOPRINTER false and bSkipPreview false, the preview is shown even if
                ' GPRINTDIRECTTOPRINTER is set.
                If GPRINTDIRECTTOPRINTER And Not isScan Then bDirPrint = True
                If GSCANTOPRINTER And isScan Then bDirPrint = True
                If bSkipPreview Then bDirPrint = True
                If bDirPrint = False Then

                    'Open the Print Preview
                    Viewer.Show()

                Else

                    'Print to printer
                    Dim printerSettings As New System.Drawing.Printing.PrinterSettings()
                    Dim m_objManager As New C1.C1Preview.C1PrintManager()

                    ' Labels print on GRPRINTER, not on the GSTPRINTER used for the breakdown
                    ' sheet, with the same GLABELCOPIES copy count.
                    printerSettings.PrinterName = GRPRINTER
                    printerSettings.Copies = GLABELCOPIES

                    m_objManager.Document = Viewer.C1PrintPreviewControl1.Document

                    m_objManager.Print(printerSettings)

                    Viewer.C1Report1.Dispose()
                    Viewer.Dispose()
                    Viewer = Nothing
                End If

                Finally
                'Delete docid
                sSQL = "xDoc_DeleteDoc " & DocID
                ' An exception may leave the connection open or closed, so it is opened only when
                ' needed before the delete.
                If cn.State.ToString <> "Open" Then cn.Open()
                Call New SqlCommand(sSQL, cn).ExecuteNonQuery()
                cn.Close()
                End Try
            End If

            ' This loop is reached only when nothing above exited early or threw. It updates the
            ' Tag of each selected list item through ReplaceField, setting field 24 to "1".
            For Each LVItem As Telerik.WinControls.UI.ListViewDataItem In f.lvwItems.SelectedItems
                LVItem.Tag = ReplaceField(LVItem.Tag, 24, "1")
            Next
            Cursor.Current = Cursors.Default
        Catch ex As OverflowException
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintLabel", ex.Message, 1, ex)
        Catch exMain As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintLabel", exMain.Message, 1, exMain)
        End Try


    End Sub

End Module
