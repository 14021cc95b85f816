' Stands in for ComponentOne's print document and print manager (C1.C1Preview), which can't be
' had here. This is a plain working replacement written from eDock's calls. Every document is
' turned into pages of positioned text (DocPage); one painter draws them to any Graphics
' (preview, printer, metafile) and writes them as PDF text, so all outputs show the same thing.
' libgdiplus (Mono) keeps nothing drawn into a Metafile, so each page image also remembers its
' page, and a C1PrintDocument made of page images draws those pages.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text

Namespace C1.C1Preview

    ''' <summary>Paper and margins; margins are in hundredths of an inch.</summary>
    Public Class C1PageSettings
        Public Property TopMargin As Integer = 50
        Public Property LeftMargin As Integer = 50
        Public Property RightMargin As Integer = 50
        Public Property BottomMargin As Integer = 50
        Public Property PaperKind As PaperKind = PaperKind.Letter
    End Class

    Public Class PageLayout
        Public ReadOnly Property PageSettings As New C1PageSettings
    End Class

    Public Class RenderImage
        Friend ReadOnly Image As Image

        Public Sub New(image As Image)
            Me.Image = image
        End Sub
    End Class

    Public Class RenderObjectCollection
        Inherits Collection(Of RenderImage)
    End Class

    Public Class RenderArea
        Public ReadOnly Property Children As New RenderObjectCollection
    End Class

    ''' <summary>A document of images, one page each; or the page holder of a C1Report.</summary>
    Public Class C1PrintDocument
        Inherits Component

        Public ReadOnly Property PageLayout As New PageLayout
        Public ReadOnly Property Body As New RenderArea
        Friend Report As Global.C1.C1Report.C1Report

        Friend Function GetPages() As List(Of DocPage)
            If Report IsNot Nothing Then Return Report.LayoutPages()
            Dim ps As C1PageSettings = PageLayout.PageSettings
            Dim pages As New List(Of DocPage)
            For Each ri As RenderImage In Body.Children
                ' A page image made by GetPageImages brings back its laid-out page (libgdiplus
                ' records nothing into a Metafile); any other image is drawn at its own size.
                Dim src As DocPage = Nothing
                Dim mf As Metafile = TryCast(ri.Image, Metafile)
                Dim size As SizeF
                If mf IsNot Nothing AndAlso PagePainter.Recorded.TryGetValue(mf, src) Then
                    size = New SizeF(src.Width, src.Height)
                Else
                    Dim dpi As Single = If(ri.Image.HorizontalResolution > 0, ri.Image.HorizontalResolution, 96)
                    size = New SizeF(ri.Image.Width * 100 / dpi, ri.Image.Height * 100 / dpi)
                End If
                Dim paper As SizeF = PagePainter.PaperSizeOf(ps.PaperKind)
                If paper.IsEmpty Then paper = New SizeF(size.Width + ps.LeftMargin + ps.RightMargin, size.Height + ps.TopMargin + ps.BottomMargin)
                If (paper.Width > paper.Height) <> (size.Width > size.Height) Then paper = New SizeF(paper.Height, paper.Width)
                Dim p As New DocPage With {.Width = paper.Width, .Height = paper.Height}
                If src IsNot Nothing Then
                    For Each it As PageItem In src.Items
                        p.Items.Add(it.MovedBy(ps.LeftMargin, ps.TopMargin))
                    Next
                Else
                    p.Items.Add(New PageItem With {.Image = ri.Image, .X = ps.LeftMargin, .Y = ps.TopMargin, .W = size.Width, .H = size.Height})
                End If
                pages.Add(p)
            Next
            Return pages
        End Function
    End Class

    ''' <summary>Prints a C1Report or C1PrintDocument without showing anything.</summary>
    Public Class C1PrintManager
        Inherits Component

        Public Property Document As Object

        Public Sub Print(settings As PrinterSettings)
            Using pd As New PagePrinter(Document)
                pd.PrinterSettings = settings
                pd.PrintController = New StandardPrintController
                pd.Print()
            End Using
        End Sub
    End Class

    ''' <summary>One laid-out page; sizes in hundredths of an inch.</summary>
    Friend Class DocPage
        Public Width As Single
        Public Height As Single
        Public ReadOnly Items As New List(Of PageItem)
    End Class

    ''' <summary>A text (top-left at X, Y; Size in points) or an image (X, Y, W, H).</summary>
    Friend Class PageItem
        Public Text As String
        Public X, Y, W, H As Single
        Public Size As Single = 10
        Public Bold As Boolean
        Public FontName As String
        Public Image As Image

        Public Function MovedBy(dx As Single, dy As Single) As PageItem
            Dim it As PageItem = DirectCast(MemberwiseClone(), PageItem)
            it.X += dx
            it.Y += dy
            Return it
        End Function
    End Class

    ''' <summary>Prints a document's pages through System.Drawing.Printing.</summary>
    Friend Class PagePrinter
        Inherits PrintDocument

        Private ReadOnly Source As Object
        Private Pages As List(Of DocPage)
        Private Index As Integer

        Public Sub New(source As Object)
            Me.Source = source
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            Pages = PagePainter.PagesOf(Source)
            Index = 0
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnQueryPageSettings(e As QueryPageSettingsEventArgs)
            If Index < Pages.Count Then
                Dim p As DocPage = Pages(Index)
                e.PageSettings.Landscape = p.Width > p.Height
                e.PageSettings.PaperSize = New PaperSize("Report", CInt(Math.Min(p.Width, p.Height)), CInt(Math.Max(p.Width, p.Height)))
            End If
            MyBase.OnQueryPageSettings(e)
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            If Index < Pages.Count Then
                ' Hundredths of an inch as points (0.72 each): the same as the printer's default unit,
                ' but Mono's printing places text in points whatever the page unit says.
                e.Graphics.PageUnit = GraphicsUnit.Point
                e.Graphics.ScaleTransform(0.72F, 0.72F)
                ' The printer's Graphics starts at its printable area; page positions start at the paper edge.
                e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY)
                ' A landscape page on a sheet the printer still gives upright (Mono's printing does):
                ' turned a quarter so its top runs down the sheet's right edge.
                If Pages(Index).Width > Pages(Index).Height AndAlso e.PageBounds.Width < e.PageBounds.Height Then
                    e.Graphics.TranslateTransform(e.PageBounds.Width, 0)
                    e.Graphics.RotateTransform(90)
                End If
                PagePainter.Draw(e.Graphics, Pages(Index))
            End If
            Index += 1
            e.HasMorePages = Index < Pages.Count
            MyBase.OnPrintPage(e)
        End Sub
    End Class

    Friend NotInheritable Class PagePainter
        ' The page behind each metafile GetPageImages made.
        Friend Shared ReadOnly Recorded As New ConditionalWeakTable(Of Metafile, DocPage)

        Friend Shared Function PagesOf(document As Object) As List(Of DocPage)
            If TypeOf document Is Global.C1.C1Report.C1Report Then document = DirectCast(document, Global.C1.C1Report.C1Report).C1Document
            If TypeOf document Is C1PrintDocument Then Return DirectCast(document, C1PrintDocument).GetPages()
            Return New List(Of DocPage)
        End Function

        ''' <summary>Portrait size of a paper kind in hundredths of an inch; Empty when unknown.</summary>
        Friend Shared Function PaperSizeOf(kind As PaperKind) As SizeF
            Select Case kind
                Case PaperKind.Letter : Return New SizeF(850, 1100)
                Case PaperKind.Legal : Return New SizeF(850, 1400)
                Case PaperKind.Executive : Return New SizeF(725, 1050)
                Case PaperKind.Tabloid : Return New SizeF(1100, 1700)
                Case PaperKind.A4 : Return New SizeF(827, 1169)
                Case PaperKind.A5 : Return New SizeF(583, 827)
            End Select
            Return SizeF.Empty
        End Function

        ''' <summary>Draws a page; one unit of g must be a hundredth of an inch.</summary>
        Friend Shared Sub Draw(g As Graphics, p As DocPage)
            For Each it As PageItem In p.Items
                If it.Image IsNot Nothing Then
                    g.DrawImage(it.Image, it.X, it.Y, it.W, it.H)
                ElseIf it.Text <> "" Then
                    ' Sized in world units (points to hundredths of an inch), so zoom transforms scale it too.
                    Using f As New Font(If(it.FontName, "Arial"), it.Size * 100 / 72, If(it.Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.World)
                        g.DrawString(it.Text, f, Brushes.Black, it.X, it.Y)
                    End Using
                End If
            Next
        End Sub

        Friend Shared Function ToMetafile(p As DocPage) As Metafile
            Dim mf As Metafile
            Using bmp As New Bitmap(1, 1), g0 As Graphics = Graphics.FromImage(bmp)
                Dim hdc As IntPtr = g0.GetHdc()
                Try
                    mf = New Metafile(hdc, New RectangleF(0, 0, p.Width / 100, p.Height / 100), MetafileFrameUnit.Inch)
                Finally
                    g0.ReleaseHdc(hdc)
                End Try
            End Using
            Using g As Graphics = Graphics.FromImage(mf)
                g.PageUnit = GraphicsUnit.Inch
                g.PageScale = 0.01F
                Draw(g, p)
            End Using
            Recorded.Add(mf, p)
            Return mf
        End Function

        ''' <summary>Writes the pages' text as a PDF in Helvetica (bold as filled and stroked text).</summary>
        Friend Shared Sub WritePdf(fileName As String, pages As List(Of DocPage))
            Dim ci As CultureInfo = CultureInfo.InvariantCulture
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            Dim kids As New StringBuilder
            For Each p As DocPage In pages
                Dim sb As New StringBuilder
                For Each it As PageItem In p.Items
                    If it.Text = "" Then Continue For
                    ' PDF text sits on its baseline, from the bottom of the page, in points.
                    Dim x As Single = it.X * 0.72F, y As Single = (p.Height - it.Y) * 0.72F - it.Size * 0.9F
                    If it.Bold Then sb.AppendFormat(ci, "q {0:0.##} w 2 Tr ", it.Size / 30)
                    sb.AppendFormat(ci, "BT /F1 {0:0.##} Tf {1:0.##} {2:0.##} Td ", it.Size, x, y)
                    Dim lines() As String = it.Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
                    For i As Integer = 0 To lines.Length - 1
                        If i > 0 Then sb.AppendFormat(ci, "0 {0:0.##} Td ", -it.Size * 1.15F)
                        sb.Append("(").Append(PdfText(lines(i))).Append(") Tj ")
                    Next
                    sb.Append("ET").Append(If(it.Bold, " Q", "")).Append(vbLf)
                Next
                objs.Add("<< /Length " & sb.Length & " >>" & vbLf & "stream" & vbLf & sb.ToString() & "endstream")
                objs.Add(String.Format(ci, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>",
                    p.Width * 0.72F, p.Height * 0.72F, objs.Count))
                kids.Append(objs.Count).Append(" 0 R ")
            Next
            objs(1) = "<< /Type /Pages /Kids [" & kids.ToString() & "] /Count " & pages.Count & " >>"

            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i As Integer = 0 To objs.Count - 1
                offsets.Add(pdf.Length)
                pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objs(i)).Append(vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = pdf.Length
            pdf.Append("xref" & vbLf & "0 ").Append(objs.Count + 1).Append(vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Integer In offsets
                pdf.Append(o.ToString("0000000000")).Append(" 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size ").Append(objs.Count + 1).Append(" /Root 1 0 R >>" & vbLf)
            pdf.Append("startxref" & vbLf).Append(xref).Append(vbLf & "%%EOF" & vbLf)
            ' One byte per character, so the lengths and offsets counted above are byte counts.
            File.WriteAllBytes(fileName, Encoding.GetEncoding(28591).GetBytes(pdf.ToString()))
        End Sub

        ' A PDF string: Latin-1 only, with \ ( ) escaped.
        Private Shared Function PdfText(s As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In s
                If c = "\"c OrElse c = "("c OrElse c = ")"c Then sb.Append("\"c)
                sb.Append(If(AscW(c) > 255, "?"c, If(AscW(c) < 32, " "c, c)))
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
