' Writes gzip-compressed text or bytes to a file. It chains a created or truncated file stream, a
' SharpZipLib compressing stream and a text writer, which Open sets up and Close releases.
Option Strict Off

Imports System.IO.Compression.GZipStream
Imports ICSharpCode.SharpZipLib

Public Class GZipFileWriterWrapper
    Private fs As IO.FileStream
    Private zs As GZip.GZipOutputStream
    Private sw As IO.StreamWriter

    Public Sub Open(ByVal fileName As String)
        Me.fs = New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
        Me.zs = New GZip.GZipOutputStream(Me.fs)
        Me.sw = New IO.StreamWriter(Me.zs)
    End Sub

    Public Sub WriteLine(ByVal value As String)
        Me.sw.WriteLine(value)
    End Sub

    Public Sub Write(ByVal value As String)
        Me.sw.Write(value)
    End Sub

    ''' <summary>
    ''' These bytes bypass the StreamWriter, so any text it still buffers lands in the file after
    ''' them.
    ''' </summary>
    Public Sub WriteBytes(ByRef bytes() As Byte)
        Me.zs.Write(bytes, 0, bytes.Length)
    End Sub

    Public Sub Close()
        ' Closing the writer first flushes its pending text into the compressor. Errors are
        ' ignored so that every stream is still closed.
        On Error Resume Next

        If Not Me.sw Is Nothing Then
            Me.sw.Close()
            Me.sw = Nothing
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
