' Reads gzip-compressed data with SharpZipLib in two ways. GZipFileReaderWrapper chains a file
' stream, a decompressing stream over it and a text reader over that. Open sets up all three
' fields, the read methods use them, and Close releases them. GZipStreamReader and
' GZipStreamWriter work on in-memory byte arrays and fall back to the raw input when the gzip
' library throws.
Option Strict Off

Imports System.IO.Compression.GZipStream
Imports ICSharpCode.SharpZipLib

''' <summary>
''' These COM attributes give the class a fixed GUID and an automatically generated dual interface,
''' so COM clients can call it.
''' </summary>
<System.Runtime.InteropServices.Guid("DD0A0127-8F7A-4A5E-986A-0CD90440F6F0"), _
 System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> _
Public Class GZipFileReaderWrapper
    Private fs As IO.FileStream
    Private zs As GZip.GZipInputStream
    Private sr As IO.StreamReader

    ''' <summary>
    ''' Must be called before any other member, since they all use these fields. The file must
    ''' already exist, because FileMode.Open does not create it.
    ''' </summary>
    Public Sub Open(ByVal fileName As String)
        Me.fs = New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
        Me.zs = New GZip.GZipInputStream(Me.fs)
        Me.sr = New IO.StreamReader(Me.zs)
    End Sub

    Public Function ReadLine() As String
        Return Me.sr.ReadLine()
    End Function

    Public Function ReadToEnd() As String
        Return Me.sr.ReadToEnd()
    End Function

    ''' <summary>
    ''' Reads decompressed bytes straight from the gzip stream into bytes, starting at index 0, and
    ''' returns the count read, which is 0 at end of data. Text already buffered by the StreamReader
    ''' is not seen here, so mixing this with ReadLine or ReadToEnd can skip data.
    ''' </summary>
    Public Function Read(ByRef bytes() As Byte, ByVal len As Integer) As Integer
        Return Me.zs.Read(bytes, 0, len)
    End Function

    Public Function EOF() As Boolean
        ' Peek returns -1 when no character remains, so this is True at the end of the
        ' decompressed text.
        Return Me.sr.Peek() = -1
    End Function

    Public Sub Close()
        ' Errors are ignored so that each stream still gets closed. The fields are cleared so that
        ' calling Close again does nothing.
        On Error Resume Next

        If Not Me.sr Is Nothing Then
            Me.sr.Close()
            Me.sr = Nothing
        End If

        If Not Me.zs Is Nothing Then
            Me.zs.Close()
            Me.zs = Nothing
        End If

        If Not Me.fs Is Nothing Then
            Me.fs.Close()
            Me.fs = Nothing
        End If
    End Sub
End Class

Public Class GZipStreamReader
    Function ReadBytes(ByVal bytes() As Byte, ByVal size As Integer, ByVal Destination As String) As String
        Try
            Dim inStream As New IO.MemoryStream(bytes)
            inStream.Seek(0, IO.SeekOrigin.Begin)
            Dim inZipStream As New ICSharpCode.SharpZipLib.GZip.GZipInputStream(inStream)
            ' Bound size gives size + 1 bytes. Only one Read call fills the buffer, so the file
            ' receives whatever that call returns, at most size bytes.
            Dim tempBytes(size) As Byte
            Dim bytesRead As Integer = inZipStream.Read(tempBytes, 0, size)
            Dim outStream As New System.IO.FileStream(Destination, System.IO.FileMode.Create)
            outStream.Write(tempBytes, 0, bytesRead)
            outStream.Close()
        Catch ex As Exception
            Dim outStream As New System.IO.FileStream(Destination, System.IO.FileMode.Create)
            outStream.Write(bytes, 0, size)
            outStream.Close()
        End Try
        Return Destination
    End Function

    Public Function ReadBytesToBytes(ByVal bytes() As Byte) As Byte()
        Try
            Dim inStream As New IO.MemoryStream
            inStream.Write(bytes, 0, bytes.Length)
            inStream.Position = 0
            Dim inZipStream As New GZip.GZipInputStream(inStream)

            Dim outStream As New System.IO.MemoryStream
            ' Bound 64 gives a 65-byte buffer. The loop reads chunks until Read returns 0.
            Dim tempBytes(64) As Byte
            Dim readSize As Integer = -1
            readSize = inZipStream.Read(tempBytes, 0, tempBytes.Length)
            While (readSize > 0)
                outStream.Write(tempBytes, 0, readSize)
                readSize = inZipStream.Read(tempBytes, 0, tempBytes.Length)
            End While
            inZipStream.Close()
            Return outStream.ToArray()
        Catch ex As Exception
            ' Input that is not gzip data comes back unchanged.
            Return bytes
        End Try
    End Function
End Class

Public Class GZipStreamWriter
    Public Function WriteBytes(ByVal bytes() As Byte) As Byte()
        Try
            Dim outStream As New System.IO.MemoryStream()
            Dim outZStream As New GZip.GZipOutputStream(outStream)
            ' Keeps outStream open when Close writes the gzip trailer, so ToArray returns the
            ' complete compressed data.
            outZStream.IsStreamOwner = False
            outZStream.Write(bytes, 0, bytes.Length)
            outZStream.Close()
            Return outStream.ToArray()
        Catch ex As Exception
            Return bytes
        End Try
    End Function
End Class
