' Stands in for ComponentOne's report engine (C1.C1Report), which can't be had here. This is a
' plain working replacement written from eDock's calls: Load a definition, read the record
' source through SqlClient, lay the rows out into pages of positioned text, then preview, print,
' page images (Render/GetPageImages) and PDF (RenderToFile) all draw those same pages.
'
' Report definition format (this stand-in's own plain XML, stored in xDocForm.XMLTemplate).
' A file may hold several <Report> elements; Load picks one by Name (case-insensitive).
' Positions and sizes are in hundredths of an inch, font sizes in points.
'
'   <Reports>
'     <Report Name="Scale Ticket" PaperKind="Letter" Orientation="Portrait"
'             Left="50" Top="50" Right="50" Bottom="50">
'       <Header Height="150">                  top of every page, columns of the page's first row
'         <Field X="0" Y="0" Text="SCALE TICKET" Size="16" Bold="True"/>
'         <Field X="500" Y="0" Column="WksNo"/>
'       </Header>
'       <Detail Height="20">                   once per row of the record source
'         <Field X="0" Y="0" Column="Grade"/>
'         <Field X="400" Y="0" Column="Net" Format="N0"/>
'       </Detail>
'       <Footer Height="40">                   once after the last row, columns of the last row
'         <Field X="0" Y="0" Text="Total net:"/>
'         <Field X="400" Y="0" Column="TotalNet" Format="N0"/>
'       </Footer>
'     </Report>
'   </Reports>
'
' Report: PaperKind is a System.Drawing.Printing.PaperKind name (default Letter); Width/Height
' give the page size instead (labels: then PaperKind defaults to Custom); Orientation is Portrait
' or Landscape (default: the shape of Width/Height); Left/Top/Right/Bottom margins default to 50. Field X/Y are measured from the left
' margin and the top of the section. A field has Text (literal) or Column (a column of the record
' source), optional Format (.NET format string for the column value), Size (default 10), Bold,
' and Font (font name on screen and paper, e.g. a barcode font; the PDF always uses Helvetica).
' Detail PageBreak="True" starts a new page for every row (one label per page). Every section
' and attribute is optional.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Xml
Imports C1.C1Preview

