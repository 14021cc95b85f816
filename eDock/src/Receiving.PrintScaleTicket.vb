' Produces two printable documents from report templates stored in the database: a scale ticket
' for a receiving or shipping record, and a master label for the first usable item on the
' receiving form. Both paths look up a template ID by form name and write that template's
' XMLTemplate bytes to a temp XML file. They then load the report named for that ID, point its
' data source at a string derived from the shared connection, and preview or print according to
' global settings. The shared connection cn is opened just before each database call and closed
' right after, so every Open needs the previous call's Close. The scale ticket is also rendered to
' PDF and attached; the label first stores its field values as a temporary document that the
' report reads and that is deleted once the page images are captured.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports System.IO
Imports C1.C1Report
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Data.Sql
Imports System.Math

Partial Module Receiving


    ''' <summary>
    ''' Renders the scale ticket for WksNo and saves it as a PDF attachment, then shows it, prints
    ''' it directly, or, with bFileOnly, only keeps the attachment. TicketType picks the record
    ''' source: exactly "Receiving" selects the receipt query and any other value the shipping
    ''' query. It also forms part of the PDF name and the attachment title and type.
    ''' </summary>
    Public Sub PrintScaleTicket(ByVal WksNo As String, ByVal TicketType As String, Optional ByVal bSkipPreview As Boolean = False, Optional ByVal bFileOnly As Boolean = False)
        Try
            Dim dAdap As SqlDataAdapter
            Dim dataSet As DataSet
            Dim rw As DataRow
            Dim cBuilder As SqlCommandBuilder
            Dim Bytes As Byte()
            Dim tmpSizeVar As Long
            Dim SFile As FileStream
            Dim FileName As String
            Dim v As frmDocumentViewer
            Dim cmd As SqlCommand
            Dim sSQL As String
            Dim bOK As Boolean = False
            Cursor.Current = Cursors.WaitCursor
            Dim lLabelTemplateTemplateNo As Long = 0
            ' GPRINTFORMAT picks the template form name: "Receipt" maps to one form and any other
            ' value to the other.
            If GPRINTFORMAT = "Receipt" Then
                sSQL = "xDoc_GetFormIDbyName 'EDOCKRCTKR'"
            Else
                sSQL = "xDoc_GetFormIDbyName 'EDOCKRCTK'"
            End If
            cn.Open()
            ' When the procedure returns no row, ExecuteScalar gives Nothing, which converts to 0
            ' and is caught by the check below. The connection is closed at once so the next Open
            ' does not fail on an already open connection.
            lLabelTemplateTemplateNo = New SqlCommand(sSQL, cn).ExecuteScalar
            cn.Close()
            If lLabelTemplateTemplateNo = 0 Then
                MsgBox("Unable to find Scale Ticket template." + vbCrLf + vbCrLf + "Please contact valneFen.", vbExclamation + vbOKOnly, "Error")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If


            bOK = False



            v = New frmDocumentViewer


            ' The temp name is keyed by template ID, so ID 42 gives "42ScaleTicket.xml" in the
            ' temp folder. Any earlier copy is deleted first, so the template is always written
            ' fresh from the database rather than reused from a previous run.
            FileName = Path.GetTempPath() & lLabelTemplateTemplateNo & "ScaleTicket.xml"
            If Dir(FileName) <> "" Then Kill(FileName)
            If Dir(FileName) = "" Then

                ' Only the first returned row is read, and its XMLTemplate bytes are written
                ' unchanged as the report definition file.
                dAdap = New SqlDataAdapter("select * from xDocForm where DocFormID='" & lLabelTemplateTemplateNo & "'", cn)
                cBuilder = New SqlCommandBuilder(dAdap)
                dataSet = New DataSet
                cn.Open()
                dAdap.Fill(dataSet, "Documents")

                If dataSet.Tables("Documents").Rows.Count > 0 Then
                    rw = dataSet.Tables("Documents").Rows(0)
                    Bytes = rw("XMLTemplate")
                    tmpSizeVar = Bytes.Length
                    ' OpenOrCreate does not truncate an existing file, but the file was just
                    ' deleted, so the bytes written make up the whole file.
                    SFile = New FileStream(FileName, FileMode.OpenOrCreate, FileAccess.Write)
                    SFile.Write(Bytes, 0, tmpSizeVar)
                    SFile.Close()

                    SFile = Nothing
                    cBuilder = Nothing
                    dataSet = Nothing
                    dAdap = Nothing
                Else
                    MsgBox("No Scale Ticket template was returned from the database.")
                End If
                cn.Close()
            End If


            cn.Open()
            ' The report name stored for the template tells Load which report to take from the XML
            ' definition.
            cmd = New SqlCommand("xDoc_GetReportName " & lLabelTemplateTemplateNo, cn)

            Dim sReportName As String = cmd.ExecuteScalar
            cn.Close()

            v.C1Report1.Load(FileName, sReportName)

            Dim ConnString As String
            ' The report uses the string SetRptConnection derives from cn's connection string
            ' rather than cn itself, so closing cn here does not affect the report's queries.
            ConnString = SetRptConnection(cn.ConnectionString)
            v.C1Report1.DataSource.ConnectionString = ConnString

            If TicketType = "Receiving" Then
                ' Single quotes in WksNo are doubled before it goes inside the quoted argument, so
                ' A'1 becomes A''1 and the literal stays closed.
                v.C1Report1.DataSource.RecordSource = "q_eDock_GetReceiptTicket('" & Replace(WksNo, "'", "''") & "')"
            Else
                v.C1Report1.DataSource.RecordSource = "q_eDock_GetShippingTicket('" & Replace(WksNo, "'", "''") & "')"
            End If

            v.C1PrintPreviewControl1.NavigationPanelVisible = False
            ' This preview document is also what the direct-print branch hands to the print
            ' manager, so both outputs come from the same report.
            v.C1PrintPreviewControl1.Document = v.C1Report1
            v.C1PrintPreviewControl1.PreviewPane.ZoomMode = ZoomModeEnum.ActualSize


            v.C1PrintPreviewControl1.PreviewPane.ShowRulers = ShowRulersFlags.Neither
            v.C1PrintPreviewControl1.Refresh()

            ' The definition is already loaded into C1Report1, so the temp XML is removed here
            ' before the PDF is rendered.
            Kill(FileName)

            ' The PDF name joins TicketType, "Ticket", the WksNo value passed through CnvStgNum,
            ' and ".pdf", all in the temp folder.
            Dim sfile2 As String = Path.GetTempPath() & TicketType & "Ticket" & CnvStgNum(WksNo) & ".pdf"


            v.C1Report1.RenderToFile(sfile2, FileFormatEnum.PDF)

            'Delete Existing Documents
            DeleteDocument(WksNo, TicketType & " Ticket", "eDock " & TicketType & " Ticket")
            ' DeleteDocument runs first and takes the same WksNo, title and type as this call, so
            ' the attach step always follows the removal for that record and title.
            AttachDocument(WksNo, sfile2, TicketType & " Ticket", "eDock " & TicketType & " Ticket")

            ' With bFileOnly the work ends at the attachment, and the viewer is disposed without
            ' being shown.
            If Not bFileOnly Then
                ' With direct printing off, the viewer form is shown and left open. Otherwise the
                ' preview document is printed to GSTPRINTER with GLABELCOPIES copies, and then the
                ' form is disposed.
                If Not GPRINTDIRECTTOPRINTER Then
                    v.Show()
                Else
                    Dim pset As New PrinterSettings
                    Dim pdoc As New C1PrintManager


                    pset.PrinterName = GSTPRINTER
                    pset.Copies = GLABELCOPIES

                    pdoc.Document = v.C1PrintPreviewControl1.Document
                    pdoc.Print(pset)
                    v.Dispose()
                    v = Nothing
                End If
            Else
                v.Dispose()
            End If

            Cursor.Current = Cursors.Default


        Catch ex As OverflowException
            Cursor.Current = Cursors.Default
            ' Both handlers reset the cursor first, because the exception may be raised while the
            ' wait cursor is set, and both report under the same module and method names.
            ErrorHandler("Receiving", "PrintScaleTicket", ex.Message, 1, ex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintScaleTicket", ex.Message, 1, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Prints a master label for the first item on the form whose ticket is neither blank nor
    ''' waste. The item's values are saved as a temporary document and the label template is
    ''' rendered from it. The page images are copied into a new print document, the temporary
    ''' document is deleted, and the label is previewed or printed before Save(f) runs.
    ''' </summary>
    Public Sub PrintMasterLabel(ByVal f As frmMain, Optional ByVal bSkipPreview As Boolean = False)
        Try
            Dim id As Boolean = False
            Dim nRes As Integer
            Dim sHold As String
            Dim sHoldFlag As String
            Dim lLabelTemplateTemplateNo As Long

            Dim sAddrType As String
            ' The Integer 0 assigned to these String variables becomes "0". They keep these
            ' defaults when no item in the list qualifies.
            Dim Caliper As String = 0
            Dim Dia As String = 0
            Dim DiaUOM As String = ""
            Dim RW As String = 0
            Dim RWUOM As String = ""
            Dim CoreSize As String = 0
            Dim CoreSizeUOM As String = ""
            Dim LinearLen As String = 0
            Dim txtLengthUOM As String = ""
            Dim BasisWt As String = ""
            Dim NetWt As String = ""
            Dim RW_CM As String = ""
            Dim DIA_CM As String = ""
            Dim GradeID As String = ""

            Dim cmd As SqlCommand
            Dim tmpSizeVar As Long
            Dim SFile As FileStream
            Dim LastSel As String
            Dim sqlMainStr As String
            Dim cBuilder As SqlCommandBuilder
            Dim Bytes As Byte()
            Dim dataSet As DataSet
            Dim dRow As DataRow
            Dim dAdap As SqlDataAdapter
            Dim sLabel As String
            Dim sDocTypeNm As String

            ' Labels starts with one slot and LabelCount starts at -1. The first page image
            ' therefore lands in slot 0 through ReDim Preserve Labels(0), and each further page
            ' grows the array by one.
            Dim Labels(0) As Metafile
            Dim LabelCount As Integer = -1

            ' The check runs before the wait cursor is set or the database is touched, so a
            ' missing barcode font leaves no partial document behind.
            If Not FontExists("Code39AzaleaRegular2") Then
                MsgBox("Unable to print barcode: Barcode font Code39AzaleaRegular2 not installed.", vbExclamation + vbOKOnly, "Checking")
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            lLabelTemplateTemplateNo = 0

            ' GLABELFORMAT "Inbound Label" selects one form and every other value selects the
            ' alternate label. The same test, repeated below, sets the matching document title.
            If GLABELFORMAT = "Inbound Label" Then
                sqlMainStr = "xDoc_GetFormIDbyName 'INBNDLABEL'"
            Else
                sqlMainStr = "xDoc_GetFormIDbyName 'EDOCKALTLB'"
            End If
            cn.Open()

            ' As in PrintScaleTicket, a form ID the procedure does not return arrives here as 0.
            lLabelTemplateTemplateNo = New SqlCommand(sqlMainStr, cn).ExecuteScalar()
            cn.Close()

            If lLabelTemplateTemplateNo = 0 Then
                MsgBox("Unable to find Label template." + vbCrLf + vbCrLf + "Please contact valneFen.", vbExclamation + vbOKOnly, "Error")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If


            If GLABELFORMAT = "Inbound Label" Then
                sDocTypeNm = "Label"
                sLabel = "Label"
            Else
                sDocTypeNm = "EDOCK ALT LABEL"
                sLabel = "EDOCK ALT LABEL"
            End If


            ' f.ID is used as SourceID, LotNo and BuySellNo, so a blank ID is rejected before any
            ' database write.
            LastSel = f.ID

            id = False
            If Trim(LastSel) = "" Then
                MsgBox("Ticket must be saved to print label.", vbExclamation + vbOKOnly, "Checking")
                Exit Sub
            End If


            Dim v As New frmDocumentViewer
            Dim c As New C1PrintDocument
            ' DateStr starts as the current date-time text. It is replaced by the form's receive
            ' date, formatted through CnvIntlDate, once a qualifying item is found.
            Dim DateStr As String = Now

            Dim NetUOM As String = GSCALEWTUOM
            Dim Grade As String = ""
            Dim Clr As String = ""
            Dim TareWt As String = "0"
            Dim Gross As String = "0"
            Dim Net As String = "0"
            Dim TagNo As String = ""
            Dim Melt As String = ""
            Dim Notes As String = ""
            Dim TheForm As String = ""
            Dim SerialNo As String = ""
            Dim RollNo As String = ""
            Dim PaperType As String = ""
            Dim Ticket As String

            Dim Supplier As String = f.txtSupplier.Text.Trim
            Dim BOL As String = f.txtBOL.Text.Trim
            Dim PONo As String = f.PONo
            Dim Location As String = Trim(f.lblWarehouse.Text)

            ' Each item's Tag holds tab-separated fields read by position with GetField. Field 1
            ' is the ticket, 3 the grade ID, 9 the gross weight and 12 the tare. Fields 27 to 35
            ' hold caliper, diameter, roll width, core size and length, each size followed by its
            ' unit.
            For Each item In f.lvwItems.Items

                Ticket = PublicFunctions.GetField(item.Tag, 1, vbTab)

                ' "*WASTE" is matched exactly and "(WASTE)" in any letter case; such rows, and
                ' rows with a blank ticket, are skipped.
                If Ticket = "*WASTE" Or UCase(Ticket) = "(WASTE)" Then Continue For

                If Trim(Ticket) = "" Then
                    Continue For
                End If

                If Ticket <> "*WASTE" And UCase(Ticket) <> "(WASTE)" Then

                    sHold = item.Tag

                    DateStr = CnvIntlDate(f.txtReceiveDt.Value, 4, False)

                    ' An item with a blank weight unit falls back to GSCALEWTUOM.
                    NetUOM = PublicFunctions.GetField(sHold, 10, vbTab)
                    If Trim(NetUOM) = "" Then NetUOM = GSCALEWTUOM

                    Grade = GetGradeName(PublicFunctions.GetField(sHold, 3, vbTab))
                    GradeID = PublicFunctions.GetField(sHold, 3, vbTab)

                    Clr = PublicFunctions.GetField(sHold, 4, vbTab)
                    TareWt = PublicFunctions.GetField(sHold, 12, vbTab)
                    ' Gross is formatted by the scale unit. KG rounds to whole numbers (1234.6
                    ' gives "1235"), MT keeps three decimals (1.23456 gives "1.235"), and any
                    ' other unit rounds to whole numbers with grouping (12345 gives "12,345").
                    If GSCALEWTUOM = "KG" Then
                        Gross = Format(CnvStgNum(PublicFunctions.GetField(sHold, 9, vbTab)), "##0")
                    ElseIf GSCALEWTUOM = "MT" Then
                        Gross = Format(CnvStgNum(PublicFunctions.GetField(sHold, 9, vbTab)), "##0.000")
                    Else
                        Gross = Format(CnvStgNum(PublicFunctions.GetField(sHold, 9, vbTab)), "#,##0")
                    End If

                    ' NetWt comes from the already formatted Gross string, not the raw field, so
                    ' the rounding above carries into the two-decimal kilogram value.
                    NetWt = Format(CnvToUom(CnvStgNum(Gross), GSCALEWTUOM, "KG"), "##0.00")

                    Net = CnvStgNum(TareWt) + CnvStgNum(Gross)

                    TagNo = PublicFunctions.GetField(sHold, 14, vbTab)
                    Melt = PublicFunctions.GetField(sHold, 17, vbTab)
                    Notes = PublicFunctions.GetField(sHold, 11, vbTab)
                    TheForm = Trim(PublicFunctions.GetField(sHold, 16, vbTab))
                    SerialNo = Trim(PublicFunctions.GetField(Trim(sHold), 18, vbTab))
                    RollNo = ""
                    PaperType = Trim(PublicFunctions.GetField(sHold, 15, vbTab))
                    RW = Trim(PublicFunctions.GetField(Trim(sHold), 30, vbTab))
                    RWUOM = Trim(PublicFunctions.GetField(Trim(sHold), 31, vbTab))
                    CoreSize = Trim(PublicFunctions.GetField(Trim(sHold), 32, vbTab))
                    CoreSizeUOM = Trim(PublicFunctions.GetField(Trim(sHold), 33, vbTab))
                    LinearLen = Trim(PublicFunctions.GetField(Trim(sHold), 34, vbTab))
                    txtLengthUOM = Trim(PublicFunctions.GetField(Trim(sHold), 35, vbTab))

                    Dia = Trim(PublicFunctions.GetField(Trim(sHold), 28, vbTab))
                    DiaUOM = Trim(PublicFunctions.GetField(Trim(sHold), 29, vbTab))
                    Caliper = Trim(PublicFunctions.GetField(Trim(sHold), 27, vbTab))
                    ' CDbl throws on an empty or non-numeric width or diameter, which ends the
                    ' method in the Exception handler before any document is saved.
                    RW_CM = CnvToLengthUOM(CDbl(RW), RWUOM, "CM")
                    DIA_CM = CnvToLengthUOM(CDbl(Dia), DiaUOM, "CM")
                    ' Only the first qualifying item is used, and later items have no effect on
                    ' the label.
                    Exit For

                End If

            Next



            ' ******************   xDoc_SaveDocument

            Dim lNewDocID As Long

            Dim p As SqlParameter


            ' xDoc_SaveDocument creates the document row the report will read. Its new ID comes
            ' back through the @DocID output parameter, and a value of 0 is treated as failure
            ' below.
            cmd = New SqlCommand
            With cmd
                .CommandText = "xDoc_SaveDocument"
                .Connection = cn
                .CommandType = CommandType.StoredProcedure

                .Parameters.AddWithValue("@DocFormID", lLabelTemplateTemplateNo)
                .Parameters.AddWithValue("@SourceID", LastSel)
                .Parameters.AddWithValue("@DocTitle", sLabel)
                .Parameters.AddWithValue("@CreatedDt", Now)
                .Parameters.AddWithValue("@CreatedBy", "DALVODOR")
                .Parameters.AddWithValue("@ModifiedDt", Now)
                .Parameters.AddWithValue("@ModifiedBy", "DALVODOR")
                p = New SqlParameter("@DocID", SqlDbType.Int, 5)
                p.Direction = ParameterDirection.Output
                .Parameters.Add(p)

                cn.Open()

                .ExecuteNonQuery()

                lNewDocID = CnvNum(p.Value)

            End With
            cmd = Nothing

            cn.Close()
            If lNewDocID = 0 Then
                MsgBox("Unable to save label data." + vbCrLf + vbCrLf + "Please contact valneFen.", vbExclamation + vbOKOnly, "Error")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            '**** q_WksLabelInfoEdock
            Dim rs As SqlDataReader

            cmd = New SqlCommand

            With cmd
                ' This call reads the Hold and AddrType values for the ticket, and only the first
                ' returned row is used.
                .CommandText = "q_WksLabelInfoEdock"
                .Connection = cn
                .CommandType = CommandType.StoredProcedure

                .Parameters.AddWithValue("@BuysellNo", LastSel)
            End With

            cn.Open()
            rs = cmd.ExecuteReader

            If rs.Read Then
                sHoldFlag = rs("Hold")
                sAddrType = CnvText(rs("AddrType"))

                ' Hold arrives as a Boolean whose string form is "True" or "False". "False"
                ' becomes "0" and any other value becomes "1".
                If sHoldFlag = "False" Then
                    sHoldFlag = "0"
                Else
                    sHoldFlag = "1"
                End If

            End If

            rs.Close()
            cmd = Nothing
            cn.Close()

            ' The time uses a 24-hour clock with hours and minutes, for example "14:05".
            Dim sTime As String = Date.Now.ToString("HH:mm")

            ' ***************** xDoc_SaveLabelDocValues  **************
            cmd = New SqlCommand

            With cmd
                ' All label fields are stored against the new document ID, and the report's record
                ' source later reads them back by that same ID.
                .CommandText = "xDoc_SaveLabelDocValues"
                .Connection = cn
                .CommandType = CommandType.StoredProcedure

                .Parameters.AddWithValue("@DocID", CStr(lNewDocID))
                .Parameters.AddWithValue("@Class", TagNo)
                .Parameters.AddWithValue("@Color", Melt)
                .Parameters.AddWithValue("@Comments", Notes)
                .Parameters.AddWithValue("@Form", TheForm)
                .Parameters.AddWithValue("@Grade", Grade)
                .Parameters.AddWithValue("@Gross", PublicFunctions.SQLNumMask(Net, False))
                .Parameters.AddWithValue("@LotNo", f.ID)
                .Parameters.AddWithValue("@Melt", SerialNo)
                .Parameters.AddWithValue("@Net", Gross)
                .Parameters.AddWithValue("@Received", DateStr)
                .Parameters.AddWithValue("@Serial", RollNo)
                .Parameters.AddWithValue("@Tare", PublicFunctions.SQLNumMask(TareWt, False))
                .Parameters.AddWithValue("@Type", PaperType)
                .Parameters.AddWithValue("@WarehouseNm", Location)
                .Parameters.AddWithValue("@Dept", GDEFDEPT)
                .Parameters.AddWithValue("@RollNo", RollNo)
                .Parameters.AddWithValue("@BasisWt", BasisWt)
                .Parameters.AddWithValue("@CoreSize", CoreSize)
                .Parameters.AddWithValue("@RollWidth", RW)
                .Parameters.AddWithValue("@Diameter", Dia)
                .Parameters.AddWithValue("@PONo", PONo)
                .Parameters.AddWithValue("@Specs", "")
                .Parameters.AddWithValue("@128LotNo", Fix_Barcode(code128(f.ID)))
                .Parameters.AddWithValue("@Caliper", Caliper)
                .Parameters.AddWithValue("@BuySellNo", LastSel)

                .Parameters.AddWithValue("@DiameterUOM", DiaUOM)
                .Parameters.AddWithValue("@RollWdUOM", RWUOM)
                .Parameters.AddWithValue("@LinearLen", LinearLen)
                .Parameters.AddWithValue("@LengthUOM", txtLengthUOM)
                .Parameters.AddWithValue("@CoreSizeUOM", CoreSizeUOM)
                .Parameters.AddWithValue("@InvoiceDesc", Grade)
                .Parameters.AddWithValue("@WHLoc", "")
                .Parameters.AddWithValue("@Units", 0)
                .Parameters.AddWithValue("@SHEETSIZE", "")
                .Parameters.AddWithValue("@SHEETSIZEUOM", "")
                .Parameters.AddWithValue("@UserID", GUSERID)
                .Parameters.AddWithValue("@UserName", GUSERNM)
                .Parameters.AddWithValue("@Supplier", Supplier)
                .Parameters.AddWithValue("@BOL", BOL)
                .Parameters.AddWithValue("@AvgBaleWt", 0)
                .Parameters.AddWithValue("@Hold", sHoldFlag)
                .Parameters.AddWithValue("@AddrType", sAddrType)
                .Parameters.AddWithValue("@Time", sTime)
                .Parameters.AddWithValue("@VendorID", f.SupplierID)

                .Parameters.AddWithValue("@NetWt_KG", NetWt)
                .Parameters.AddWithValue("@RW_CM", RW_CM)
                .Parameters.AddWithValue("@DIA_CM", DIA_CM)
                .Parameters.AddWithValue("@GradeID", GradeID)

                cn.Open()
                .ExecuteNonQuery()
            End With

            cmd = Nothing
            cn.Close()

            'FOR THE REPORT
            Dim sLabelFile As String = Path.GetTempPath & lLabelTemplateTemplateNo & "Label.xml"

            ' This uses the same temp-file approach as the scale ticket with a "Label.xml" suffix,
            ' so template 42 gives "42Label.xml".
            If Dir(sLabelFile) <> "" Then Kill(sLabelFile)

            If Dir(sLabelFile) = "" Then

                dAdap = New SqlDataAdapter("select * from xDocForm where DocFormID='" & lLabelTemplateTemplateNo & "'", cn)
                cBuilder = New SqlCommandBuilder(dAdap)
                dataSet = New DataSet
                cn.Open()
                dAdap.Fill(dataSet, "Documents")

                If dataSet.Tables("Documents").Rows.Count > 0 Then
                    dRow = dataSet.Tables("Documents").Rows(0)
                    Bytes = dRow("XMLTemplate")
                    tmpSizeVar = Bytes.Length
                    SFile = New FileStream(sLabelFile, FileMode.OpenOrCreate, FileAccess.Write)
                    SFile.Write(Bytes, 0, tmpSizeVar)
                    SFile.Close()

                    SFile = Nothing
                    cBuilder = Nothing
                    dataSet = Nothing
                    dAdap = Nothing
                Else
                    MsgBox("No template was returned from the database.")
                End If
                cn.Close()
            End If


            cn.Open()
            cmd = New SqlCommand("xDoc_GetReportName " & lLabelTemplateTemplateNo, cn)

            Dim sReportName As String = cmd.ExecuteScalar
            cn.Close()

            Dim newReport As New C1.C1Report.C1Report

            newReport.Load(sLabelFile, sReportName)

            Dim ConnString As String
            ConnString = SetRptConnection(cn.ConnectionString)
            newReport.DataSource.ConnectionString = ConnString

            ' The report reads only the values saved under lNewDocID, so it must render before
            ' that document is deleted further down.
            newReport.DataSource.RecordSource = "xDoc_GetDocValues(" & lNewDocID & ")"

            ' Render builds the pages in memory, and GetPageImages then returns them as the
            ' metafiles collected into Labels.
            newReport.Render()

            ' The report's paper size is kept so the new print document can lay out the copied
            ' images on the same paper kind.
            Dim oCurPaperSize As PaperKind = newReport.Layout.PaperSize


            For Each i In newReport.GetPageImages
                LabelCount += 1
                ReDim Preserve Labels(LabelCount)
                Labels(LabelCount) = i

            Next

            Kill(sLabelFile)


            ' The pages are already captured as images, so the temporary document and its values
            ' can be deleted here.
            sqlMainStr = "xDoc_DeleteDoc " & lNewDocID

            cn.Open()

            nRes = New SqlCommand(sqlMainStr, cn).ExecuteNonQuery

            cn.Close()

            Dim C1Rend1 As C1.C1Preview.RenderImage

            ' Each page image becomes one RenderImage, added in order, so page order in the
            ' preview matches the report.
            For i As Integer = 0 To Labels.Length - 1
                C1Rend1 = New C1.C1Preview.RenderImage(Labels(i))
                c.Body.Children.Add(C1Rend1)
            Next

            ' The margins are set to zero so each image starts at the page edge, just as on the
            ' report page it was taken from.
            c.PageLayout.PageSettings.TopMargin = 0
            c.PageLayout.PageSettings.LeftMargin = 0
            c.PageLayout.PageSettings.RightMargin = 0
            c.PageLayout.PageSettings.BottomMargin = 0

            c.PageLayout.PageSettings.PaperKind = oCurPaperSize
            v.C1PrintPreviewControl1.Document = c
            v.C1PrintPreviewControl1.NavigationPanelVisible = False
            v.C1PrintPreviewControl1.PreviewPane.ZoomMode = ZoomModeEnum.ActualSize
            v.C1PrintPreviewControl1.PreviewPane.ShowRulers = ShowRulersFlags.Neither
            v.C1PrintPreviewControl1.Refresh()

            ' The label is shown for preview, or it is printed to GRPRINTER with GLABELCOPIES
            ' copies and the viewer is disposed.
            If GPRINTDIRECTTOPRINTER = False Then
                v.Show()
            Else
                Dim pset As New PrinterSettings
                Dim pdoc As New C1PrintManager


                pset.PrinterName = GRPRINTER
                pset.Copies = GLABELCOPIES

                pdoc.Document = v.C1PrintPreviewControl1.Document
                pdoc.Print(pset)
                v.Dispose()
                v = Nothing
            End If

            ' Save runs only after the label has been shown or printed; any earlier exit or
            ' exception skips it.
            Save(f)


            Cursor.Current = Cursors.Default

        Catch ex As OverflowException
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintMasterLabel", ex.Message, 1, ex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("Receiving", "PrintMasterLabel", ex.Message, 1, ex)
        End Try

    End Sub

End Module
