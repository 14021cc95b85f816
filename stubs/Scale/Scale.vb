' Stands in for a truck or floor scale (a device that can't be had here): the scale's indicator
' on the network, as eDock's IP scale mode reads it (General.ScaleRead.vb Scale_GetWt). It listens on
' 127.0.0.1 and on each connection sends the weight now on the scale as one frame, then closes:
'     <start character> <weight> <end character>
' The start and end characters are those set for the scale in eDock's Settings (ScaleSetting
' StartChar / EndChar, fields 9 and 10 of the scale's settings), written the same way: a control
' character or a space in its token form ("<2STX>", "<13CR>", "<32SPC>": the number is the
' character's code), any other character as itself. eDock finds the text between the two and
' reads its leading number.
'
' The weight is what the person trying it puts on the scale: typed on this program's console
' (one number a line), or, when a weight file is named, read from that file at each connection
' (a missing or empty file is an empty scale: 0).
'
' Usage: Scale.exe [port (5001)] [weight file, or "-" to type it] [start ("<2STX>")] [end ("<13CR>")]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Module Scale

    Private typedWeight As String = "0"

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 5001)
        Dim weightFile As String = If(args.Length > 1 AndAlso args(1) <> "-", args(1), "")
        Dim startChar As String = Untoken(If(args.Length > 2, args(2), "<2STX>"))
        Dim endChar As String = Untoken(If(args.Length > 3, args(3), "<13CR>"))

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
        If weightFile = "" Then
            Console.WriteLine("Scale on 127.0.0.1:" & port & ". Type the weight on the scale and press Enter.")
            Dim reader As New Threading.Thread(AddressOf ReadConsole) With {.IsBackground = True}
            reader.Start()
        Else
            Console.WriteLine("Scale on 127.0.0.1:" & port & ", weight read from " & weightFile & ".")
        End If

        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Dim weight As String = If(weightFile = "", typedWeight, FileWeight(weightFile))
                Dim frame As Byte() = Encoding.GetEncoding(28591).GetBytes(startChar & weight & endChar)
                client.GetStream().Write(frame, 0, frame.Length)
                Console.WriteLine("Sent " & weight)
            End Using
        Loop
    End Sub

    Private Sub ReadConsole()
        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then Exit Sub
            If line.Trim <> "" Then typedWeight = line.Trim : Console.WriteLine("On the scale: " & typedWeight)
        Loop
    End Sub

    Private Function FileWeight(path As String) As String
        If Not File.Exists(path) Then Return "0"
        Dim text As String = File.ReadAllText(path).Trim
        Return If(text = "", "0", text)
    End Function

    ' "<2STX>" -> Chr(2); other text stays as it is.
    Private Function Untoken(s As String) As String
        Return Regex.Replace(s, "<(\d{1,3})[A-Z]*>", Function(m) ChrW(CInt(m.Groups(1).Value)).ToString)
    End Function

End Module
