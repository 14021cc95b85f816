Imports System.IO
Imports System.Text
Imports Xunit

Public Class GZipFileTests
    Private Function TempFile() As String
        ' A new GUID in "N" form has no hyphens, so each call gives a distinct file name and no
        ' two tests share a file.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gz")
    End Function

    <Fact>
    Public Sub WrappersWriteAndReadBackATextFile()
        Dim fileName As String = TempFile()
        Dim writer As New GZipFileWriterWrapper()
        writer.Open(fileName)
        writer.Write("first ")
        writer.WriteLine("line")
        writer.WriteLine("second line")
        writer.Close()
        ' Close is called a second time, so the test passes only if closing an already closed
        ' writer does not throw.
        writer.Close()
        Dim raw As Byte() = File.ReadAllBytes(fileName)
        ' Every gzip stream starts with the bytes 1F 8B, so this checks that the file on disk
        ' really is gzip.
        Assert.Equal(New Byte() {&H1F, &H8B}, raw.Take(2).ToArray())

        Dim reader As New GZipFileReaderWrapper()
        reader.Open(fileName)
        Assert.False(reader.EOF())
        ' ReadLine returns the text without its line ending, while ReadToEnd below keeps the
        ' trailing newline.
        Assert.Equal("first line", reader.ReadLine())
        Assert.Equal("second line" & Environment.NewLine, reader.ReadToEnd())
        Assert.True(reader.EOF())
        reader.Close()
        reader.Close()
        File.Delete(fileName)
    End Sub

    <Fact>
    Public Sub WriterWrapperWriteBytesAndReaderWrapperRead()
        Dim fileName As String = TempFile()
        Dim data As Byte() = Encoding.ASCII.GetBytes("raw bytes")
        Dim writer As New GZipFileWriterWrapper()
        writer.Open(fileName)
        writer.WriteBytes(data)
        writer.Close()

        Dim reader As New GZipFileReaderWrapper()
        reader.Open(fileName)
        Dim buffer(99) As Byte
        ' The 100-byte buffer is larger than the 9 bytes written, so one Read gets everything, and
        ' count marks how many bytes are valid.
        Dim count As Integer = reader.Read(buffer, buffer.Length)
        reader.Close()
        Assert.Equal("raw bytes", Encoding.ASCII.GetString(buffer, 0, count))
        File.Delete(fileName)
    End Sub

    <Fact>
    Public Sub StreamWriterAndReaderRoundTripBytes()
        Dim data As Byte() = Encoding.UTF8.GetBytes(New String("x"c, 1000) & "end")
        Dim packed As Byte() = New GZipStreamWriter().WriteBytes(data)
        ' 1000 repeated characters compress well, so the packed form must be shorter than the 1003
        ' input bytes.
        Assert.True(packed.Length < data.Length)
        Assert.Equal(data, New GZipStreamReader().ReadBytesToBytes(packed))
    End Sub

    <Fact>
    Public Sub StreamReaderReadBytesWritesTheFile()
        Dim data As Byte() = Encoding.UTF8.GetBytes("a photo's bytes")
        Dim packed As Byte() = New GZipStreamWriter().WriteBytes(data)
        Dim destination As String = TempFile()
        ' ReadBytes returns the path it wrote to.
        Assert.Equal(destination, New GZipStreamReader().ReadBytes(packed, data.Length, destination))
        Assert.Equal(data, File.ReadAllBytes(destination))
        File.Delete(destination)
    End Sub

    <Fact>
    Public Sub InputThatIsNotGZipComesBackAsItWas()
        Dim plain As Byte() = Encoding.ASCII.GetBytes("not gzip at all")
        Dim reader As New GZipStreamReader()
        ' Assert.Same checks identity, so input without a gzip header must come back as the very
        ' same array. Nothing in gives Nothing out, for both the reader and the writer.
        Assert.Same(plain, reader.ReadBytesToBytes(plain))
        Assert.Null(reader.ReadBytesToBytes(Nothing))
        Assert.Null(New GZipStreamWriter().WriteBytes(Nothing))

        Dim destination As String = TempFile()
        ' Plain input is still written to the destination, byte for byte.
        reader.ReadBytes(plain, plain.Length, destination)
        Assert.Equal(plain, File.ReadAllBytes(destination))
        File.Delete(destination)
    End Sub
End Class
