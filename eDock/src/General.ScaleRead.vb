' Reads one weight from a scale described by a tab-separated settings string, over either a serial
' port or a TCP connection. Both transports fill one shared text buffer. Every control character,
' the space, DEL and codes 128 to 255 in that buffer are then rewritten as visible tags such as
' "<2STX>". The text between the configured start and end markers is cut out, stripped of tags and
' converted with Val. Each failure shows a message and returns an empty string, and a Finally
' block closes the serial port on every exit path.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Management
Imports Telerik.WinControls.UI
Imports System.Text
Imports System.Net
Imports System.IO.Ports
Imports System.Net.Sockets


Partial Module General


#Region "Pending"

    ''' <summary>
    ''' Settings fields used here: 2 picks the transport ("Serial" or anything else for TCP), 3 to 6
    ''' are baud, parity, stop bits and data bits, 7 and 8 are the IP address and port, 9 and 10 are
    ''' the start and end markers, and 12 is the COM number. Markers are searched for in the tagged
    ''' buffer, so a control-character marker must be stored in tag form, for example
    ''' "&lt;2STX&gt;".
    ''' </summary>
    Function Scale_GetWt(ByVal ScaleSettings As String) As String

        ' Set before anything else, so every early Exit Function, including the one for the
        ' disabled global flag below, returns an empty string.
        Scale_GetWt = ""
        If Not GSCALEINTEGRATION Then Exit Function

        ' Declared outside the Try so that the Catch and Finally blocks can reach it; on the TCP
        ' path it stays Nothing and those blocks skip it.
        Dim fScaleInput As frmScaleReadInput

        ' Initialised because the "already open" message in the Catch block uses it even when the
        ' serial branch never assigned it.
        Dim PortNumber As String = ""
        Dim BaudRate As String
        Dim Parity As String
        Dim DataBit As String
        Dim StopBit As String

        Dim IPAddress As String
        Dim Port As String

        Dim Delimiter As String

        ' Holds the raw text received from whichever transport ran; everything after the transport
        ' branch parses this one variable.
        Dim Buffer As String = ""

        Try

            ' The markers are checked before any port or socket is opened, so a missing marker
            ' aborts without any I/O.
            Delimiter = GetField(ScaleSettings, 9, vbTab)
            Dim EndChar As String = GetField(ScaleSettings, 10, vbTab)

            ' Exit Function inside the Try still runs the Finally block, which does nothing here
            ' because fScaleInput is still Nothing.
            If Delimiter = "" Then MsgBox("Missing 'Starting Character'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function
            If EndChar = "" Then MsgBox("Missing 'Ending Character'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function

            ' Only the exact trimmed text "Serial" selects the serial branch; any other value,
            ' including an empty field, takes the TCP branch.
            If Trim(GetField(ScaleSettings, 2, vbTab)) = "Serial" Then

                PortNumber = GetField(ScaleSettings, 12, vbTab)
                BaudRate = GetField(ScaleSettings, 3, vbTab)
                Parity = GetField(ScaleSettings, 4, vbTab)
                DataBit = GetField(ScaleSettings, 6, vbTab)
                StopBit = GetField(ScaleSettings, 5, vbTab)

                ' These checks only test for blank text. A non-numeric value passes them and then
                ' fails at CInt below, which sends control to the generic Catch.
                If PortNumber = "" Then MsgBox("Missing 'Port Number'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function
                If BaudRate = "" Then MsgBox("Missing 'Baud Rate'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function
                If Parity = "" Then MsgBox("Missing 'Parity'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function
                If DataBit = "" Then MsgBox("Missing 'Data Bit'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function
                If StopBit = "" Then MsgBox("Missing 'Stop Bit'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function

                Cursor.Current = Cursors.WaitCursor

                Dim sBuffer As String

                ' The form instance is used only as the owner of the Com1 serial port component;
                ' it is created here but never shown.
                fScaleInput = New frmScaleReadInput()
                ' Set to your COM-Port
                fScaleInput.Com1.PortName = "COM" & PortNumber

                ' Each stored setting is text, so it is converted with CInt before assignment.
                ' Parity text first goes through ConvertParity, and stop bits are assigned by
                ' their numeric value.
                fScaleInput.Com1.BaudRate = CInt(BaudRate)
                fScaleInput.Com1.DataBits = CInt(DataBit)
                fScaleInput.Com1.Parity = CInt(ConvertParity(Parity))
                fScaleInput.Com1.StopBits = CInt(StopBit)
                ' Five-second timeouts. ReadExisting, used below, returns whatever is already
                ' buffered without waiting for more data.
                fScaleInput.Com1.ReadTimeout = 5000
                fScaleInput.Com1.WriteTimeout = 5000

                fScaleInput.Com1.Open()

                ' A short pause after opening gives the scale time to start sending before polling
                ' begins.
                Threading.Thread.Sleep(250)

                ' Reading is bounded by a count of polls, not by time. ctr1 runs up to 6 passes,
                ' and each pass makes up to 100000 ReadExisting calls. The loop ends as soon as
                ' the buffer holds more than 100 characters.
                Dim ctr1 As Integer = 0
                Dim ctr2 As Integer

                Do

                    ctr1 += 1
                    For ctr2 = 1 To 100000
                        sBuffer = fScaleInput.Com1.ReadExisting
                        Buffer += sBuffer

                        ' Reading stops once more than 100 characters are held, so the buffer can
                        ' contain several readings; the parser later uses the first start marker
                        ' it finds.
                        If Buffer.Length > 100 Then Exit Do

                    Next

                    If ctr1 > 5 Then Exit Do

                Loop

                ' The port is closed before the form, with a pause between the two steps.
                fScaleInput.Com1.Close()

                Threading.Thread.Sleep(250)

                fScaleInput.Close()

                ' Clearing the reference makes the Finally check skip the port that was already
                ' closed here.
                fScaleInput = Nothing

            Else

                IPAddress = GetField(ScaleSettings, 7, vbTab)
                ' The port number goes through CnvNum and is stored back as text, then converted
                ' with CInt when the client is created.
                Port = CnvNum(GetField(ScaleSettings, 8, vbTab))

                If IPAddress.Trim = "" Then MsgBox("Missing 'IP Address'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function
                If Port.Trim = "" Then MsgBox("Missing 'Port'." & vbCrLf & "Please go to Setup to complete the scale setup.", MsgBoxStyle.Information, "Missing Scale Settings") : Exit Function

                Dim ErrorMessage As String = ""

                ' This inner Try handles only ArgumentNullException and SocketException, shows the
                ' exception text, and lets execution continue with Buffer still empty. That leads
                ' to the Error(a) message below. Other exceptions reach the outer handlers.
                Try

                    ' The TcpClient constructor connects immediately. Nothing is ever sent to the
                    ' scale; the code waits and then performs a single read, and Using disposes
                    ' the client however the block exits.
                    Using Client As TcpClient = New TcpClient(IPAddress, CInt(Port))
                    Client.ReceiveTimeout = 5000
                    Client.SendTimeout = 5000
                    Dim byteSend As Byte() = New [Byte](255) {}

                    Dim ns As NetworkStream = Client.GetStream()
                    ' The receive buffer is 1024 bytes (indices 0 to 1023), so one read brings in
                    ' at most that much data.
                    byteSend = New [Byte](1023) {}

                    Threading.Thread.Sleep(500)
                    ' A single Read returns whatever has arrived so far, which may be a partial
                    ' frame. If nothing arrives within ReceiveTimeout, the read throws an
                    ' IOException that the outer IOException handler catches. A zero-length result
                    ' leaves Buffer empty.
                    Dim SLen As Integer = ns.Read(byteSend, 0, byteSend.Length)
                    ' ASCII decoding turns every byte above 127 into "?", so on this path the
                    ' high-code tagging below never matches anything from the scale.
                    Buffer = System.Text.Encoding.ASCII.GetString(byteSend, 0, SLen)
                    ' Close everything.
                    ns.Close()
                    Client.Close()
                    End Using

                Catch e As ArgumentNullException
                    ErrorMessage = "ArgumentNullException: " & e.ToString()
                    MessageBox.Show(ErrorMessage)
                Catch ex As SocketException
                    ErrorMessage = "SocketException: " & ex.ToString()
                    MessageBox.Show(ErrorMessage)
                End Try

            End If

            ' Each character is replaced by a tag made only of printable ASCII ("<", digits,
            ' letters, ">"), so later replacements can never alter an earlier tag and the order of
            ' these lines does not matter. Example: Chr(2) & "  12.50" & Chr(13) becomes
            ' "<2STX><32SPC><32SPC>12.50<13CR>". The tagged buffer is also what the error messages
            ' show.
            Buffer = Buffer.Replace(ControlChars.NullChar, "<0NULL>")       '0        00
            Buffer = Buffer.Replace(Chr(1), "<1SOH>")   '1        01
            Buffer = Buffer.Replace(Chr(2), "<2STX>")   '2        02
            Buffer = Buffer.Replace(Chr(3), "<3ETX>")   '3        03
            Buffer = Buffer.Replace(Chr(4), "<4EOT>")   '4        04
            Buffer = Buffer.Replace(Chr(5), "<5ENQ>")   '5        05
            Buffer = Buffer.Replace(Chr(6), "<6ACK>")   '6        06
            Buffer = Buffer.Replace(Chr(7), "<7BEL>")   '7        07
            Buffer = Buffer.Replace(Chr(8), "<8BS>")   '8        08
            Buffer = Buffer.Replace(vbTab, "<9TAB>")   '9        09
            Buffer = Buffer.Replace(ControlChars.Lf, "<10LF>")   '10        0A
            Buffer = Buffer.Replace(Chr(11), "<11VT>")   '11        0B
            Buffer = Buffer.Replace(Chr(12), "<12FF>")   '12        0C
            Buffer = Buffer.Replace(ControlChars.Cr, "<13CR>")   '13        0D
            Buffer = Buffer.Replace(Chr(14), "<14SO>")   '14        0E
            Buffer = Buffer.Replace(Chr(15), "<15SI>")   '15        0F
            Buffer = Buffer.Replace(Chr(16), "<16DLE>")   '16        10
            Buffer = Buffer.Replace(Chr(17), "<17DC1>")   '17        11
            Buffer = Buffer.Replace(Chr(18), "<18DC2>")   '18        12
            Buffer = Buffer.Replace(Chr(19), "<19DC3>")   '19        13
            Buffer = Buffer.Replace(Chr(20), "<20DC4>")   '20        14
            Buffer = Buffer.Replace(Chr(21), "<21NAK>")   '21        15
            Buffer = Buffer.Replace(Chr(22), "<22SYN>")   '22        16
            Buffer = Buffer.Replace(Chr(23), "<23ETB>")   '23        17
            Buffer = Buffer.Replace(Chr(24), "<24CAN>")   '24        18
            Buffer = Buffer.Replace(Chr(25), "<25EM>")   '25        19
            Buffer = Buffer.Replace(Chr(26), "<26SUB>")   '26        1A
            Buffer = Buffer.Replace(Chr(27), "<27ESC>")   '27        1B
            Buffer = Buffer.Replace(Chr(28), "<28FS>")   '28        1C
            Buffer = Buffer.Replace(Chr(29), "<29GS>")   '29        1D
            Buffer = Buffer.Replace(Chr(30), "<30RS>")   '30        1E
            Buffer = Buffer.Replace(Chr(31), "<31US>")   '31        1F
            ' The space is tagged as well, so padding inside a reading becomes tags that are
            ' stripped again after the value is cut out.
            Buffer = Buffer.Replace(Chr(32), "<32SPC>")   '32        20

            Buffer = Buffer.Replace(Chr(127), "<127DEL>")   '127        7F

            ' Chr for codes 128 to 255 depends on the system ANSI code page, so which character
            ' each of these lines matches follows that code page.
            Buffer = Buffer.Replace(Chr(128), "<128CHR>")
            Buffer = Buffer.Replace(Chr(129), "<129CHR>")
            Buffer = Buffer.Replace(Chr(130), "<130CHR>")
            Buffer = Buffer.Replace(Chr(131), "<131CHR>")
            Buffer = Buffer.Replace(Chr(132), "<132CHR>")
            Buffer = Buffer.Replace(Chr(133), "<133CHR>")
            Buffer = Buffer.Replace(Chr(134), "<134CHR>")
            Buffer = Buffer.Replace(Chr(135), "<135CHR>")
            Buffer = Buffer.Replace(Chr(136), "<136CHR>")
            Buffer = Buffer.Replace(Chr(137), "<137CHR>")
            Buffer = Buffer.Replace(Chr(138), "<138CHR>")
            Buffer = Buffer.Replace(Chr(139), "<139CHR>")
            Buffer = Buffer.Replace(Chr(140), "<140CHR>")
            Buffer = Buffer.Replace(Chr(141), "<141CHR>")
            Buffer = Buffer.Replace(Chr(142), "<142CHR>")
            Buffer = Buffer.Replace(Chr(143), "<143CHR>")
            Buffer = Buffer.Replace(Chr(144), "<144CHR>")
            Buffer = Buffer.Replace(Chr(145), "<145CHR>")
            Buffer = Buffer.Replace(Chr(146), "<146CHR>")
            Buffer = Buffer.Replace(Chr(147), "<147CHR>")
            Buffer = Buffer.Replace(Chr(148), "<148CHR>")
            Buffer = Buffer.Replace(Chr(149), "<149CHR>")
            Buffer = Buffer.Replace(Chr(150), "<150CHR>")
            Buffer = Buffer.Replace(Chr(151), "<151CHR>")
            Buffer = Buffer.Replace(Chr(152), "<152CHR>")
            Buffer = Buffer.Replace(Chr(153), "<153CHR>")
            Buffer = Buffer.Replace(Chr(154), "<154CHR>")
            Buffer = Buffer.Replace(Chr(155), "<155CHR>")
            Buffer = Buffer.Replace(Chr(156), "<156CHR>")
            Buffer = Buffer.Replace(Chr(157), "<157CHR>")
            Buffer = Buffer.Replace(Chr(158), "<158CHR>")
            Buffer = Buffer.Replace(Chr(159), "<159CHR>")
            Buffer = Buffer.Replace(Chr(160), "<160CHR>")
            Buffer = Buffer.Replace(Chr(161), "<161CHR>")
            Buffer = Buffer.Replace(Chr(162), "<162CHR>")
            Buffer = Buffer.Replace(Chr(163), "<163CHR>")
            Buffer = Buffer.Replace(Chr(164), "<164CHR>")
            Buffer = Buffer.Replace(Chr(165), "<165CHR>")
            Buffer = Buffer.Replace(Chr(166), "<166CHR>")
            Buffer = Buffer.Replace(Chr(167), "<167CHR>")
            Buffer = Buffer.Replace(Chr(168), "<168CHR>")
            Buffer = Buffer.Replace(Chr(169), "<169CHR>")
            Buffer = Buffer.Replace(Chr(170), "<170CHR>")
            Buffer = Buffer.Replace(Chr(171), "<171CHR>")
            Buffer = Buffer.Replace(Chr(172), "<172CHR>")
            Buffer = Buffer.Replace(Chr(173), "<173CHR>")
            Buffer = Buffer.Replace(Chr(174), "<174CHR>")
            Buffer = Buffer.Replace(Chr(175), "<175CHR>")
            Buffer = Buffer.Replace(Chr(176), "<176CHR>")
            Buffer = Buffer.Replace(Chr(177), "<177CHR>")
            Buffer = Buffer.Replace(Chr(178), "<178CHR>")
            Buffer = Buffer.Replace(Chr(179), "<179CHR>")
            Buffer = Buffer.Replace(Chr(180), "<180CHR>")
            Buffer = Buffer.Replace(Chr(181), "<181CHR>")
            Buffer = Buffer.Replace(Chr(182), "<182CHR>")
            Buffer = Buffer.Replace(Chr(183), "<183CHR>")
            Buffer = Buffer.Replace(Chr(184), "<184CHR>")
            Buffer = Buffer.Replace(Chr(185), "<185CHR>")
            Buffer = Buffer.Replace(Chr(186), "<186CHR>")
            Buffer = Buffer.Replace(Chr(187), "<187CHR>")
            Buffer = Buffer.Replace(Chr(188), "<188CHR>")
            Buffer = Buffer.Replace(Chr(189), "<189CHR>")
            Buffer = Buffer.Replace(Chr(190), "<190CHR>")
            Buffer = Buffer.Replace(Chr(191), "<191CHR>")
            Buffer = Buffer.Replace(Chr(192), "<192CHR>")
            Buffer = Buffer.Replace(Chr(193), "<193CHR>")
            Buffer = Buffer.Replace(Chr(194), "<194CHR>")
            Buffer = Buffer.Replace(Chr(195), "<195CHR>")
            Buffer = Buffer.Replace(Chr(196), "<196CHR>")
            Buffer = Buffer.Replace(Chr(197), "<197CHR>")
            Buffer = Buffer.Replace(Chr(198), "<198CHR>")
            Buffer = Buffer.Replace(Chr(199), "<199CHR>")
            Buffer = Buffer.Replace(Chr(200), "<200CHR>")
            Buffer = Buffer.Replace(Chr(201), "<201CHR>")
            Buffer = Buffer.Replace(Chr(202), "<202CHR>")
            Buffer = Buffer.Replace(Chr(203), "<203CHR>")
            Buffer = Buffer.Replace(Chr(204), "<204CHR>")
            Buffer = Buffer.Replace(Chr(205), "<205CHR>")
            Buffer = Buffer.Replace(Chr(206), "<206CHR>")
            Buffer = Buffer.Replace(Chr(207), "<207CHR>")
            Buffer = Buffer.Replace(Chr(208), "<208CHR>")
            Buffer = Buffer.Replace(Chr(209), "<209CHR>")
            Buffer = Buffer.Replace(Chr(210), "<210CHR>")
            Buffer = Buffer.Replace(Chr(211), "<211CHR>")
            Buffer = Buffer.Replace(Chr(212), "<212CHR>")
            Buffer = Buffer.Replace(Chr(213), "<213CHR>")
            Buffer = Buffer.Replace(Chr(214), "<214CHR>")
            Buffer = Buffer.Replace(Chr(215), "<215CHR>")
            Buffer = Buffer.Replace(Chr(216), "<216CHR>")
            Buffer = Buffer.Replace(Chr(217), "<217CHR>")
            Buffer = Buffer.Replace(Chr(218), "<218CHR>")
            Buffer = Buffer.Replace(Chr(219), "<219CHR>")
            Buffer = Buffer.Replace(Chr(220), "<220CHR>")
            Buffer = Buffer.Replace(Chr(221), "<221CHR>")
            Buffer = Buffer.Replace(Chr(222), "<222CHR>")
            Buffer = Buffer.Replace(Chr(223), "<223CHR>")
            Buffer = Buffer.Replace(Chr(224), "<224CHR>")
            Buffer = Buffer.Replace(Chr(225), "<225CHR>")
            Buffer = Buffer.Replace(Chr(226), "<226CHR>")
            Buffer = Buffer.Replace(Chr(227), "<227CHR>")
            Buffer = Buffer.Replace(Chr(228), "<228CHR>")
            Buffer = Buffer.Replace(Chr(229), "<229CHR>")
            Buffer = Buffer.Replace(Chr(230), "<230CHR>")
            Buffer = Buffer.Replace(Chr(231), "<231CHR>")
            Buffer = Buffer.Replace(Chr(232), "<232CHR>")
            Buffer = Buffer.Replace(Chr(233), "<233CHR>")
            Buffer = Buffer.Replace(Chr(234), "<234CHR>")
            Buffer = Buffer.Replace(Chr(235), "<235CHR>")
            Buffer = Buffer.Replace(Chr(236), "<236CHR>")
            Buffer = Buffer.Replace(Chr(237), "<237CHR>")
            Buffer = Buffer.Replace(Chr(238), "<238CHR>")
            Buffer = Buffer.Replace(Chr(239), "<239CHR>")
            Buffer = Buffer.Replace(Chr(240), "<240CHR>")
            Buffer = Buffer.Replace(Chr(241), "<241CHR>")
            Buffer = Buffer.Replace(Chr(242), "<242CHR>")
            Buffer = Buffer.Replace(Chr(243), "<243CHR>")
            Buffer = Buffer.Replace(Chr(244), "<244CHR>")
            Buffer = Buffer.Replace(Chr(245), "<245CHR>")
            Buffer = Buffer.Replace(Chr(246), "<246CHR>")
            Buffer = Buffer.Replace(Chr(247), "<247CHR>")
            Buffer = Buffer.Replace(Chr(248), "<248CHR>")
            Buffer = Buffer.Replace(Chr(249), "<249CHR>")
            Buffer = Buffer.Replace(Chr(250), "<250CHR>")
            Buffer = Buffer.Replace(Chr(251), "<251CHR>")
            Buffer = Buffer.Replace(Chr(252), "<252CHR>")
            Buffer = Buffer.Replace(Chr(253), "<253CHR>")
            Buffer = Buffer.Replace(Chr(254), "<254CHR>")
            Buffer = Buffer.Replace(Chr(255), "<255CHR>")

            Dim StartPos As Integer

            Dim StartLen As Integer

            Dim EndPos As Integer


            ' The marker length is the length of its text as configured; for example, "<2STX>"
            ' gives 6, so the value starts 6 characters after the marker position.
            StartLen = Delimiter.Length

            StartPos = InStr(Buffer, Delimiter, CompareMethod.Binary)
            ' Example: Buffer "<2STX>12.50<13CR>", start "<2STX>" (StartLen = 6), end "<13CR>". Then
            ' StartPos = 1, the end search starts at 7 and finds EndPos = 12, so ValueLen = 5 and Mid returns
            ' "12.50". With no start match StartPos is 0 and the end search starts at position StartLen.
            EndPos = InStr(StartPos + StartLen, Buffer, IIf(EndChar <> "", EndChar, Delimiter), CompareMethod.Binary)


            Dim ValueLen As Integer

            ' ValueLen is the length of the text between the two delimiters. It is negative when no end
            ' follows the start (EndPos = 0) and zero when the end comes straight after it.
            ValueLen = EndPos - (StartPos + StartLen)


            ' Error(a) covers the cases where no end marker follows the start marker, or the two
            ' markers are adjacent. An empty buffer also ends here: both searches return 0, so
            ' ValueLen is -StartLen.
            If ValueLen <= 0 Then
                MsgBox("Unable to read scale weight Error(a). Buffer='" & Buffer & "'", MsgBoxStyle.Information)
                Cursor.Current = Cursors.Default
                Exit Function
            End If

            ' Error(b) fires when the start marker begins at the last or second-to-last position
            ' of the buffer; for example, with a buffer length of 10, StartPos 9 or 10.
            If StartPos + 1 >= Len(Buffer) Then
                MsgBox("Unable to read scale weight. Error(b) Buffer='" & Buffer & "'", MsgBoxStyle.Information)
                Cursor.Current = Cursors.Default
                Exit Function
            End If

            ' Mid$ is 1-based, so StartPos + StartLen is the first character after the start
            ' marker, and ValueLen characters reach up to but not including the end marker.
            Dim str1 As String = Mid$(Buffer, StartPos + StartLen, ValueLen)

            ' This is reached with StartPos = 0 only when an end match was found, and ValueLen > 0 makes
            ' str1 non-empty. A missing start delimiter is therefore reported here rather than
            ' returning text taken from position StartLen.
            If StartPos = 0 Then
                If str1 <> "" Then
                    MsgBox("Unable to find delimiter '" & Delimiter & "' to read weight from scale.Buffer='" & Buffer & "'", MsgBoxStyle.Information)
                    Cursor.Current = Cursors.Default
                    Exit Function
                End If
            End If

            ' Every tag is removed from the extracted slice, so embedded padding and control
            ' characters vanish; for example, "<32SPC><32SPC>12.50" becomes "12.50". Literal text
            ' in the reading that happens to look like a tag is removed too.
            str1 = str1.Replace("<0NULL>", "")
            str1 = str1.Replace("<1SOH>", "")
            str1 = str1.Replace("<2STX>", "")
            str1 = str1.Replace("<3ETX>", "")
            str1 = str1.Replace("<4EOT>", "")
            str1 = str1.Replace("<5ENQ>", "")
            str1 = str1.Replace("<6ACK>", "")
            str1 = str1.Replace("<7BEL>", "")
            str1 = str1.Replace("<8BS>", "")
            str1 = str1.Replace("<9TAB>", "")
            str1 = str1.Replace("<10LF>", "")
            str1 = str1.Replace("<11VT>", "")
            str1 = str1.Replace("<12FF>", "")
            str1 = str1.Replace("<13CR>", "")
            str1 = str1.Replace("<14SO>", "")
            str1 = str1.Replace("<15SI>", "")
            str1 = str1.Replace("<16DLE>", "")
            str1 = str1.Replace("<17DC1>", "")
            str1 = str1.Replace("<18DC2>", "")
            str1 = str1.Replace("<19DC3>", "")
            str1 = str1.Replace("<20DC4>", "")
            str1 = str1.Replace("<21NAK>", "")
            str1 = str1.Replace("<22SYN>", "")
            str1 = str1.Replace("<23ETB>", "")
            str1 = str1.Replace("<24CAN>", "")
            str1 = str1.Replace("<25EM>", "")
            str1 = str1.Replace("<26SUB>", "")
            str1 = str1.Replace("<27ESC>", "")
            str1 = str1.Replace("<28FS>", "")
            str1 = str1.Replace("<29GS>", "")
            str1 = str1.Replace("<30RS>", "")
            str1 = str1.Replace("<31US>", "")
            str1 = str1.Replace("<32SPC>", "")

            str1 = str1.Replace("<127DEL>", "")

            str1 = str1.Replace("<128CHR>", "")
            str1 = str1.Replace("<129CHR>", "")
            str1 = str1.Replace("<130CHR>", "")
            str1 = str1.Replace("<131CHR>", "")
            str1 = str1.Replace("<132CHR>", "")
            str1 = str1.Replace("<133CHR>", "")
            str1 = str1.Replace("<134CHR>", "")
            str1 = str1.Replace("<135CHR>", "")
            str1 = str1.Replace("<136CHR>", "")
            str1 = str1.Replace("<137CHR>", "")
            str1 = str1.Replace("<138CHR>", "")
            str1 = str1.Replace("<139CHR>", "")
            str1 = str1.Replace("<140CHR>", "")
            str1 = str1.Replace("<141CHR>", "")
            str1 = str1.Replace("<142CHR>", "")
            str1 = str1.Replace("<143CHR>", "")
            str1 = str1.Replace("<144CHR>", "")
            str1 = str1.Replace("<145CHR>", "")
            str1 = str1.Replace("<146CHR>", "")
            str1 = str1.Replace("<147CHR>", "")
            str1 = str1.Replace("<148CHR>", "")
            str1 = str1.Replace("<149CHR>", "")
            str1 = str1.Replace("<150CHR>", "")
            str1 = str1.Replace("<151CHR>", "")
            str1 = str1.Replace("<152CHR>", "")
            str1 = str1.Replace("<153CHR>", "")
            str1 = str1.Replace("<154CHR>", "")
            str1 = str1.Replace("<155CHR>", "")
            str1 = str1.Replace("<156CHR>", "")
            str1 = str1.Replace("<157CHR>", "")
            str1 = str1.Replace("<158CHR>", "")
            str1 = str1.Replace("<159CHR>", "")
            str1 = str1.Replace("<160CHR>", "")
            str1 = str1.Replace("<161CHR>", "")
            str1 = str1.Replace("<162CHR>", "")
            str1 = str1.Replace("<163CHR>", "")
            str1 = str1.Replace("<164CHR>", "")
            str1 = str1.Replace("<165CHR>", "")
            str1 = str1.Replace("<166CHR>", "")
            str1 = str1.Replace("<167CHR>", "")
            str1 = str1.Replace("<168CHR>", "")
            str1 = str1.Replace("<169CHR>", "")
            str1 = str1.Replace("<170CHR>", "")
            str1 = str1.Replace("<171CHR>", "")
            str1 = str1.Replace("<172CHR>", "")
            str1 = str1.Replace("<173CHR>", "")
            str1 = str1.Replace("<174CHR>", "")
            str1 = str1.Replace("<175CHR>", "")
            str1 = str1.Replace("<176CHR>", "")
            str1 = str1.Replace("<177CHR>", "")
            str1 = str1.Replace("<178CHR>", "")
            str1 = str1.Replace("<179CHR>", "")
            str1 = str1.Replace("<180CHR>", "")
            str1 = str1.Replace("<181CHR>", "")
            str1 = str1.Replace("<182CHR>", "")
            str1 = str1.Replace("<183CHR>", "")
            str1 = str1.Replace("<184CHR>", "")
            str1 = str1.Replace("<185CHR>", "")
            str1 = str1.Replace("<186CHR>", "")
            str1 = str1.Replace("<187CHR>", "")
            str1 = str1.Replace("<188CHR>", "")
            str1 = str1.Replace("<189CHR>", "")
            str1 = str1.Replace("<190CHR>", "")
            str1 = str1.Replace("<191CHR>", "")
            str1 = str1.Replace("<192CHR>", "")
            str1 = str1.Replace("<193CHR>", "")
            str1 = str1.Replace("<194CHR>", "")
            str1 = str1.Replace("<195CHR>", "")
            str1 = str1.Replace("<196CHR>", "")
            str1 = str1.Replace("<197CHR>", "")
            str1 = str1.Replace("<198CHR>", "")
            str1 = str1.Replace("<199CHR>", "")
            str1 = str1.Replace("<200CHR>", "")
            str1 = str1.Replace("<201CHR>", "")
            str1 = str1.Replace("<202CHR>", "")
            str1 = str1.Replace("<203CHR>", "")
            str1 = str1.Replace("<204CHR>", "")
            str1 = str1.Replace("<205CHR>", "")
            str1 = str1.Replace("<206CHR>", "")
            str1 = str1.Replace("<207CHR>", "")
            str1 = str1.Replace("<208CHR>", "")
            str1 = str1.Replace("<209CHR>", "")
            str1 = str1.Replace("<210CHR>", "")
            str1 = str1.Replace("<211CHR>", "")
            str1 = str1.Replace("<212CHR>", "")
            str1 = str1.Replace("<213CHR>", "")
            str1 = str1.Replace("<214CHR>", "")
            str1 = str1.Replace("<215CHR>", "")
            str1 = str1.Replace("<216CHR>", "")
            str1 = str1.Replace("<217CHR>", "")
            str1 = str1.Replace("<218CHR>", "")
            str1 = str1.Replace("<219CHR>", "")
            str1 = str1.Replace("<220CHR>", "")
            str1 = str1.Replace("<221CHR>", "")
            str1 = str1.Replace("<222CHR>", "")
            str1 = str1.Replace("<223CHR>", "")
            str1 = str1.Replace("<224CHR>", "")
            str1 = str1.Replace("<225CHR>", "")
            str1 = str1.Replace("<226CHR>", "")
            str1 = str1.Replace("<227CHR>", "")
            str1 = str1.Replace("<228CHR>", "")
            str1 = str1.Replace("<229CHR>", "")
            str1 = str1.Replace("<230CHR>", "")
            str1 = str1.Replace("<231CHR>", "")
            str1 = str1.Replace("<232CHR>", "")
            str1 = str1.Replace("<233CHR>", "")
            str1 = str1.Replace("<234CHR>", "")
            str1 = str1.Replace("<235CHR>", "")
            str1 = str1.Replace("<236CHR>", "")
            str1 = str1.Replace("<237CHR>", "")
            str1 = str1.Replace("<238CHR>", "")
            str1 = str1.Replace("<239CHR>", "")
            str1 = str1.Replace("<240CHR>", "")
            str1 = str1.Replace("<241CHR>", "")
            str1 = str1.Replace("<242CHR>", "")
            str1 = str1.Replace("<243CHR>", "")
            str1 = str1.Replace("<244CHR>", "")
            str1 = str1.Replace("<245CHR>", "")
            str1 = str1.Replace("<246CHR>", "")
            str1 = str1.Replace("<247CHR>", "")
            str1 = str1.Replace("<248CHR>", "")
            str1 = str1.Replace("<249CHR>", "")
            str1 = str1.Replace("<250CHR>", "")
            str1 = str1.Replace("<251CHR>", "")
            str1 = str1.Replace("<252CHR>", "")
            str1 = str1.Replace("<253CHR>", "")
            str1 = str1.Replace("<254CHR>", "")
            str1 = str1.Replace("<255CHR>", "")

            Dim val1 As Double

            ' Val reads the leading numeric part, always uses "." as the decimal separator, and
            ' stops at the first character it cannot use. So "12.50kg" gives 12.5, and text with
            ' no leading digits gives 0.
            val1 = Val(str1)

            ' The Double is converted implicitly to the String return type, so trailing zeros are
            ' lost ("12.50" is returned as "12.5"), and the result formatting follows the current
            ' culture.
            Scale_GetWt = val1

            Cursor.Current = Cursors.Default

        Catch ex As IO.IOException
            ErrorHandler("General", "Scale_GetWt", "", 1, ex)
        Catch ex As Exception

            Cursor.Current = Cursors.Default

            ' A Win32Exception is looked for both as the exception itself and one level down as
            ' its InnerException.
            Dim w32ex As ComponentModel.Win32Exception
            w32ex = TryCast(ex, ComponentModel.Win32Exception)

            If IsNothing(w32ex) Then
                w32ex = TryCast(ex.InnerException, ComponentModel.Win32Exception)
            End If

            If Not IsNothing(w32ex) Then
                ' Only ErrorCode 8005 gets the "already open" message and an early exit. Any other
                ' code, or an exception without a Win32Exception, is passed to ErrorHandler.
                Select Case w32ex.ErrorCode
                    Case 8005
                        MsgBox("Port Number " & PortNumber & " is already open." _
                            & vbCrLf & "Unable to obatin scale weight." _
                            & vbCrLf _
                            & vbCrLf & "Please notify valneFen about this issue.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Error")

                        ' The port is closed here before exiting; the Finally block repeats the
                        ' same check and finds the port already closed.
                        If Not IsNothing(fScaleInput) Then
                            If fScaleInput.Com1.IsOpen Then fScaleInput.Com1.Close()
                        End If
                        Exit Function
                    Case Else
                        ErrorHandler("General", "Scale_GetWt", "", 1, ex)
                End Select
            Else
                ErrorHandler("General", "Scale_GetWt", "", 1, ex)
            End If
        Finally

            ' Runs on every exit, including Exit Function inside the Try and both Catch paths. It
            ' closes the serial port whenever the normal path did not reach Close; on the normal
            ' path fScaleInput is already Nothing.
            If Not IsNothing(fScaleInput) Then
                If fScaleInput.Com1.IsOpen Then fScaleInput.Com1.Close()
            End If

        End Try

    End Function

#End Region

End Module