Namespace C1.C1Report

    Public Enum FileFormatEnum
        PDF
    End Enum

    Public Enum OrientationEnum
        Portrait
        Landscape
    End Enum

    ''' <summary>Page shape of the loaded definition.</summary>
    Public Class Layout
        Public Property Orientation As OrientationEnum
        Friend Kind As PaperKind = PaperKind.Letter
        Friend Width As Single = 850
        Friend Height As Single = 1100

        Public ReadOnly Property PaperSize As PaperKind
            Get
                Return Kind
            End Get
        End Property
    End Class

    ''' <summary>Where the rows come from: an OLE DB style connection string and a procedure call.</summary>
    Public Class DataSource
        Public Property ConnectionString As String = ""
        Public Property RecordSource As String = ""

        ' Reads the record source. "proc('x', 12)" runs as "EXEC proc 'x', 12"; other text as is.
        Friend Function Fetch() As DataTable
            Dim t As New DataTable
            If String.IsNullOrEmpty(RecordSource) Then Return t
            Dim b As New SqlConnectionStringBuilder
            For Each part As String In ConnectionString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i <= 0 Then Continue For
                Dim key As String = part.Substring(0, i).Trim()
                ' Provider and other OLE DB-only keys have no SqlClient meaning and are left out.
                If b.ContainsKey(key) Then b(key) = part.Substring(i + 1).Trim()
            Next
            Dim sql As String = RecordSource.Trim()
            Dim m As Match = Regex.Match(sql, "^([\w\.\[\]]+)\s*\((.*)\)$", RegexOptions.Singleline)
            If m.Success Then sql = "EXEC " & m.Groups(1).Value & " " & m.Groups(2).Value
            Using cn As New SqlConnection(b.ConnectionString), da As New SqlDataAdapter(sql, cn)
                da.Fill(t)
            End Using
            Return t
        End Function
    End Class

    Public Class C1Report
        Inherits Component

        Public ReadOnly Property DataSource As New DataSource
        Public ReadOnly Property Layout As New Layout
        Public ReadOnly Property C1Document As C1PrintDocument
        Private Def As XmlElement
        ' The rows read for RowsKey (connection + record source), so each query runs only once.
        Friend Rows As DataTable
        Friend RowsKey As String

        Public Sub New()
            C1Document = New C1PrintDocument With {.Report = Me}
        End Sub

        Public Sub Load(fileName As String, reportName As String)
            Dim doc As New XmlDocument
            doc.Load(fileName)
            Def = Nothing
            For Each r As XmlElement In doc.GetElementsByTagName("Report")
                If String.Equals(r.GetAttribute("Name"), reportName, StringComparison.OrdinalIgnoreCase) Then Def = r : Exit For
            Next
            If Def Is Nothing Then Throw New ArgumentException("Report '" & reportName & "' not found in " & fileName)

            Layout.Kind = If(Def.HasAttribute("Width"), PaperKind.Custom, PaperKind.Letter)
            If Def.HasAttribute("PaperKind") Then Layout.Kind = [Enum].Parse(GetType(PaperKind), Def.GetAttribute("PaperKind"), True)
            Dim size As SizeF = PagePainter.PaperSizeOf(Layout.Kind)
            If size.IsEmpty Then size = New SizeF(850, 1100)
            Layout.Width = Num(Def, "Width", size.Width)
            Layout.Height = Num(Def, "Height", size.Height)
            Dim orient As String = If(Def.HasAttribute("Orientation"), Def.GetAttribute("Orientation"), If(Layout.Width > Layout.Height, "Landscape", "Portrait"))
            Layout.Orientation = If(orient.Equals("Landscape", StringComparison.OrdinalIgnoreCase), OrientationEnum.Landscape, OrientationEnum.Portrait)

            Dim ps As C1PageSettings = C1Document.PageLayout.PageSettings
            ps.PaperKind = Layout.Kind
            ps.LeftMargin = Num(Def, "Left", 50)
            ps.TopMargin = Num(Def, "Top", 50)
            ps.RightMargin = Num(Def, "Right", 50)
            ps.BottomMargin = Num(Def, "Bottom", 50)
        End Sub

        ''' <summary>Reads the data now and lays the report out.</summary>
        Public Sub Render()
            LayoutPages()
        End Sub

        ''' <summary>One metafile per page.</summary>
        Public Function GetPageImages() As List(Of Metafile)
            Dim images As New List(Of Metafile)
            For Each p As DocPage In LayoutPages()
                images.Add(PagePainter.ToMetafile(p))
            Next
            Return images
        End Function

        Public Sub RenderToFile(fileName As String, format As FileFormatEnum)
            ' PDF is the only format.
            PagePainter.WritePdf(fileName, LayoutPages())
        End Sub

        ' Lays the loaded definition out with the current rows, page settings and orientation.
        Friend Function LayoutPages() As List(Of DocPage)
            Dim pages As New List(Of DocPage)
            If Def Is Nothing Then Return pages
            Dim key As String = DataSource.ConnectionString & vbLf & DataSource.RecordSource
            If Rows Is Nothing OrElse key <> RowsKey Then
                Rows = DataSource.Fetch()
                RowsKey = key
            End If

            Dim ps As C1PageSettings = C1Document.PageLayout.PageSettings
            Dim size As SizeF = PagePainter.PaperSizeOf(ps.PaperKind)
            If size.IsEmpty Then size = New SizeF(Layout.Width, Layout.Height)
            If (Layout.Orientation = OrientationEnum.Landscape) <> (size.Width > size.Height) Then size = New SizeF(size.Height, size.Width)

            Dim header As XmlElement = Def("Header"), detail As XmlElement = Def("Detail"), footer As XmlElement = Def("Footer")
            Dim page As DocPage = Nothing
            Dim y As Single
            ' A new page starts with the header, filled from the row it is started for.
            Dim newPage As Action(Of DataRow) =
                Sub(row As DataRow)
                    page = New DocPage With {.Width = size.Width, .Height = size.Height}
                    pages.Add(page)
                    y = Place(page, header, row, ps.TopMargin)
                End Sub
            Dim bottom As Single = size.Height - ps.BottomMargin
            Dim lastRow As DataRow = Nothing

            newPage(If(Rows.Rows.Count > 0, Rows.Rows(0), Nothing))
            If detail IsNot Nothing Then
                For Each row As DataRow In Rows.Rows
                    If (lastRow IsNot Nothing AndAlso Flag(detail, "PageBreak")) OrElse y + Num(detail, "Height", 0) > bottom Then newPage(row)
                    y = Place(page, detail, row, y)
                    lastRow = row
                Next
            End If
            If footer IsNot Nothing Then
                If lastRow Is Nothing AndAlso Rows.Rows.Count > 0 Then lastRow = Rows.Rows(Rows.Rows.Count - 1)
                If y + Num(footer, "Height", 0) > bottom Then newPage(lastRow)
                Place(page, footer, lastRow, y)
            End If
            Return pages
        End Function

        ' Adds a section's fields at height y and returns the height below the section.
        Private Function Place(page As DocPage, section As XmlElement, row As DataRow, y As Single) As Single
            If section Is Nothing Then Return y
            Dim left As Single = C1Document.PageLayout.PageSettings.LeftMargin
            For Each f As XmlElement In section.GetElementsByTagName("Field")
                Dim text As String = f.GetAttribute("Text")
                If f.HasAttribute("Column") Then
                    Dim v As Object = If(row Is Nothing, Nothing, row(f.GetAttribute("Column")))
                    If v Is Nothing OrElse IsDBNull(v) Then
                        text = ""
                    ElseIf f.HasAttribute("Format") AndAlso TypeOf v Is IFormattable Then
                        text = DirectCast(v, IFormattable).ToString(f.GetAttribute("Format"), Nothing)
                    Else
                        text = v.ToString()
                    End If
                End If
                page.Items.Add(New PageItem With {.Text = text, .X = left + Num(f, "X", 0), .Y = y + Num(f, "Y", 0),
                    .Size = Num(f, "Size", 10), .Bold = Flag(f, "Bold"), .FontName = If(f.HasAttribute("Font"), f.GetAttribute("Font"), Nothing)})
            Next
            Return y + Num(section, "Height", 0)
        End Function

        Private Shared Function Num(e As XmlElement, name As String, dflt As Single) As Single
            Return If(e.HasAttribute(name), Single.Parse(e.GetAttribute(name), CultureInfo.InvariantCulture), dflt)
        End Function

        Private Shared Function Flag(e As XmlElement, name As String) As Boolean
            Return e.GetAttribute(name).Equals("True", StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

End Namespace
