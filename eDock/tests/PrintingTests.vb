Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Printing against the stand-ins (schema/20_printing.sql): shipping ticket 2001 (two lots picked,
' gross 34,390, net 2,390) and receiving ticket 2002 (lots L20-0011 OCC and L20-0012 MIX, net 2,150);
' the check label uses bale 16003. Every print here goes to the preview (frmDocumentViewer,
' shown modeless and closed again) or only to the attached PDF; the PDFs a print attaches are read
' back from the database and removed in a Finally.
Public Class PrintingTests

    Private Function Rows(sql As String, ParamArray nameValues() As Object) As DataTable
        Dim t As New DataTable
        Using c As New SqlConnection(Declarations.cn.ConnectionString)
            Dim cmd As New SqlCommand(sql, c)
            For k = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(k)), nameValues(k + 1))
            Next
            c.Open()
            t.Load(cmd.ExecuteReader())
        End Using
        Return t
    End Function

    ' The text a PDF written by the report stand-in shows: its "(...) Tj" strings, one a line.
    Private Function PdfText(bytes As Byte()) As String
        Dim s As String = Text.Encoding.GetEncoding(28591).GetString(bytes)
        Return String.Join(vbLf, Regex.Matches(s, "\(((?:\\.|[^\\)])*)\) Tj").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Function

    ' The PDF attached to a ticket under a document name, un-gzipped as the code stores it.
    Private Function AttachedPdf(wksNo As String, docName As String) As Byte()
        Dim table As String = If(GUSEIMAGEDATABASE, "valneFen_Documents.DocumentImage", "DocumentImage")
        Dim t As DataTable = Rows("SELECT d.Blob_Image, d.Blob_Size, d.IsCompressed FROM " & table & " d JOIN WksDocument w ON w.RefFile = d.DocID " &
                                  "AND w.BuySellNo = d.RefID WHERE d.RefID = @RefID AND d.DocName = @DocName", "@RefID", wksNo, "@DocName", docName)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("1", t.Rows(0)("IsCompressed").ToString)
        ' Read back as the code reads an attached document (General.BlobToFile).
        Dim file As String = Path.Combine(Path.GetTempPath(), "edock-print-attached.pdf")
        General.BlobToFile(CType(t.Rows(0)("Blob_Image"), Byte()), CInt(t.Rows(0)("Blob_Size")), file)
        Dim pdf As Byte() = IO.File.ReadAllBytes(file)
        IO.File.Delete(file)
        Assert.Equal(CInt(t.Rows(0)("Blob_Size")), pdf.Length)
        Return pdf
    End Function

    ' The preview the last print opened: its report rendered to PDF text; the window is closed.
    Private Function PreviewText() As String
        Dim v As frmDocumentViewer = System.Windows.Forms.Application.OpenForms.OfType(Of frmDocumentViewer).LastOrDefault()
        Assert.NotNull(v)
        Dim file As String = Path.Combine(Path.GetTempPath(), "edock-print-preview.pdf")
        v.C1Report1.RenderToFile(file, C1.C1Report.FileFormatEnum.PDF)
        v.Close() : v.Dispose()
        Dim text As String = PdfText(IO.File.ReadAllBytes(file))
        IO.File.Delete(file)
        Return text
    End Function

    Private Sub CloseViewers()
        For Each v In System.Windows.Forms.Application.OpenForms.OfType(Of frmDocumentViewer).ToList()
            v.Close() : v.Dispose()
        Next
    End Sub

    ' The shipping ticket (file only), BOL, packing list and pick list of ticket 2001; the
    ' PDFs attached to it are the ones written, and the text shows the ticket, its weights and grades.
    <Fact>
    Public Sub ShippingTicketBolPackingListAndPickListPrintFromTheTicket()
        Dim f As frmMain = Nothing
        Dim direct As Boolean = GPRINTDIRECTTOPRINTER, potential As Boolean = GISPOTENTIAL
        Try
            f = TestSession.LoggedOnMain()
            GPRINTDIRECTTOPRINTER = False

            Receiving.PrintScaleTicket("2001", "Shipping", False, True)
            Dim pdf As Byte() = AttachedPdf("2001", "Shipping Ticket")
            Assert.Equal(File.ReadAllBytes(Path.GetTempPath() & "ShippingTicket2001.pdf"), pdf)
            Dim text As String = PdfText(pdf)
            Assert.Contains("SCALE TICKET", text)
            Assert.Contains("2001", text)
            Assert.Contains("34,390", text)
            Assert.Contains("2,390", text)
            Assert.Contains("Old Newsprint", text)
            Assert.Contains("Demo Carrier", text)
            Assert.Contains("SEAL20", text)
            Assert.Empty(System.Windows.Forms.Application.OpenForms.OfType(Of frmDocumentViewer)) ' file only: no preview

            ' Printed again, the attachment is replaced, not added.
            Receiving.PrintScaleTicket("2001", "Shipping", False, True)
            AttachedPdf("2001", "Shipping Ticket")

            Shipping.PrintBOL("2001", False)
            text = PdfText(AttachedPdf("2001", "BOL"))
            Assert.Contains("BOL20-001", text)
            Assert.Contains("2,390", text)
            Assert.Contains("ONP", text)
            Assert.Contains("1 Dock Road Springfield IL 62701", text)
            Assert.Contains("BILL OF LADING", PreviewText())

            Shipping.PrintPackingList("2001", False)
            text = PdfText(AttachedPdf("2001", "PACKINGLIST"))
            Assert.Contains("L20-0002", text)
            Assert.Contains("OCC", text)
            Assert.Contains("2,390", text) ' the lines' total
            PreviewText()

            GISPOTENTIAL = False
            Shipping.PrintWHLoadList("2001", False)
            text = PreviewText()
            Assert.Contains("L20-0001", text)
            Assert.Contains("E1", text)
            Assert.DoesNotContain("L20-0003", text)
            GISPOTENTIAL = True
            Shipping.PrintWHLoadList("2001", False)
            text = PreviewText()
            Assert.Contains("L20-0003", text) ' reserved for the order, not yet picked
            Assert.Contains("Reserved", text)
        Finally
            GPRINTDIRECTTOPRINTER = direct : GISPOTENTIAL = potential
            CloseViewers()
            For Each d In {"Shipping Ticket", "BOL", "PACKINGLIST"}
                General.DeleteDocument("2001", d, "")
            Next
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' The receiving scale ticket of 2002 in both formats and its breakdown sheet with
    ' the weights the screen shows; a plant receiving ticket.
    <Fact>
    Public Sub ReceivingTicketsAndBreakdownSheetPrintFromTheTicket()
        Dim f As frmMain = Nothing
        Dim direct As Boolean = GPRINTDIRECTTOPRINTER, format As String = GPRINTFORMAT
        Try
            f = TestSession.LoggedOnMain()
            GPRINTDIRECTTOPRINTER = False

            GPRINTFORMAT = "Ticket"
            Receiving.PrintScaleTicket("2002", "Receiving", False, True)
            Dim text As String = PdfText(AttachedPdf("2002", "Receiving Ticket"))
            Assert.Contains("2002", text)
            Assert.Contains("2,150", text)
            Assert.Contains("Mixed Paper", text)
            Assert.Contains("Demo Supplier", text)

            GPRINTFORMAT = "Receipt"
            Receiving.PrintScaleTicket("2002", "Receiving", False, False)
            text = PdfText(AttachedPdf("2002", "Receiving Ticket"))
            Assert.Contains("2,150", text)
            Assert.Contains("MIX", text)
            Assert.Contains("L20-0011", PreviewText())

            ' Plant ticket 1400 (worksheet PR1400), previewed.
            GPRINTFORMAT = "Ticket"
            PlantReceiving.PrintScaleTicket("PR1400", "Receiving", False)
            text = PdfText(AttachedPdf("PR1400", "Receiving Ticket"))
            Assert.Contains("1400", text)
            Assert.Contains("30,000", text)
            Assert.Contains("Old Newsprint", text)
            Assert.Contains("Plant Supplier 14", PreviewText())
            ' Printed again, the plant ticket keeps one attached PDF.
            PlantReceiving.PrintScaleTicket("PR1400", "Receiving", False)
            PreviewText()
            Assert.Equal(1, Rows("SELECT DocID FROM " & If(GUSEIMAGEDATABASE, "valneFen_Documents.DocumentImage", "DocumentImage") &
                                 " WHERE RefID = 'PR1400' AND DocName = 'Receiving Ticket'").Rows.Count)

            f.ID = "2002"
            f.txtGross.Text = "30150" : f.txtTare.Text = "28000" : f.txtNet.Text = "2150"
            Receiving.PrintBreakDown(f)
            text = PdfText(AttachedPdf("2002", "Receiving BreakdownSheet"))
            Assert.Contains("BREAKDOWN SHEET", text)
            Assert.Contains("2,150", text)
            Assert.Contains("L20-0012", text)
            Assert.Contains("*2002*", text)
            PreviewText()
        Finally
            GPRINTDIRECTTOPRINTER = direct : GPRINTFORMAT = format
            CloseViewers()
            General.DeleteDocument("2002", "Receiving Ticket", "")
            General.DeleteDocument("2002", "Receiving BreakdownSheet", "")
            General.DeleteDocument("PR1400", "Receiving Ticket", "")
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' The check label of item 16003 saves its values as a document, the label reads them
    ' through xDoc_GetDocValues, and the document is deleted after; the labels of a receipt's lots
    ' with each lot's gross and tare.
    <Fact>
    Public Sub CheckLabelSavesItsValuesReadsThemAndDeletesThem()
        Dim f As frmMain = Nothing
        Dim oldTab As String = GetSetting("eDock", "Settings", "CheckTab", CStr(False))
        Dim direct As Boolean = GPRINTDIRECTTOPRINTER, format As String = GLABELFORMAT
        Dim seed As DataRow = Nothing
        Try
            SaveSetting("eDock", "Settings", "CheckTab", CStr(True))
            f = TestSession.LoggedOnMain()
            seed = Rows("SELECT * FROM Inventory WHERE LotNo = '16003'").Rows(0)
            Dim docsBefore As Integer = CInt(Rows("SELECT IFNULL(MAX(DocID), 0) AS n FROM xDocument").Rows(0)(0))
            Assert.True(PublicFunctions.FontExists("Code39AzaleaRegular2"))
            GPRINTDIRECTTOPRINTER = False
            f.txtChkRollNo.Text = "R16-0003"
            Check.Search(f)
            Assert.Equal("16003", f.txtChkItemId.Text)

            For Each fmt In {"Inbound Label", "Alternate"}
                GLABELFORMAT = fmt
                Check.PrintLabel(f, False)
                Dim v As frmDocumentViewer = System.Windows.Forms.Application.OpenForms.OfType(Of frmDocumentViewer).Last()
                Dim source As String = v.C1Report1.DataSource.RecordSource
                Dim m As Match = Regex.Match(source, "^xDoc_GetDocValues\((\d+)\)$")
                Assert.True(m.Success, source)
                Assert.True(CInt(m.Groups(1).Value) > docsBefore)
                Dim text As String = PreviewText()
                Assert.Contains("16003", text)
                Assert.Contains("*16003*", text) ' the barcode field
                Assert.Contains("Old Corrugated Containers", text)
                Assert.Contains("Main Warehouse", text)
                ' Deleted after printing: the values and the document.
                Assert.Equal(0, Rows("SELECT DocID FROM xDocLabelValues WHERE DocID = @d", "@d", CInt(m.Groups(1).Value)).Rows.Count)
                Assert.Equal(0, Rows("SELECT DocID FROM xDocument WHERE DocID = @d", "@d", CInt(m.Groups(1).Value)).Rows.Count)
            Next

            ' LABELS: one label a lot of receipt 2002, lot number as text and between '*'.
            f.ID = "2002"
            For Each lot In {"L20-0011", "L20-0012"}
                f.lvwItems.Items.Add(New Telerik.WinControls.UI.ListViewDataItem(lot) With {.Tag = lot & vbTab & "2002"})
            Next
            Assert.NotEqual(13, f.cmdSave.ImageIndex) ' saved: no save before the labels
            GLABELFORMAT = "Inbound Label"
            Receiving.PrintLabels(f, False)
            Dim labels As String = PreviewText()
            Assert.Contains("*L20-0011*", labels)
            Assert.Contains("*L20-0012*", labels)
            Assert.Contains("Mixed Paper", labels)
            Assert.Contains("Demo Supplier", labels)
            Assert.Contains("1,305", labels.Split(vbLf)) ' L20-0011's own gross and tare
            Assert.Contains("45", labels.Split(vbLf))
        Finally
            GPRINTDIRECTTOPRINTER = direct : GLABELFORMAT = format
            CloseViewers()
            If seed IsNot Nothing Then
                Dim sets As New List(Of String), args As New List(Of Object)
                For Each col As DataColumn In seed.Table.Columns
                    sets.Add("[" & col.ColumnName & "] = @v" & col.Ordinal)
                    args.Add("@v" & col.Ordinal) : args.Add(seed(col))
                Next
                Rows("UPDATE Inventory SET " & String.Join(", ", sets) & " WHERE LotNo = '16003'", args.ToArray())
            End If
            SaveSetting("eDock", "Settings", "CheckTab", oldTab)
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' The rules the prints rest on: every form name the code asks for has a template whose report
    ' loads; a name with none gives the 0 the code reports as "Unable to find ... template"; labels for
    ' a receipt with no items: PrintLabels stops before any document, and the label source has no rows.
    <Fact>
    Public Sub FormNamesTemplatesAndLabelsOfATicketWithoutItems()
        Dim f As frmMain = Nothing
        Try
            f = TestSession.LoggedOnMain()
            Declarations.cn.Open()
            Try
                For Each form In {"INBNDLABEL", "EDOCKALTLB", "EDOCKRCTK", "EDOCKRCTKR", "EDOCKPACK", "EDOCKBOLSH", "EDOCKWHLL"}
                    Dim id As Long = New SqlCommand("xDoc_GetFormIDbyName '" & form & "'", Declarations.cn).ExecuteScalar
                    Assert.NotEqual(0L, id)
                    Dim name As String = New SqlCommand("xDoc_GetReportName " & id, Declarations.cn).ExecuteScalar
                    Dim file As String = Path.Combine(Path.GetTempPath(), "edock-print-" & form & ".xml")
                    IO.File.WriteAllBytes(file, CType(Rows("select * from xDocForm where DocFormID=@id", "@id", id).Rows(0)("XMLTemplate"), Byte()))
                    Using r As New C1.C1Report.C1Report
                        r.Load(file, name)
                    End Using
                    IO.File.Delete(file)
                Next
                Dim none As Long = New SqlCommand("xDoc_GetFormIDbyName 'NOSUCHFORM'", Declarations.cn).ExecuteScalar
                Assert.Equal(0L, none)
            Finally
                Declarations.cn.Close()
            End Try
            Assert.Equal(1, Rows("select * from xDocMaster where FormID='ERCVBRKDN'").Rows.Count)

            Dim docsBefore As Object = Rows("SELECT IFNULL(MAX(DocID), 0) FROM xDocument").Rows(0)(0)
            f.ID = "1300"
            Assert.Equal(0, f.lvwItems.Items.Count)
            Receiving.PrintLabels(f, False)
            Assert.Empty(System.Windows.Forms.Application.OpenForms.OfType(Of frmDocumentViewer))
            Assert.Equal(docsBefore, Rows("SELECT IFNULL(MAX(DocID), 0) FROM xDocument").Rows(0)(0))
            Assert.Equal(0, Rows("EXEC q_eDock_GetMultiLabelReport @id, 'Main Warehouse', '01', 'admin', 'Dock Admin'", "@id", "1300").Rows.Count)
            Assert.Equal(2, Rows("EXEC q_eDock_GetMultiLabelReport @id, 'Main Warehouse', '01', 'admin', 'Dock Admin'", "@id", "2002").Rows.Count)
        Finally
            CloseViewers()
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub
End Class
