' Example: writes a few lines to a .gz file with the writer wrapper, reads them back with the
' reader wrapper and prints them. Usage: GZipFileExample.exe [file.gz]
Module Program
    Sub Main(args As String())
        Dim fileName As String = If(args.Length > 0, args(0), IO.Path.Combine(IO.Path.GetTempPath(), "example.gz"))

        Dim writer As New GZipFile.GZipFileWriterWrapper()
        writer.Open(fileName)
        writer.WriteLine("Ticket 1001: 12,340 lb")
        writer.WriteLine("Ticket 1002: 8,115 lb")
        writer.WriteLine("Ticket 1003: 15,902 lb")
        writer.Close()

        Dim reader As New GZipFile.GZipFileReaderWrapper()
        reader.Open(fileName)
        Do While Not reader.EOF()
            Console.WriteLine(reader.ReadLine())
        Loop
        reader.Close()
    End Sub
End Module
