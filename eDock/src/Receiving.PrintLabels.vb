' Prints receiving labels for the receipt open on the main form. It first checks that there are
' items, that the barcode font is installed and that every item has a lot. It then finds the label
' template document for the configured label format and writes the template bytes from xDocForm to
' a temporary XML file. That file is loaded into the viewer's C1Report, which is bound to a
' multi-label query built from the receipt ID and global warehouse and user values. The module
' connection cn is opened and closed around each database call, so it must be closed on entry. The
' result is either shown in a preview or sent straight to the configured printer.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports Telerik.WinControls.UI

Partial Module Receiving

#Region "Labels/Merge labels"
    ''' <summary>
    ''' Setting bSkipPreview to True forces direct printing whatever the global preview setting is.
    ''' </summary>
    Public Sub PrintLabels(ByVal f As frmMain, Optional ByVal bSkipPreview As Boolean = False)

        Dim bExists As Boolean
        Dim frm As frmDocumentViewer
        Dim da As SqlDataAdapter
        Dim lot As String
        Dim rpt As C1.C1Report.C1Report
        Dim prtDoc As C1PrintDocument
        Dim pg As Integer
        Dim md() As Metafile
        Dim LA As System.Drawing.Printing.PaperKind
        Dim cm As SqlCommand
        Dim DocID As Long
        Dim sFormIdSql As String
        Dim FORMNM As String
        Dim DOTYPE As String
        Dim RCPTID As String
        Dim CUSTRCPT As String

        Try
            bExists = False
            rpt = New C1.C1Report.C1Report
            pg = -1
            ReDim md(0)

            ' With no items there is nothing to label, so the method returns without any message.
            If f.lvwItems.Items.Count < 1 Then Return
            If f.cmdSave.ImageIndex = 13 Then Save(f)

            ' The check runs before any database work, so a missing font stops the method without
            ' touching cn.
            If Not PublicFunctions.FontExists("Code39AzaleaRegular2") Then
                MsgBox("Unable to print barcode: Barcode font Code39AzaleaRegular2 not installed.", _
                       MsgBoxStyle.Exclamation, "Checking")
                Return
            End If

            Cursor.Current = Cursors.WaitCursor

            '------------------------------------------ Label Report ------------------------------------------
            'Get Label Document ID
            DocID = 0

            ' Only the exact value "Inbound Label" selects the inbound template; every other
            ' GLABELFORMAT value falls back to the alternate form code.
            If GLABELFORMAT = "Inbound Label" Then
                sFormIdSql = "xDoc_GetFormIDbyName 'INBNDLABEL'"
            Else
                sFormIdSql = "xDoc_GetFormIDbyName 'EDOCKALTLB'"
            End If
            cn.Open()
            ' ExecuteScalar returns Nothing when there are no rows, and that converts to 0 here,
            ' so a missing form is caught by the check below.
            DocID = New SqlCommand(sFormIdSql, cn).ExecuteScalar()
            cn.Close()
            If DocID = 0 Then
                MsgBox("Unable to find Label template." & vbCrLf & vbCrLf & _
                       "Please contact valneFen.", MsgBoxStyle.Exclamation, "Error")
                Cursor.Current = Cursors.Default
                Return
            End If

            If GLABELFORMAT = "Inbound Label" Then
                FORMNM = "Label"
                DOTYPE = "Label"
            Else
                FORMNM = "EDOCK ALT LABEL"
                DOTYPE = "EDOCK ALT LABEL"
            End If

            'Create Preview Window
            RCPTID = f.ID
            CUSTRCPT = ""
            bExists = False
            frm = New frmDocumentViewer
            prtDoc = New C1PrintDocument

            ' Each item's Tag is read through GetField with index 1 and a tab delimiter to get the
            ' lot. A waste lot ends the method silently with no printing, and a blank lot ends it
            ' with a message.
            For Each item As ListViewDataItem In f.lvwItems.Items
                lot = PublicFunctions.GetField(item.Tag, 1, ControlChars.Tab)
                If lot = "*WASTE" Or UCase(lot) = "(WASTE)" Then
                    Return
                Else
                    If Trim(lot) = "" Then
                        MsgBox("No lot number.", MsgBoxStyle.Exclamation, "Labels")
                        Return
                    End If
                End If
            Next


            ' The temp file is keyed by DocID, and any stale copy is deleted first. Because of
            ' this, OpenOrCreate below, which does not truncate, never leaves old trailing bytes.
            Dim sTmp As String = Path.GetTempPath() & DocID & "Label.xml"
            If Dir$(sTmp) <> "" Then
                Kill(sTmp)
            End If
            If Dir$(sTmp) = "" Then
                da = New SqlDataAdapter("select * from xDocForm where DocFormID='" & DocID & "'", cn)

                Dim xCmd As New SqlCommandBuilder(da)
                Dim ds As New DataSet

                cn.Open()
                da.Fill(ds, "Documents")
                If ds.Tables("Documents").Rows.Count > 0 Then
                    Dim templateRow As DataRow = ds.Tables("Documents").Rows(0)
                    Dim templateBytes() As Byte = templateRow.Item("XMLTemplate")
                    ' UBound is the last index, not the length, so the write uses FileSz + 1. For
                    ' a 1024-byte template, UBound is 1023 and 1024 bytes are written.
                    Dim FileSz As Long = UBound(templateBytes)

                    Dim fs As New FileStream(sTmp, FileMode.OpenOrCreate, FileAccess.Write)
                    fs.Write(templateBytes, 0, FileSz + 1)
                    fs.Close()
                    fs = Nothing
                    xCmd = Nothing
                    ds = Nothing
                    da = Nothing
                Else
                    ' When no row is returned, the file is not written and execution still goes on
                    ' to the report load below.
                    MsgBox("No template was returned from the database.")
                End If
                cn.Close()
            End If

            'Now get name of report
            cn.Open()
            cm = New SqlCommand("xDoc_GetReportName " & DocID, cn)
            Dim sRptName As String = cm.ExecuteScalar
            cn.Close()

            ' The second argument selects which report definition inside the XML file is loaded.
            frm.C1Report1.Load(sTmp, sRptName)

            ' The report data source gets its own connection string derived from cn's connection
            ' string.
            Dim sGenSQL As String = PublicFunctions.SetRptConnection(cn.ConnectionString)
            frm.C1Report1.DataSource.ConnectionString = sGenSQL

            '------------------------------------------ Label data ------------------------------------------
            frm.C1Report1.DataSource.RecordSource = _
                String.Format("q_eDock_GetMultiLabelReport('{0}','{1}','{2}','{3}','{4}')", _
                              Replace(RCPTID, "'", "''"), Replace(GWAREHOUSENM, "'", "''"), _
                              Replace(GDEFDEPT, "'", "''"), Replace(GUSERID, "'", "''"), _
                              Replace(GUSERNM, "'", "''"))
            frm.C1PrintPreviewControl1.NavigationPanelVisible = False

            ' Zero margins, plus a paper kind copied from the report layout, make the rendered
            ' page match the label size defined in the template.
            frm.C1Report1.C1Document.PageLayout.PageSettings.TopMargin = 0
            frm.C1Report1.C1Document.PageLayout.PageSettings.LeftMargin = 0
            frm.C1Report1.C1Document.PageLayout.PageSettings.RightMargin = 0
            frm.C1Report1.C1Document.PageLayout.PageSettings.BottomMargin = 0
            LA = frm.C1Report1.Layout.PaperSize
            frm.C1Report1.C1Document.PageLayout.PageSettings.PaperKind = LA

            frm.C1PrintPreviewControl1.Document = frm.C1Report1
            frm.C1PrintPreviewControl1.PreviewPane.ZoomMode = ZoomModeEnum.PageWidth
            frm.C1PrintPreviewControl1.PreviewPane.ShowRulers = ShowRulersFlags.None
            frm.C1PrintPreviewControl1.Refresh()
            ' The temp file is removed once the preview has been refreshed from the loaded report.
            Kill(sTmp)

            Dim sndToPrinter As Boolean
            sndToPrinter = False
            If GPRINTDIRECTTOPRINTER Then
                sndToPrinter = True
            End If

            If bSkipPreview Then
                sndToPrinter = True
            End If


            ' The preview form is shown only when neither GPRINTDIRECTTOPRINTER nor bSkipPreview
            ' is set.
            If Not sndToPrinter Then
                frm.Show()
            Else
                ' Printing uses the GRPRINTER name and GLABELCOPIES copies. The viewer form was
                ' never shown, so it is disposed right after printing.
                Dim objPrinterSettings As New PrinterSettings
                Dim objPrintingManager As New C1PrintManager

                objPrinterSettings.PrinterName = GRPRINTER
                objPrinterSettings.Copies = GLABELCOPIES
                objPrintingManager.Document = frm.C1PrintPreviewControl1.Document
                objPrintingManager.Print(objPrinterSettings)
                frm.Dispose()
                frm = Nothing
            End If
            Cursor.Current = Cursors.Default
        Catch ex As OverflowException
            Cursor.Current = Cursors.Default
            General.ErrorHandler("Receiving", "PrintLabels", _
                                 ex.Message, 1, ex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            General.ErrorHandler("Receiving", "PrintLabels", _
                                 ex.Message, 1, ex)
        End Try
    End Sub

#End Region
End Module
