' Stands in for the barcode font Code39AzaleaRegular2, which eDock's labels print with and check
' for (FontExists) before printing, and which can't be had here. Writes a TrueType font of that
' family whose glyphs are the bar patterns of the public Code 39 symbology (the 43 characters and
' the start/stop '*'; lower case is drawn as upper case), so a label's "*LOTNO*" prints as bars a
' scanner reads. Usage: mono BarcodeFont.exe [folder]   (default ~/.fonts; then run fc-cache)
Imports System.IO
Imports System.Text

''' <summary>
''' Main writes the bytes that Build returns to Family.ttf in the chosen folder. Build turns each
''' Code 39 pattern, taken in character-code order, into a glyph of rectangular bars with an advance
''' of 16 narrow modules, growing glyf, loca and hmtx in step. It then maps each code, and each
''' lower-case letter, to its glyph in a format 4 cmap, and fills the fixed-size tables. Finally it
''' lays the tables out in ordinal tag order behind a directory of offsets and Sum checksums. The
''' head table's checksum adjustment stays zero until the whole font has been summed, and only then
''' is patched in; Be writes every field big-endian.
''' </summary>
Module BarcodeFont
    Const Family = "Code39AzaleaRegular2"
    Const Narrow = 64, Wide = 192, Height = 800 ' font units (1024 per em): 16 narrow modules a character

    ' Code 39: five bars and four spaces, bar first; w = wide, n = narrow. A narrow gap follows.
    ReadOnly Patterns As New Dictionary(Of Char, String) From {
        {"0"c, "nnnwwnwnn"}, {"1"c, "wnnwnnnnw"}, {"2"c, "nnwwnnnnw"}, {"3"c, "wnwwnnnnn"}, {"4"c, "nnnwwnnnw"},
        {"5"c, "wnnwwnnnn"}, {"6"c, "nnwwwnnnn"}, {"7"c, "nnnwnnwnw"}, {"8"c, "wnnwnnwnn"}, {"9"c, "nnwwnnwnn"},
        {"A"c, "wnnnnwnnw"}, {"B"c, "nnwnnwnnw"}, {"C"c, "wnwnnwnnn"}, {"D"c, "nnnnwwnnw"}, {"E"c, "wnnnwwnnn"},
        {"F"c, "nnwnwwnnn"}, {"G"c, "nnnnnwwnw"}, {"H"c, "wnnnnwwnn"}, {"I"c, "nnwnnwwnn"}, {"J"c, "nnnnwwwnn"},
        {"K"c, "wnnnnnnww"}, {"L"c, "nnwnnnnww"}, {"M"c, "wnwnnnnwn"}, {"N"c, "nnnnwnnww"}, {"O"c, "wnnnwnnwn"},
        {"P"c, "nnwnwnnwn"}, {"Q"c, "nnnnnnwww"}, {"R"c, "wnnnnnwwn"}, {"S"c, "nnwnnnwwn"}, {"T"c, "nnnnwnwwn"},
        {"U"c, "wwnnnnnnw"}, {"V"c, "nwwnnnnnw"}, {"W"c, "wwwnnnnnn"}, {"X"c, "nwnnwnnnw"}, {"Y"c, "wwnnwnnnn"},
        {"Z"c, "nwwnwnnnn"}, {"-"c, "nwnnnnwnw"}, {"."c, "wwnnnnwnn"}, {" "c, "nwwnnnwnn"}, {"*"c, "nwnnwnwnn"},
        {"$"c, "nwnwnwnnn"}, {"/"c, "nwnwnnnwn"}, {"+"c, "nwnnnwnwn"}, {"%"c, "nnnwnwnwn"}}

    Sub Main(args As String())
        Dim folder = If(args.Length > 0, args(0), Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".fonts"))
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, Family & ".ttf")
        IO.File.WriteAllBytes(file, Build())
        Console.WriteLine("wrote " & file)
    End Sub

    Function Build() As Byte()
        ' Glyph 0 is .notdef (empty); then one glyph per pattern.
        Dim chars = Patterns.Keys.OrderBy(Function(c) AscW(c)).ToList()
        Dim glyf As New MemoryStream, loca As New List(Of Integer) From {0, 0}, hmtx As New MemoryStream
        Dim advance = 16 * Narrow, maxPoints = 0
        Be(hmtx, advance, 2) : Be(hmtx, 0, 2)
        For Each c In chars
            Dim bars As New List(Of Integer()), x = 0, p = Patterns(c)
            For i = 0 To 8
                Dim w = If(p(i) = "w"c, Wide, Narrow)
                If i Mod 2 = 0 Then bars.Add({x, x + w})
                x += w
            Next
            Be(glyf, bars.Count, 2) : Be(glyf, 0, 2) : Be(glyf, 0, 2) : Be(glyf, x, 2) : Be(glyf, Height, 2)
            For i = 0 To bars.Count - 1
                Be(glyf, i * 4 + 3, 2)
            Next
            Be(glyf, 0, 2) ' no instructions
            For i = 1 To bars.Count * 4
                glyf.WriteByte(1) ' on curve, 16-bit x and y deltas
            Next
            ' Each bar clockwise from its bottom left: (x0,0) (x0,H) (x1,H) (x1,0); coordinates as deltas.
            Dim px = 0, py = 0, xs As New List(Of Integer), ys As New List(Of Integer)
            For Each b In bars
                For Each pt In {({b(0), 0}), ({b(0), Height}), ({b(1), Height}), ({b(1), 0})}
                    xs.Add(pt(0) - px) : ys.Add(pt(1) - py) : px = pt(0) : py = pt(1)
                Next
            Next
            xs.ForEach(Sub(v) Be(glyf, v, 2))
            ys.ForEach(Sub(v) Be(glyf, v, 2))
            While glyf.Length Mod 4 <> 0 : glyf.WriteByte(0) : End While
            loca.Add(CInt(glyf.Length))
            maxPoints = Math.Max(maxPoints, bars.Count * 4)
            Be(hmtx, advance, 2) : Be(hmtx, 0, 2)
        Next
        Dim n = chars.Count + 1

        ' Character map: each code (and the lower-case letters) a segment of its own.
        Dim map As New SortedDictionary(Of Integer, Integer)
        For i = 0 To chars.Count - 1
            map(AscW(chars(i))) = i + 1
            If Char.IsLetter(chars(i)) Then map(AscW(Char.ToLower(chars(i)))) = i + 1
        Next
        Dim segs = map.Count + 1, cmap As New MemoryStream
        Be(cmap, 0, 2) : Be(cmap, 1, 2) : Be(cmap, 3, 2) : Be(cmap, 1, 2) : Be(cmap, 12, 4)
        Be(cmap, 4, 2) : Be(cmap, 16 + segs * 8, 2) : Be(cmap, 0, 2) : Be(cmap, segs * 2, 2)
        Dim pow = 1, lg = 0
        While pow * 2 <= segs : pow *= 2 : lg += 1 : End While
        Be(cmap, pow * 2, 2) : Be(cmap, lg, 2) : Be(cmap, segs * 2 - pow * 2, 2)
        For Each k In map.Keys : Be(cmap, k, 2) : Next
        Be(cmap, &HFFFF, 2) : Be(cmap, 0, 2)
        For Each k In map.Keys : Be(cmap, k, 2) : Next
        Be(cmap, &HFFFF, 2)
        For Each kv In map : Be(cmap, (kv.Value - kv.Key) And &HFFFF, 2) : Next
        Be(cmap, 1, 2)
        For i = 1 To segs : Be(cmap, 0, 2) : Next

        Dim head As New MemoryStream
        Be(head, &H10000, 4) : Be(head, &H10000, 4) : Be(head, 0, 4) : Be(head, &H5F0F3CF5, 4) : Be(head, 11, 2) : Be(head, 1024, 2)
        Be(head, 0, 8) : Be(head, 0, 8) : Be(head, 0, 2) : Be(head, 0, 2) : Be(head, 16 * Narrow, 2) : Be(head, Height, 2)
        Be(head, 0, 2) : Be(head, 8, 2) : Be(head, 2, 2) : Be(head, 1, 2) : Be(head, 0, 2)
        Dim hhea As New MemoryStream
        Be(hhea, &H10000, 4) : Be(hhea, Height, 2) : Be(hhea, -200, 2) : Be(hhea, 0, 2) : Be(hhea, advance, 2)
        Be(hhea, 0, 2) : Be(hhea, 0, 2) : Be(hhea, 15 * Narrow, 2) : Be(hhea, 1, 2) : Be(hhea, 0, 2) : Be(hhea, 0, 2)
        Be(hhea, 0, 8) : Be(hhea, 0, 2) : Be(hhea, n, 2)
        Dim maxp As New MemoryStream
        Be(maxp, &H10000, 4) : Be(maxp, n, 2) : Be(maxp, maxPoints, 2) : Be(maxp, 5, 2) : Be(maxp, 0, 4) : Be(maxp, 2, 2) : Be(maxp, 0, 16)
        Dim os2 As New MemoryStream
        Be(os2, 3, 2) : Be(os2, advance, 2) : Be(os2, 400, 2) : Be(os2, 5, 2) : Be(os2, 0, 2)
        Be(os2, 0, 16) : Be(os2, 50, 2) : Be(os2, 300, 2) : Be(os2, 0, 2) : Be(os2, 0, 10) : Be(os2, 1, 4) : Be(os2, 0, 12)
        os2.Write(Encoding.ASCII.GetBytes("STND"), 0, 4)
        Be(os2, &H40, 2) : Be(os2, 32, 2) : Be(os2, AscW("z"c), 2) : Be(os2, Height, 2) : Be(os2, -200, 2) : Be(os2, 0, 2)
        Be(os2, Height, 2) : Be(os2, 200, 2) : Be(os2, 1, 4) : Be(os2, 0, 4) : Be(os2, 500, 2) : Be(os2, Height, 2)
        Be(os2, 0, 2) : Be(os2, 32, 2) : Be(os2, 0, 2)
        Dim names = {"", Family, "Regular", "", Family, "", Family}
        Dim name As New MemoryStream, strings As New MemoryStream
        Be(name, 0, 2) : Be(name, 4, 2) : Be(name, 6 + 4 * 12, 2)
        For Each id In {1, 2, 4, 6}
            Dim s = Encoding.BigEndianUnicode.GetBytes(names(id))
            Be(name, 3, 2) : Be(name, 1, 2) : Be(name, &H409, 2) : Be(name, id, 2) : Be(name, s.Length, 2) : Be(name, CInt(strings.Length), 2)
            strings.Write(s, 0, s.Length)
        Next
        strings.WriteTo(name)
        Dim post As New MemoryStream
        Be(post, &H30000, 4) : Be(post, 0, 4) : Be(post, -100, 2) : Be(post, 50, 2) : Be(post, 1, 4) : Be(post, 0, 16)
        Dim locaS As New MemoryStream
        loca.ForEach(Sub(v) Be(locaS, v, 4))

        Dim tables As New SortedDictionary(Of String, Byte())(StringComparer.Ordinal) From {
            {"OS/2", os2.ToArray()}, {"cmap", cmap.ToArray()}, {"glyf", glyf.ToArray()}, {"head", head.ToArray()},
            {"hhea", hhea.ToArray()}, {"hmtx", hmtx.ToArray()}, {"loca", locaS.ToArray()}, {"maxp", maxp.ToArray()},
            {"name", name.ToArray()}, {"post", post.ToArray()}}
        Dim font As New MemoryStream
        Be(font, &H10000, 4) : Be(font, tables.Count, 2) : Be(font, 128, 2) : Be(font, 3, 2) : Be(font, tables.Count * 16 - 128, 2)
        Dim offset = 12 + tables.Count * 16, headAt = 0
        For Each t In tables
            font.Write(Encoding.ASCII.GetBytes(t.Key), 0, 4) : Be(font, Sum(t.Value), 4) : Be(font, offset, 4) : Be(font, t.Value.Length, 4)
            If t.Key = "head" Then headAt = offset
            offset += (t.Value.Length + 3) And Not 3
        Next
        For Each t In tables
            font.Write(t.Value, 0, t.Value.Length)
            While font.Length Mod 4 <> 0 : font.WriteByte(0) : End While
        Next
        Dim bytes = font.ToArray()
        Dim adjust = (&HB1B0AFBAL - Sum(bytes)) And &HFFFFFFFFL
        For i = 0 To 3
            bytes(headAt + 8 + i) = CByte((adjust >> (24 - 8 * i)) And &HFF)
        Next
        Return bytes
    End Function

    ' Big-endian integer of the given size in bytes.
    Sub Be(s As Stream, v As Long, size As Integer)
        For i = size - 1 To 0 Step -1
            s.WriteByte(CByte((v >> (8 * i)) And &HFF))
        Next
    End Sub

    ' TrueType checksum: the sum of the big-endian 32-bit words, the data zero-padded.
    Function Sum(b As Byte()) As Long
        Dim total As Long = 0
        For i = 0 To b.Length - 1 Step 4
            Dim w As Long = 0
            For j = 0 To 3
                w = (w << 8) Or If(i + j < b.Length, b(i + j), 0)
            Next
            total = (total + w) And &HFFFFFFFFL
        Next
        Return total
    End Function
End Module
