Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Reads one burst of data from a scale over a serial port or a TCP connection and shows it in a
''' text box, with control characters, spaces, DEL and codes 128 to 255 written as numbered tags
''' such as &lt;13CR&gt;. ReadScaleData does the reading and tagging and reports success as a
''' Boolean. The serial path polls the form's Com1 port in three passes, while the network path
''' decodes one reply and cuts it into tagged lines. AsciiFlag is the one piece of state the
''' handlers share: Load sets it to "ON", the toggle handler flips it as it rewrites the box, and
''' the clear, copy and close handlers leave it alone.
''' </summary>
Public Class frmScaleReadInput
    ''' <summary>
    ''' "ON" means the box shows tags and "OFF" means it shows raw characters. Any other value,
    ''' including the initial empty string, is treated like "OFF" by the toggle, so the next click
    ''' tags the text.
    ''' </summary>
    Public AsciiFlag As String = String.Empty

    ''' <summary>
    ''' This reads one burst from the scale described by ScaleSettings, a '|'-separated settings record,
    ''' and shows it with control and high characters as tags. Field 8 picks the transport. The
    ''' serial branch uses fields 1 to 5, and every other value uses fields 9 and 10 over TCP. It
    ''' returns True when data was read. It returns False when a setting is missing, when a
    ''' connection error is reported, or in silent mode when too little serial data came back.
    ''' </summary>
    Public Function ReadScaleData(ByVal ScaleSettings As String, f As frmScaleReadInput, Optional ByVal bSilentMode As Boolean = False) As Boolean
        ' Assigning to the function name sets the return value without leaving the function, so
        ' each Exit Function below returns whatever was last stored here. True is assigned in only
        ' two places: after the serial loop, and inside the network slicing loop.
        ReadScaleData = False

        ' Set from the baud rate below and used only once, as the argument to Thread.Sleep after
        ' Com1.Close. The network branch never reads it.
        Dim SleepAlloc As Integer
        ' Both branches use this variable for different jobs. The serial loop holds each
        ' ReadExisting result in it, and the network loop gathers the raw characters of the
        ' current slice in it. It is never initialised, but VB's & treats Nothing as an empty
        ' string, so the first append still works.
        Dim strTemp As String
        ' All received text collects here. The serial branch only appends to it and tags it in
        ' place. The network branch replaces it with the decoded reply and then cuts processed
        ' slices out of it. Starting it as "" matters there: if the connection throws, the slicing
        ' loop sees length 0 and makes no pass.
        Dim OutT = ""
        ' The serial polling loop and the network slicing loop both use this counter, and the
        ' network loop also moves it by hand to end early.
        Dim i As Integer

        Dim dataOut = ""
        ' Builds the network result, one tagged slice per line. It is written to the box after
        ' each slice, so the display grows line by line.
        Dim dataLine = ""

        Dim connectionType As String

        Dim strPortNum As String
        Dim Baud As String
        Dim Parity As String
        Dim DB As String
        Dim SB As String

        ' This lookup runs before the Try, so an exception from this call would not be logged by
        ' the handlers below and would pass straight to the caller. The port has not been touched
        ' at this point.
        connectionType = PublicFunctions.GetField(ScaleSettings, 8, "|")

        ' Any exception not handled inside, such as a bad number, a port that will not open or an
        ' out-of-range setting, is logged by General.ErrorHandler. The function then returns what
        ' ReadScaleData held, which is False unless it was already set.
        Try
            ' The two branches write to different text boxes and become True under different
            ' rules. The serial branch decides once, after all its passes. The network branch
            ' becomes True as soon as one slice has content.
            Select Case connectionType
                Case "Serial"

                    ' This is set when a pass in silent mode collects fewer than 50 characters.
                    Dim bFlgNoDataReturned As Boolean = False

                    ' All five fields are fetched before any check, and the checks run in field
                    ' order. Filling in one missing setting can therefore reveal the next missing
                    ' one on the following call.
                    strPortNum = PublicFunctions.GetField(ScaleSettings, 1, "|")
                    Baud = PublicFunctions.GetField(ScaleSettings, 2, "|")
                    Parity = PublicFunctions.GetField(ScaleSettings, 3, "|")
                    DB = PublicFunctions.GetField(ScaleSettings, 4, "|")
                    SB = PublicFunctions.GetField(ScaleSettings, 5, "|")
                    ' Only the first missing field is reported, in this order. The message box is
                    ' shown even in silent mode, and the function returns False.
                    If strPortNum = "" Then
                        ' MsgBox is modal, so the caller is held here until the user closes the
                        ' box. No port property has been set yet.
                        MsgBox("Missing 'Port Number'." & vbNewLine & "Please go to Setup to complete the scale setup.",
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Missing Scale Settings")
                        ' Leaving here still runs the Finally block, which closes Com1 only if it
                        ' is already open; this call has not opened it.
                        Exit Function
                    ElseIf Baud = "" Then
                        MsgBox("Missing 'Baud Rate'." & vbNewLine & "Please go to Setup to complete the scale setup.",
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Missing Scale Settings")
                        Exit Function
                    ElseIf Parity = "" Then
                        MsgBox("Missing 'Parity'." & vbNewLine & "Please go to Setup to complete the scale setup.",
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Missing Scale Settings")
                        Exit Function
                    ElseIf DB = "" Then
                        MsgBox("Missing 'Data Bit'." & vbNewLine & "Please go to Setup to complete the scale setup.",
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Missing Scale Settings")
                        Exit Function
                    ElseIf SB = "" Then
                        MsgBox("Missing 'Stop Bit'." & vbNewLine & "Please go to Setup to complete the scale setup.",
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Missing Scale Settings")
                        ' This is the last check. Once it passes, all five fields are non-empty,
                        ' but they are not yet known to be valid numbers or names.
                        Exit Function
                    End If

                    ' Example: a port field of "3" gives the port name "COM3".
                    Com1.PortName = "COM" & strPortNum
                    ' CInt throws InvalidCastException for text that is not numeric. SerialPort
                    ' also refuses a baud rate of zero or less and data bits outside 5 to 8.
                    Com1.BaudRate = CInt(Baud)
                    ' Example: a data-bit field of "8" gives 8. The properties are set one after
                    ' another, so an exception on one leaves the later ones as an earlier call
                    ' left them, and the Open below is never reached.
                    Com1.DataBits = CInt(DB)
                    ' PublicFunctions.ConvertParity maps the parity text to the enum, and that
                    ' function decides which spellings are accepted.
                    Com1.Parity = PublicFunctions.ConvertParity(Parity)
                    ' A String converted to an enum in VB goes through its numeric value, so "1"
                    ' gives One, "2" gives Two and "3" gives OnePointFive. A name such as "One"
                    ' does not convert and throws. "0" gives None, which SerialPort refuses with
                    ' ArgumentOutOfRangeException. Both errors reach the general handler.
                    Com1.StopBits = CType(SB, System.IO.Ports.StopBits)
                    ' Only 9600 and 2400 set a pause. Any other rate leaves SleepAlloc at 0, so no
                    ' wait follows the Close.
                    Select Case Com1.BaudRate
                        Case 9600
                            SleepAlloc = 250
                        ' Example: a baud field of "2400" becomes 2400 through CInt and matches
                        ' this case. The fixed waiting for that read is then 1000 ms before
                        ' polling plus 750 ms after closing, 1750 ms in all.
                        Case 2400
                            SleepAlloc = 750
                    End Select

                    ' Open uses every property set above. If the port name does not exist or
                    ' another program holds the port, Open throws, and control passes straight to
                    ' the outer handlers without either sleep.
                    Com1.Open()

                    ' The one-second wait lets the scale fill the receive buffer before polling
                    ' starts.
                    Thread.Sleep(1000)
                    Dim loopCount As Integer
                    ' loopCount is raised at the top of each pass, so it reads 1, 2 and 3 on the
                    ' three passes. The check after tagging ends the loop once it reaches 3.
                    loopCount = 0
                    ' The loop makes at most three passes. OutT is not reset between passes, so
                    ' each pass re-tags and shows everything gathered so far.
                    While True
                        loopCount = loopCount + 1
                        ' Each pass runs i from 1 to 100000. The whole read, sleeps included, runs
                        ' on the calling thread and blocks it until the loop ends.
                        For i = 1 To 100000

                            ' ReadExisting returns at once with whatever is buffered, often "". A
                            ' pass is therefore 100000 quick polls, and how long it lasts depends
                            ' on machine speed rather than on a set time.
                            strTemp = Com1.ReadExisting()
                            ' Data that arrives in several bursts is simply joined, so a reading
                            ' split across polls ends up contiguous in OutT.
                            OutT = OutT & strTemp

                            ' Collecting more than 100000 characters ends reading at once.
                            If OutT.Length > 100000 Then
                                ' Leaving the loop here skips the tagging and display below. The
                                ' text box keeps whatever an earlier pass wrote, and the port is
                                ' still closed after the loop.
                                Exit While
                            End If
                        Next
                        ' bFlgNoDataReturned follows the latest checked pass, so silent mode
                        ' returns False only when that pass is short. Outside silent
                        ' mode the message is shown and the function still returns True.
                        If OutT.Length < 50 Then
                            ' In this branch OutT never shrinks, and every tag is longer than the
                            ' character it replaces. Once a pass reaches 50 characters, every
                            ' later checked pass does too. The flag can therefore only go from
                            ' True to False, and it ends True only when every checked pass stayed
                            ' under 50.
                            If bSilentMode Then
                                ' If the 100000-character limit ends reading in a later pass, that
                                ' pass is never checked, and the flag keeps the value set here.
                                bFlgNoDataReturned = True
                            Else
                                ' The message replaces any earlier text in the box, but OutT keeps
                                ' its data. A later pass that brings the total to 50 then
                                ' overwrites the message with tagged text.
                                txtScaleData.Text = "The scale did not return sufficient data.  Please check your settings, and try again"
                            End If
                        Else
                            ' Clearing the flag here undoes a short earlier pass, so in silent
                            ' mode a scale that starts slowly still counts as a success.
                            bFlgNoDataReturned = False
                            ' Concatenating "" turns the Char from Chr into a String, so the
                            ' String overload of Replace is used. Every tag holds only '<',
                            ' digits, capital letters and '>', and none of these is in the
                            ' replaced set. That is why tagging the growing OutT again on later
                            ' passes leaves earlier tags as they are. A tag that contained a space
                            ' or a control character would be tagged a second time.
                            OutT = OutT.Replace(Chr(0) & "", "<0NULL>")
                            ' Each pass that reaches this point makes 162 whole-string Replace
                            ' calls over OutT: 33 for codes 0 to 32, one for 127, and 128 for
                            ' codes 128 to 255. Codes 33 to 126 are not in the table and appear as
                            ' sent.
                            OutT = OutT.Replace(Chr(1) & "", "<1SOH>")
                            OutT = OutT.Replace(Chr(2) & "", "<2STX>")
                            OutT = OutT.Replace(Chr(3) & "", "<3ETX>")
                            OutT = OutT.Replace(Chr(4) & "", "<4EOT>")
                            OutT = OutT.Replace(Chr(5) & "", "<5ENQ>")
                            OutT = OutT.Replace(Chr(6) & "", "<6ACK>")
                            OutT = OutT.Replace(Chr(7) & "", "<7BEL>")
                            OutT = OutT.Replace(Chr(8) & "", "<8BS>")
                            OutT = OutT.Replace(Chr(9) & "", "<9TAB>")
                            ' Example: a reply of "+12.5kg" followed by CR and LF ends up as
                            ' "+12.5kg<13CR><10LF>", with each code tagged where it stood.
                            OutT = OutT.Replace(Chr(10) & "", "<10LF>")
                            OutT = OutT.Replace(Chr(11) & "", "<11VT>")
                            OutT = OutT.Replace(Chr(12) & "", "<12FF>")
                            OutT = OutT.Replace(Chr(13) & "", "<13CR>")
                            OutT = OutT.Replace(Chr(14) & "", "<14SO>")
                            OutT = OutT.Replace(Chr(15) & "", "<15SI>")
                            OutT = OutT.Replace(Chr(16) & "", "<16DLE>")
                            OutT = OutT.Replace(Chr(17) & "", "<17DC1>")
                            OutT = OutT.Replace(Chr(18) & "", "<18DC2>")
                            OutT = OutT.Replace(Chr(19) & "", "<19DC3>")
                            OutT = OutT.Replace(Chr(20) & "", "<20DC4>")
                            OutT = OutT.Replace(Chr(21) & "", "<21NAK>")
                            OutT = OutT.Replace(Chr(22) & "", "<22SYN>")
                            OutT = OutT.Replace(Chr(23) & "", "<23ETB>")
                            OutT = OutT.Replace(Chr(24) & "", "<24CAN>")
                            OutT = OutT.Replace(Chr(25) & "", "<25EM>")
                            OutT = OutT.Replace(Chr(26) & "", "<26SUB>")
                            OutT = OutT.Replace(Chr(27) & "", "<27ESC>")
                            OutT = OutT.Replace(Chr(28) & "", "<28FS>")
                            OutT = OutT.Replace(Chr(29) & "", "<29GS>")
                            OutT = OutT.Replace(Chr(30) & "", "<30RS>")
                            OutT = OutT.Replace(Chr(31) & "", "<31US>")
                            ' Spaces are tagged as well, so a padded value such as "  12.5" shows
                            ' as "<32SPC><32SPC>12.5".
                            OutT = OutT.Replace(Chr(32) & "", "<32SPC>")
                            ' DEL is the only code between the space and 128 that gets a tag.
                            OutT = OutT.Replace(Chr(127) & "", "<127DEL>")
                            ' For 128 to 255, Chr maps through the system ANSI code page. Which
                            ' character each <nnnCHR> tag stands for therefore depends on that
                            ' code page, and so does the round trip in the toggle.
                            OutT = OutT.Replace(Chr(128) & "", "<128CHR>")
                            OutT = OutT.Replace(Chr(129) & "", "<129CHR>")
                            OutT = OutT.Replace(Chr(130) & "", "<130CHR>")
                            OutT = OutT.Replace(Chr(131) & "", "<131CHR>")
                            OutT = OutT.Replace(Chr(132) & "", "<132CHR>")
                            OutT = OutT.Replace(Chr(133) & "", "<133CHR>")
                            OutT = OutT.Replace(Chr(134) & "", "<134CHR>")
                            OutT = OutT.Replace(Chr(135) & "", "<135CHR>")
                            OutT = OutT.Replace(Chr(136) & "", "<136CHR>")
                            OutT = OutT.Replace(Chr(137) & "", "<137CHR>")
                            OutT = OutT.Replace(Chr(138) & "", "<138CHR>")
                            OutT = OutT.Replace(Chr(139) & "", "<139CHR>")
                            OutT = OutT.Replace(Chr(140) & "", "<140CHR>")
                            OutT = OutT.Replace(Chr(141) & "", "<141CHR>")
                            OutT = OutT.Replace(Chr(142) & "", "<142CHR>")
                            OutT = OutT.Replace(Chr(143) & "", "<143CHR>")
                            OutT = OutT.Replace(Chr(144) & "", "<144CHR>")
                            OutT = OutT.Replace(Chr(145) & "", "<145CHR>")
                            OutT = OutT.Replace(Chr(146) & "", "<146CHR>")
                            OutT = OutT.Replace(Chr(147) & "", "<147CHR>")
                            OutT = OutT.Replace(Chr(148) & "", "<148CHR>")
                            OutT = OutT.Replace(Chr(149) & "", "<149CHR>")
                            OutT = OutT.Replace(Chr(150) & "", "<150CHR>")
                            OutT = OutT.Replace(Chr(151) & "", "<151CHR>")
                            OutT = OutT.Replace(Chr(152) & "", "<152CHR>")
                            OutT = OutT.Replace(Chr(153) & "", "<153CHR>")
                            OutT = OutT.Replace(Chr(154) & "", "<154CHR>")
                            OutT = OutT.Replace(Chr(155) & "", "<155CHR>")
                            OutT = OutT.Replace(Chr(156) & "", "<156CHR>")
                            OutT = OutT.Replace(Chr(157) & "", "<157CHR>")
                            OutT = OutT.Replace(Chr(158) & "", "<158CHR>")
                            OutT = OutT.Replace(Chr(159) & "", "<159CHR>")
                            OutT = OutT.Replace(Chr(160) & "", "<160CHR>")
                            OutT = OutT.Replace(Chr(161) & "", "<161CHR>")
                            OutT = OutT.Replace(Chr(162) & "", "<162CHR>")
                            OutT = OutT.Replace(Chr(163) & "", "<163CHR>")
                            OutT = OutT.Replace(Chr(164) & "", "<164CHR>")
                            OutT = OutT.Replace(Chr(165) & "", "<165CHR>")
                            OutT = OutT.Replace(Chr(166) & "", "<166CHR>")
                            OutT = OutT.Replace(Chr(167) & "", "<167CHR>")
                            OutT = OutT.Replace(Chr(168) & "", "<168CHR>")
                            OutT = OutT.Replace(Chr(169) & "", "<169CHR>")
                            OutT = OutT.Replace(Chr(170) & "", "<170CHR>")
                            OutT = OutT.Replace(Chr(171) & "", "<171CHR>")
                            OutT = OutT.Replace(Chr(172) & "", "<172CHR>")
                            OutT = OutT.Replace(Chr(173) & "", "<173CHR>")
                            OutT = OutT.Replace(Chr(174) & "", "<174CHR>")
                            OutT = OutT.Replace(Chr(175) & "", "<175CHR>")
                            OutT = OutT.Replace(Chr(176) & "", "<176CHR>")
                            OutT = OutT.Replace(Chr(177) & "", "<177CHR>")
                            OutT = OutT.Replace(Chr(178) & "", "<178CHR>")
                            OutT = OutT.Replace(Chr(179) & "", "<179CHR>")
                            OutT = OutT.Replace(Chr(180) & "", "<180CHR>")
                            OutT = OutT.Replace(Chr(181) & "", "<181CHR>")
                            OutT = OutT.Replace(Chr(182) & "", "<182CHR>")
                            OutT = OutT.Replace(Chr(183) & "", "<183CHR>")
                            OutT = OutT.Replace(Chr(184) & "", "<184CHR>")
                            OutT = OutT.Replace(Chr(185) & "", "<185CHR>")
                            OutT = OutT.Replace(Chr(186) & "", "<186CHR>")
                            OutT = OutT.Replace(Chr(187) & "", "<187CHR>")
                            OutT = OutT.Replace(Chr(188) & "", "<188CHR>")
                            OutT = OutT.Replace(Chr(189) & "", "<189CHR>")
                            OutT = OutT.Replace(Chr(190) & "", "<190CHR>")
                            OutT = OutT.Replace(Chr(191) & "", "<191CHR>")
                            OutT = OutT.Replace(Chr(192) & "", "<192CHR>")
                            OutT = OutT.Replace(Chr(193) & "", "<193CHR>")
                            OutT = OutT.Replace(Chr(194) & "", "<194CHR>")
                            OutT = OutT.Replace(Chr(195) & "", "<195CHR>")
                            OutT = OutT.Replace(Chr(196) & "", "<196CHR>")
                            OutT = OutT.Replace(Chr(197) & "", "<197CHR>")
                            OutT = OutT.Replace(Chr(198) & "", "<198CHR>")
                            OutT = OutT.Replace(Chr(199) & "", "<199CHR>")
                            OutT = OutT.Replace(Chr(200) & "", "<200CHR>")
                            OutT = OutT.Replace(Chr(201) & "", "<201CHR>")
                            OutT = OutT.Replace(Chr(202) & "", "<202CHR>")
                            OutT = OutT.Replace(Chr(203) & "", "<203CHR>")
                            OutT = OutT.Replace(Chr(204) & "", "<204CHR>")
                            OutT = OutT.Replace(Chr(205) & "", "<205CHR>")
                            OutT = OutT.Replace(Chr(206) & "", "<206CHR>")
                            OutT = OutT.Replace(Chr(207) & "", "<207CHR>")
                            OutT = OutT.Replace(Chr(208) & "", "<208CHR>")
                            OutT = OutT.Replace(Chr(209) & "", "<209CHR>")
                            OutT = OutT.Replace(Chr(210) & "", "<210CHR>")
                            OutT = OutT.Replace(Chr(211) & "", "<211CHR>")
                            OutT = OutT.Replace(Chr(212) & "", "<212CHR>")
                            OutT = OutT.Replace(Chr(213) & "", "<213CHR>")
                            OutT = OutT.Replace(Chr(214) & "", "<214CHR>")
                            OutT = OutT.Replace(Chr(215) & "", "<215CHR>")
                            OutT = OutT.Replace(Chr(216) & "", "<216CHR>")
                            OutT = OutT.Replace(Chr(217) & "", "<217CHR>")
                            OutT = OutT.Replace(Chr(218) & "", "<218CHR>")
                            OutT = OutT.Replace(Chr(219) & "", "<219CHR>")
                            OutT = OutT.Replace(Chr(220) & "", "<220CHR>")
                            OutT = OutT.Replace(Chr(221) & "", "<221CHR>")
                            OutT = OutT.Replace(Chr(222) & "", "<222CHR>")
                            OutT = OutT.Replace(Chr(223) & "", "<223CHR>")
                            OutT = OutT.Replace(Chr(224) & "", "<224CHR>")
                            OutT = OutT.Replace(Chr(225) & "", "<225CHR>")
                            OutT = OutT.Replace(Chr(226) & "", "<226CHR>")
                            OutT = OutT.Replace(Chr(227) & "", "<227CHR>")
                            OutT = OutT.Replace(Chr(228) & "", "<228CHR>")
                            OutT = OutT.Replace(Chr(229) & "", "<229CHR>")
                            OutT = OutT.Replace(Chr(230) & "", "<230CHR>")
                            OutT = OutT.Replace(Chr(231) & "", "<231CHR>")
                            OutT = OutT.Replace(Chr(232) & "", "<232CHR>")
                            OutT = OutT.Replace(Chr(233) & "", "<233CHR>")
                            OutT = OutT.Replace(Chr(234) & "", "<234CHR>")
                            OutT = OutT.Replace(Chr(235) & "", "<235CHR>")
                            OutT = OutT.Replace(Chr(236) & "", "<236CHR>")
                            OutT = OutT.Replace(Chr(237) & "", "<237CHR>")
                            OutT = OutT.Replace(Chr(238) & "", "<238CHR>")
                            OutT = OutT.Replace(Chr(239) & "", "<239CHR>")
                            OutT = OutT.Replace(Chr(240) & "", "<240CHR>")
                            OutT = OutT.Replace(Chr(241) & "", "<241CHR>")
                            OutT = OutT.Replace(Chr(242) & "", "<242CHR>")
                            OutT = OutT.Replace(Chr(243) & "", "<243CHR>")
                            OutT = OutT.Replace(Chr(244) & "", "<244CHR>")
                            OutT = OutT.Replace(Chr(245) & "", "<245CHR>")
                            OutT = OutT.Replace(Chr(246) & "", "<246CHR>")
                            OutT = OutT.Replace(Chr(247) & "", "<247CHR>")
                            OutT = OutT.Replace(Chr(248) & "", "<248CHR>")
                            OutT = OutT.Replace(Chr(249) & "", "<249CHR>")
                            OutT = OutT.Replace(Chr(250) & "", "<250CHR>")
                            OutT = OutT.Replace(Chr(251) & "", "<251CHR>")
                            OutT = OutT.Replace(Chr(252) & "", "<252CHR>")
                            OutT = OutT.Replace(Chr(253) & "", "<253CHR>")
                            OutT = OutT.Replace(Chr(254) & "", "<254CHR>")
                            ' This is the last of the 128 high-range entries. Every code from 128
                            ' to 255 gets the same <nnnCHR> form, and only the number tells them
                            ' apart.
                            OutT = OutT.Replace(Chr(255) & "", "<255CHR>")
                            ' The box now holds tagged text, whatever AsciiFlag says.
                            txtScaleData.Text = OutT
                        End If
                        ' The loop exits after the third pass.
                        If loopCount > 2 Then
                            ' This Exit While is the normal way out of the loop. The other way out
                            ' is the 100000-character limit inside the For loop.
                            Exit While
                        End If
                    End While



                    ' The port is closed before the pause and before the return value is decided.
                    ' The Finally block then finds it closed and does nothing more.
                    Com1.Close()
                    ' The pause after Close is 250 ms at 9600 baud and 750 ms at 2400.
                    Thread.Sleep(SleepAlloc)
                    ' Returning here leaves ReadScaleData False. This happens only in silent mode
                    ' after a short pass.
                    If bSilentMode And bFlgNoDataReturned Then
                        ' ReadScaleData is still False from the top, because the serial branch
                        ' sets it only in the Else below.
                        Exit Function
                    Else
                        'Set the flag to true to indicate we got something
                        ReadScaleData = True
                    End If

                ' Any transport value other than "Serial", including an empty field, is read over
                ' TCP.
                Case Else

                    ' Field 9 is passed to TcpClient as given. TcpClient accepts either a host
                    ' name, which it resolves, or an address in text form.
                    Dim strIP As String = ""
                    Dim strASCII As String = ""
                    ' Both markers start empty, and nothing in this method assigns them. That
                    ' selects the no-marker path below: each slice starts at position 1 and runs
                    ' to the end of OutT.
                    Dim strBegin As String = ""
                    Dim strEnd As String = ""
                    ' Convert.ToInt32 on a Decimal rounds half to even, so 9100.5 gives 9100 and
                    ' 9101.5 gives 9102. A port outside 0 to 65535 makes TcpClient throw
                    ' ArgumentOutOfRangeException. The inner Catch blocks do not handle that, so
                    ' it reaches the outer handler.
                    Dim dblPort As Decimal = 0
                    ' dblBegin and dblEnd are 1-based character positions into OutT, the same
                    ' counting that InStr and Mid use.
                    Dim dblBegin As Integer = 0
                    Dim dblEnd As Integer = 0
                    Dim k As Integer = 0
                    ' This receives the tagged form of the current slice, while strTemp receives
                    ' its raw form. Both are cleared after each slice.
                    Dim tmpDataLine As String = ""
                    ' Field 9 is the host and field 10 the port.
                    strIP = PublicFunctions.GetField(ScaleSettings, 9, "|")
                    ' PublicFunctions.CnvNum turns the port field into a Decimal. The conversion
                    ' to Int32 happens only when the client is created.
                    dblPort = PublicFunctions.CnvNum(PublicFunctions.GetField(ScaleSettings, 10, "|"))
                    ' VB names are case-insensitive, so inside this Case the local err hides the
                    ' Err object. The filter on the outer Catch lies outside this scope and still
                    ' reads Err.
                    Dim err As String = ""

                    ' Only ArgumentNullException and SocketException are caught here. Any other
                    ' failure, such as an IOException from the read, leaves this Try and goes to
                    ' the outer handlers, and the Using block disposes the client on the way out.
                    Try
                        ' Connect to server - listen for data
                        Using client As New TcpClient(strIP, Convert.ToInt32(dblPort))

                        ' Buffer to store the response bytes.
                        Dim data As [Byte]() = New [Byte](255) {}

                        ' If the read throws, the explicit Close calls below are skipped, and the
                        ' Using block disposes the client instead.
                        Dim stream As NetworkStream = client.GetStream()
                        ' A VB array bound is the last index, so 1023 gives 1024 bytes. This
                        ' replaces the 256-byte array above, and only this one is read into.
                        data = New [Byte](1023) {}

                        'timeout for scale
                        System.Threading.Thread.Sleep(2000)
                        ' Read blocks until at least one byte arrives, with no ReceiveTimeout set
                        ' on the client. It returns 0 once the scale has closed the connection,
                        ' and then the decoded text is empty.
                        Dim bytes As Int32 = stream.Read(data, 0, data.Length)
                        ' Encoding.ASCII turns every byte above 127 into '?'. Only the bytes from
                        ' this one Read are decoded, so a reading split across packets is cut
                        ' short.
                        OutT = System.Text.Encoding.ASCII.GetString(data, 0, bytes)


                        ' Example: if the scale had 1500 bytes waiting, the single Read took at
                        ' most 1024 of them. The rest is never read, because the connection is
                        ' closed here.
                        stream.Close()
                        ' The connection to the scale ends at this line, before the Using block
                        ' finishes.
                        client.Close()
                        End Using

                    Catch e As ArgumentNullException
                        ' The message box appears even in silent mode. OutT stays empty, so the
                        ' loop below runs no times and the function returns False.
                        err = "ArgumentNullException: " & e.ToString
                        ' The message shows the exception type followed by its full ToString text,
                        ' including the stack trace, not just the Message.
                        System.Windows.Forms.MessageBox.Show(err)
                    Catch ex As SocketException
                        ' A refused connection or an unreachable host ends up here. The message is
                        ' shown, the box is left as it was, and the function returns False.
                        err = "SocketException: " & ex.ToString
                        System.Windows.Forms.MessageBox.Show(err)
                    End Try

                    ' The upper bound is fixed when the loop starts, while OutT shrinks inside the
                    ' loop. The Nothing and Length checks below guard the passes after the text
                    ' has been used up.
                    For i = 0 To OutT.Length - 1
                        ' Only the Else of this test leaves the loop, so the loop ends early only
                        ' when OutT is Nothing at the start of a pass.
                        If OutT IsNot Nothing Then
                            ' Length 0 means the text is used up. Slicing is skipped, and the
                            ' steps after this If still run with an empty slice.
                            If OutT.Length > 0 Then

                                'Trying to get the beginning point
                                If strBegin = "" Then
                                    ' An empty start marker means "from the first character". The
                                    ' 0 set here becomes 1 just below, the same as for a marker
                                    ' that is not found.
                                    dblBegin = 0
                                Else
                                    ' InStr is 1-based and returns 0 when the text is not found.
                                    ' Not found falls back to position 1 just below.
                                    dblBegin = InStr(OutT, strBegin)
                                End If

                                If dblBegin = 0 Then
                                    dblBegin = 1
                                End If

                                'Trying to get the end point
                                If strEnd = "" Then
                                    ' With no end marker the slice runs to the last character. The
                                    ' whole remaining OutT then becomes one slice and is cut out
                                    ' in one step.
                                    dblEnd = OutT.Length
                                Else
                                    ' Example: OutT "AB12CD", strBegin "12", strEnd "D". dblBegin
                                    ' is 3, InStr(3, OutT, "D") is 6, and the slice is positions 3
                                    ' to 6, "12CD". The slice ends with the first character of the
                                    ' end marker. If the marker is not found, InStr gives 0 and
                                    ' the loop below runs no times.
                                    dblEnd = InStr(dblBegin, OutT, strEnd)
                                End If

                                ' The slice runs from dblBegin to dblEnd inclusive, and Mid is
                                ' 1-based. With no markers the slice is the whole of OutT.
                                For k = dblBegin To dblEnd
                                    ' Characters are taken one at a time so each can be tagged
                                    ' alone. All 162 Replace calls below are tried on this single
                                    ' character, and at most one of them matches, so a
                                    ' 20-character slice costs 3240 calls.
                                    Dim test As String = Mid(OutT, k, 1)
                                    ' The raw character goes into strTemp before it is tagged, so
                                    ' strTemp matches the text in OutT and can be cut out of it
                                    ' afterwards. Tagging first would make that removal find
                                    ' nothing.
                                    strTemp = strTemp & test
                                    ' This is the VB Replace function. The Char from Chr widens to
                                    ' a String when passed, so no & "" is needed here.
                                    test = Replace(test, Chr(0), "<0NULL>")
                                    test = Replace(test, Chr(1), "<1SOH>")
                                    test = Replace(test, Chr(2), "<2STX>")
                                    test = Replace(test, Chr(3), "<3ETX>")
                                    test = Replace(test, Chr(4), "<4EOT>")
                                    test = Replace(test, Chr(5), "<5ENQ>")
                                    test = Replace(test, Chr(6), "<6ACK>")
                                    test = Replace(test, Chr(7), "<7BEL>")
                                    test = Replace(test, Chr(8), "<8BS>")
                                    test = Replace(test, Chr(9), "<9TAB>")
                                    test = Replace(test, Chr(10), "<10LF>")
                                    test = Replace(test, Chr(11), "<11VT>")
                                    test = Replace(test, Chr(12), "<12FF>")
                                    test = Replace(test, Chr(13), "<13CR>")
                                    test = Replace(test, Chr(14), "<14SO>")
                                    test = Replace(test, Chr(15), "<15SI>")
                                    test = Replace(test, Chr(16), "<16DLE>")
                                    test = Replace(test, Chr(17), "<17DC1>")
                                    test = Replace(test, Chr(18), "<18DC2>")
                                    test = Replace(test, Chr(19), "<19DC3>")
                                    test = Replace(test, Chr(20), "<20DC4>")
                                    test = Replace(test, Chr(21), "<21NAK>")
                                    test = Replace(test, Chr(22), "<22SYN>")
                                    test = Replace(test, Chr(23), "<23ETB>")
                                    test = Replace(test, Chr(24), "<24CAN>")
                                    test = Replace(test, Chr(25), "<25EM>")
                                    test = Replace(test, Chr(26), "<26SUB>")
                                    test = Replace(test, Chr(27), "<27ESC>")
                                    test = Replace(test, Chr(28), "<28FS>")
                                    test = Replace(test, Chr(29), "<29GS>")
                                    test = Replace(test, Chr(30), "<30RS>")
                                    test = Replace(test, Chr(31), "<31US>")
                                    test = Replace(test, Chr(32), "<32SPC>")
                                    test = Replace(test, Chr(127), "<127DEL>")
                                    ' Encoding.ASCII turns every byte above 127 into '?', so in
                                    ' this branch the entries from 128 to 255 never match. Only
                                    ' codes 0 to 32 and 127 are ever tagged here.
                                    test = Replace(test, Chr(128), "<128CHR>")
                                    test = Replace(test, Chr(129), "<129CHR>")
                                    test = Replace(test, Chr(130), "<130CHR>")
                                    test = Replace(test, Chr(131), "<131CHR>")
                                    test = Replace(test, Chr(132), "<132CHR>")
                                    test = Replace(test, Chr(133), "<133CHR>")
                                    test = Replace(test, Chr(134), "<134CHR>")
                                    test = Replace(test, Chr(135), "<135CHR>")
                                    test = Replace(test, Chr(136), "<136CHR>")
                                    test = Replace(test, Chr(137), "<137CHR>")
                                    test = Replace(test, Chr(138), "<138CHR>")
                                    test = Replace(test, Chr(139), "<139CHR>")
                                    test = Replace(test, Chr(140), "<140CHR>")
                                    test = Replace(test, Chr(141), "<141CHR>")
                                    test = Replace(test, Chr(142), "<142CHR>")
                                    test = Replace(test, Chr(143), "<143CHR>")
                                    test = Replace(test, Chr(144), "<144CHR>")
                                    test = Replace(test, Chr(145), "<145CHR>")
                                    test = Replace(test, Chr(146), "<146CHR>")
                                    test = Replace(test, Chr(147), "<147CHR>")
                                    test = Replace(test, Chr(148), "<148CHR>")
                                    test = Replace(test, Chr(149), "<149CHR>")
                                    test = Replace(test, Chr(150), "<150CHR>")
                                    test = Replace(test, Chr(151), "<151CHR>")
                                    test = Replace(test, Chr(152), "<152CHR>")
                                    test = Replace(test, Chr(153), "<153CHR>")
                                    test = Replace(test, Chr(154), "<154CHR>")
                                    test = Replace(test, Chr(155), "<155CHR>")
                                    test = Replace(test, Chr(156), "<156CHR>")
                                    test = Replace(test, Chr(157), "<157CHR>")
                                    test = Replace(test, Chr(158), "<158CHR>")
                                    test = Replace(test, Chr(159), "<159CHR>")
                                    test = Replace(test, Chr(160), "<160CHR>")
                                    test = Replace(test, Chr(161), "<161CHR>")
                                    test = Replace(test, Chr(162), "<162CHR>")
                                    test = Replace(test, Chr(163), "<163CHR>")
                                    test = Replace(test, Chr(164), "<164CHR>")
                                    test = Replace(test, Chr(165), "<165CHR>")
                                    test = Replace(test, Chr(166), "<166CHR>")
                                    test = Replace(test, Chr(167), "<167CHR>")
                                    test = Replace(test, Chr(168), "<168CHR>")
                                    test = Replace(test, Chr(169), "<169CHR>")
                                    test = Replace(test, Chr(170), "<170CHR>")
                                    test = Replace(test, Chr(171), "<171CHR>")
                                    test = Replace(test, Chr(172), "<172CHR>")
                                    test = Replace(test, Chr(173), "<173CHR>")
                                    test = Replace(test, Chr(174), "<174CHR>")
                                    test = Replace(test, Chr(175), "<175CHR>")
                                    test = Replace(test, Chr(176), "<176CHR>")
                                    test = Replace(test, Chr(177), "<177CHR>")
                                    test = Replace(test, Chr(178), "<178CHR>")
                                    test = Replace(test, Chr(179), "<179CHR>")
                                    test = Replace(test, Chr(180), "<180CHR>")
                                    test = Replace(test, Chr(181), "<181CHR>")
                                    test = Replace(test, Chr(182), "<182CHR>")
                                    test = Replace(test, Chr(183), "<183CHR>")
                                    test = Replace(test, Chr(184), "<184CHR>")
                                    test = Replace(test, Chr(185), "<185CHR>")
                                    test = Replace(test, Chr(186), "<186CHR>")
                                    test = Replace(test, Chr(187), "<187CHR>")
                                    test = Replace(test, Chr(188), "<188CHR>")
                                    test = Replace(test, Chr(189), "<189CHR>")
                                    test = Replace(test, Chr(190), "<190CHR>")
                                    test = Replace(test, Chr(191), "<191CHR>")
                                    test = Replace(test, Chr(192), "<192CHR>")
                                    test = Replace(test, Chr(193), "<193CHR>")
                                    test = Replace(test, Chr(194), "<194CHR>")
                                    test = Replace(test, Chr(195), "<195CHR>")
                                    test = Replace(test, Chr(196), "<196CHR>")
                                    test = Replace(test, Chr(197), "<197CHR>")
                                    test = Replace(test, Chr(198), "<198CHR>")
                                    test = Replace(test, Chr(199), "<199CHR>")
                                    test = Replace(test, Chr(200), "<200CHR>")
                                    test = Replace(test, Chr(201), "<201CHR>")
                                    test = Replace(test, Chr(202), "<202CHR>")
                                    test = Replace(test, Chr(203), "<203CHR>")
                                    test = Replace(test, Chr(204), "<204CHR>")
                                    test = Replace(test, Chr(205), "<205CHR>")
                                    test = Replace(test, Chr(206), "<206CHR>")
                                    test = Replace(test, Chr(207), "<207CHR>")
                                    test = Replace(test, Chr(208), "<208CHR>")
                                    test = Replace(test, Chr(209), "<209CHR>")
                                    test = Replace(test, Chr(210), "<210CHR>")
                                    test = Replace(test, Chr(211), "<211CHR>")
                                    test = Replace(test, Chr(212), "<212CHR>")
                                    test = Replace(test, Chr(213), "<213CHR>")
                                    test = Replace(test, Chr(214), "<214CHR>")
                                    test = Replace(test, Chr(215), "<215CHR>")
                                    test = Replace(test, Chr(216), "<216CHR>")
                                    test = Replace(test, Chr(217), "<217CHR>")
                                    test = Replace(test, Chr(218), "<218CHR>")
                                    test = Replace(test, Chr(219), "<219CHR>")
                                    test = Replace(test, Chr(220), "<220CHR>")
                                    test = Replace(test, Chr(221), "<221CHR>")
                                    test = Replace(test, Chr(222), "<222CHR>")
                                    test = Replace(test, Chr(223), "<223CHR>")
                                    test = Replace(test, Chr(224), "<224CHR>")
                                    test = Replace(test, Chr(225), "<225CHR>")
                                    test = Replace(test, Chr(226), "<226CHR>")
                                    test = Replace(test, Chr(227), "<227CHR>")
                                    test = Replace(test, Chr(228), "<228CHR>")
                                    test = Replace(test, Chr(229), "<229CHR>")
                                    test = Replace(test, Chr(230), "<230CHR>")
                                    test = Replace(test, Chr(231), "<231CHR>")
                                    test = Replace(test, Chr(232), "<232CHR>")
                                    test = Replace(test, Chr(233), "<233CHR>")
                                    test = Replace(test, Chr(234), "<234CHR>")
                                    test = Replace(test, Chr(235), "<235CHR>")
                                    test = Replace(test, Chr(236), "<236CHR>")
                                    test = Replace(test, Chr(237), "<237CHR>")
                                    test = Replace(test, Chr(238), "<238CHR>")
                                    test = Replace(test, Chr(239), "<239CHR>")
                                    test = Replace(test, Chr(240), "<240CHR>")
                                    test = Replace(test, Chr(241), "<241CHR>")
                                    test = Replace(test, Chr(242), "<242CHR>")
                                    test = Replace(test, Chr(243), "<243CHR>")
                                    test = Replace(test, Chr(244), "<244CHR>")
                                    test = Replace(test, Chr(245), "<245CHR>")
                                    test = Replace(test, Chr(246), "<246CHR>")
                                    test = Replace(test, Chr(247), "<247CHR>")
                                    test = Replace(test, Chr(248), "<248CHR>")
                                    test = Replace(test, Chr(249), "<249CHR>")
                                    test = Replace(test, Chr(250), "<250CHR>")
                                    test = Replace(test, Chr(251), "<251CHR>")
                                    test = Replace(test, Chr(252), "<252CHR>")
                                    test = Replace(test, Chr(253), "<253CHR>")
                                    test = Replace(test, Chr(254), "<254CHR>")
                                    test = Replace(test, Chr(255), "<255CHR>")
                                    ' Example: a slice of "12" followed by CR and LF builds
                                    ' tmpDataLine as "12<13CR><10LF>", one character at a time.
                                    tmpDataLine = tmpDataLine & test
                                Next
                            End If

                            ' An empty slice means the end marker was not found after the start.
                            ' Moving i to the last index of OutT stops further slicing.
                            ' ReadScaleData becomes True only when some slice had content.
                            If tmpDataLine = "" Then
                                i = OutT.Length - 1
                            Else
                                ' ReadScaleData is set before the line is shown. An exception
                                ' while writing to f's box then reaches the outer handler with the
                                ' return value already True.
                                ReadScaleData = True
                            End If

                            ' Each slice becomes one line. The CR LF added here is a real
                            ' character pair, so the tagging toggle turns it into tags.
                            dataLine = dataLine & tmpDataLine & vbNewLine
                            ' The network branch writes to f's text box, while the serial branch
                            ' writes to this form's own box.
                            f.txtScaleData.Text = dataLine

                            ' Replace removes every occurrence of strTemp in OutT, not only the
                            ' slice just read. A reading that repeats later in the buffer is
                            ' dropped along with it.
                            OutT = Replace(OutT, strTemp, "")
                            ' Clearing strTemp and tmpDataLine here keeps the next slice from
                            ' repeating this slice's text in the box or in the removal step.
                            strTemp = ""
                            tmpDataLine = ""
                        Else
                            ' This is reached only when OutT is Nothing at the start of a pass.
                            Exit For
                        End If
                    Next

            End Select
        Catch ex As Exception When Err.Number = 57
            ' This Catch applies only when its filter finds Err.Number equal to 57. It logs a
            ' fixed text and passes Nothing instead of ex. Every other exception is logged by the
            ' next Catch, which passes ex itself.
            General.ErrorHandler("frmScaleReadInput", "ReadScaleData", "Port does not exist.", 1, Nothing)
        Catch ex As Exception
            General.ErrorHandler("frmScaleReadInput", "ReadScaleData", "", 1, ex)
        Finally
            ' Closing here on every exit from the Try keeps Com1 closed between calls. SerialPort
            ' throws when PortName is set on an open port, so the next call can set PortName and
            ' the other properties only because the port is closed.
            If Com1.IsOpen Then Com1.Close()
        End Try

    End Function

    ''' <summary>
    ''' Only the text is cleared. AsciiFlag keeps its value, so the next toggle follows the state
    ''' left by the last toggle, not what the next read writes.
    ''' </summary>
    Private Sub cmdClearText_Click(sender As Object, e As EventArgs) Handles cmdClearText.Click
        ' An empty box is something cmdCopyText refuses to copy.
        Me.txtScaleData.Text = String.Empty
    End Sub

    ''' <summary>
    ''' A form shown with Show is disposed by Close, while one shown with ShowDialog is only hidden.
    ''' Whether this instance can be read into again therefore depends on how the caller showed it.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The box is copied as it stands, tags or raw characters, depending on the last toggle.
    ''' </summary>
    Private Sub cmdCopyText_Click(sender As Object, e As EventArgs) Handles cmdCopyText.Click
        ' Clipboard.SetText throws ArgumentNullException for an empty string, so an empty box is
        ' not copied.
        If Not String.IsNullOrEmpty(Me.txtScaleData.Text) Then Clipboard.SetText(Me.txtScaleData.Text)
    End Sub

    ''' <summary>
    ''' This switches the box between tags and raw characters and flips AsciiFlag to match. Tagging
    ''' follows the same table as ReadScaleData, so the two must be changed together.
    ''' </summary>
    Private Sub cmdToggleASCII_Click(sender As Object, e As EventArgs) Handles cmdToggleASCII.Click
        ' ReadScaleData writes tagged scale data, so after a toggle a new read can leave tags in
        ' the box while AsciiFlag is "OFF". The first click then runs the tagging branch, which
        ' changes nothing because tags hold no replaced characters, and only sets the flag to
        ' "ON". A second click removes the tags.
        If AsciiFlag = "ON" Then
            ' Literal text from the scale that spells a tag, such as "<13CR>", cannot be told
            ' apart from a real tag and is turned into the character as well. Each assignment
            ' rewrites the whole box.
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<0NULL>", Chr(0))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<1SOH>", Chr(1))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<2STX>", Chr(2))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<3ETX>", Chr(3))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<4EOT>", Chr(4))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<5ENQ>", Chr(5))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<6ACK>", Chr(6))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<7BEL>", Chr(7))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<8BS>", Chr(8))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<9TAB>", Chr(9))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<10LF>", Chr(10))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<11VT>", Chr(11))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<12FF>", Chr(12))
            ' Example: "12<13CR><10LF>" returns to "12" followed by CR and LF once both this line
            ' and the <10LF> line above have run.
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<13CR>", Chr(13))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<14SO>", Chr(14))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<15SI>", Chr(15))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<16DLE>", Chr(16))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<17DC1>", Chr(17))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<18DC2>", Chr(18))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<19DC3>", Chr(19))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<20DC4>", Chr(20))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<21NAK>", Chr(21))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<22SYN>", Chr(22))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<23ETB>", Chr(23))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<24CAN>", Chr(24))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<25EM>", Chr(25))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<26SUB>", Chr(26))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<27ESC>", Chr(27))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<28FS>", Chr(28))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<29GS>", Chr(29))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<30RS>", Chr(30))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<31US>", Chr(31))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<32SPC>", Chr(32))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<127DEL>", Chr(127))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<128CHR>", Chr(128))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<129CHR>", Chr(129))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<130CHR>", Chr(130))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<131CHR>", Chr(131))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<132CHR>", Chr(132))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<133CHR>", Chr(133))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<134CHR>", Chr(134))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<135CHR>", Chr(135))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<136CHR>", Chr(136))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<137CHR>", Chr(137))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<138CHR>", Chr(138))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<139CHR>", Chr(139))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<140CHR>", Chr(140))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<141CHR>", Chr(141))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<142CHR>", Chr(142))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<143CHR>", Chr(143))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<144CHR>", Chr(144))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<145CHR>", Chr(145))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<146CHR>", Chr(146))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<147CHR>", Chr(147))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<148CHR>", Chr(148))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<149CHR>", Chr(149))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<150CHR>", Chr(150))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<151CHR>", Chr(151))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<152CHR>", Chr(152))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<153CHR>", Chr(153))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<154CHR>", Chr(154))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<155CHR>", Chr(155))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<156CHR>", Chr(156))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<157CHR>", Chr(157))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<158CHR>", Chr(158))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<159CHR>", Chr(159))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<160CHR>", Chr(160))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<161CHR>", Chr(161))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<162CHR>", Chr(162))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<163CHR>", Chr(163))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<164CHR>", Chr(164))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<165CHR>", Chr(165))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<166CHR>", Chr(166))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<167CHR>", Chr(167))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<168CHR>", Chr(168))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<169CHR>", Chr(169))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<170CHR>", Chr(170))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<171CHR>", Chr(171))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<172CHR>", Chr(172))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<173CHR>", Chr(173))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<174CHR>", Chr(174))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<175CHR>", Chr(175))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<176CHR>", Chr(176))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<177CHR>", Chr(177))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<178CHR>", Chr(178))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<179CHR>", Chr(179))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<180CHR>", Chr(180))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<181CHR>", Chr(181))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<182CHR>", Chr(182))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<183CHR>", Chr(183))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<184CHR>", Chr(184))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<185CHR>", Chr(185))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<186CHR>", Chr(186))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<187CHR>", Chr(187))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<188CHR>", Chr(188))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<189CHR>", Chr(189))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<190CHR>", Chr(190))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<191CHR>", Chr(191))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<192CHR>", Chr(192))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<193CHR>", Chr(193))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<194CHR>", Chr(194))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<195CHR>", Chr(195))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<196CHR>", Chr(196))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<197CHR>", Chr(197))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<198CHR>", Chr(198))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<199CHR>", Chr(199))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<200CHR>", Chr(200))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<201CHR>", Chr(201))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<202CHR>", Chr(202))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<203CHR>", Chr(203))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<204CHR>", Chr(204))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<205CHR>", Chr(205))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<206CHR>", Chr(206))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<207CHR>", Chr(207))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<208CHR>", Chr(208))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<209CHR>", Chr(209))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<210CHR>", Chr(210))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<211CHR>", Chr(211))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<212CHR>", Chr(212))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<213CHR>", Chr(213))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<214CHR>", Chr(214))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<215CHR>", Chr(215))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<216CHR>", Chr(216))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<217CHR>", Chr(217))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<218CHR>", Chr(218))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<219CHR>", Chr(219))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<220CHR>", Chr(220))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<221CHR>", Chr(221))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<222CHR>", Chr(222))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<223CHR>", Chr(223))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<224CHR>", Chr(224))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<225CHR>", Chr(225))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<226CHR>", Chr(226))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<227CHR>", Chr(227))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<228CHR>", Chr(228))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<229CHR>", Chr(229))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<230CHR>", Chr(230))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<231CHR>", Chr(231))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<232CHR>", Chr(232))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<233CHR>", Chr(233))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<234CHR>", Chr(234))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<235CHR>", Chr(235))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<236CHR>", Chr(236))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<237CHR>", Chr(237))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<238CHR>", Chr(238))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<239CHR>", Chr(239))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<240CHR>", Chr(240))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<241CHR>", Chr(241))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<242CHR>", Chr(242))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<243CHR>", Chr(243))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<244CHR>", Chr(244))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<245CHR>", Chr(245))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<246CHR>", Chr(246))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<247CHR>", Chr(247))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<248CHR>", Chr(248))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<249CHR>", Chr(249))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<250CHR>", Chr(250))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<251CHR>", Chr(251))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<252CHR>", Chr(252))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<253CHR>", Chr(253))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<254CHR>", Chr(254))
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, "<255CHR>", Chr(255))
            ' The box now shows raw characters.
            AsciiFlag = "OFF"
        Else
            ' Everything in the box is tagged, not only scale data. The spaces in a status message
            ' become <32SPC>, and the CR LF that separates network readings becomes <13CR><10LF>,
            ' which joins the lines into one.
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(0) & "", "<0NULL>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(1) & "", "<1SOH>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(2) & "", "<2STX>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(3) & "", "<3ETX>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(4) & "", "<4EOT>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(5) & "", "<5ENQ>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(6) & "", "<6ACK>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(7) & "", "<7BEL>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(8) & "", "<8BS>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(9) & "", "<9TAB>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(10) & "", "<10LF>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(11) & "", "<11VT>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(12) & "", "<12FF>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(13) & "", "<13CR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(14) & "", "<14SO>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(15) & "", "<15SI>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(16) & "", "<16DLE>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(17) & "", "<17DC1>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(18) & "", "<18DC2>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(19) & "", "<19DC3>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(20) & "", "<20DC4>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(21) & "", "<21NAK>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(22) & "", "<22SYN>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(23) & "", "<23ETB>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(24) & "", "<24CAN>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(25) & "", "<25EM>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(26) & "", "<26SUB>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(27) & "", "<27ESC>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(28) & "", "<28FS>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(29) & "", "<29GS>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(30) & "", "<30RS>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(31) & "", "<31US>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(32) & "", "<32SPC>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(127) & "", "<127DEL>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(128) & "", "<128CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(129) & "", "<129CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(130) & "", "<130CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(131) & "", "<131CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(132) & "", "<132CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(133) & "", "<133CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(134) & "", "<134CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(135) & "", "<135CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(136) & "", "<136CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(137) & "", "<137CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(138) & "", "<138CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(139) & "", "<139CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(140) & "", "<140CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(141) & "", "<141CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(142) & "", "<142CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(143) & "", "<143CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(144) & "", "<144CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(145) & "", "<145CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(146) & "", "<146CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(147) & "", "<147CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(148) & "", "<148CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(149) & "", "<149CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(150) & "", "<150CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(151) & "", "<151CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(152) & "", "<152CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(153) & "", "<153CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(154) & "", "<154CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(155) & "", "<155CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(156) & "", "<156CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(157) & "", "<157CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(158) & "", "<158CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(159) & "", "<159CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(160) & "", "<160CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(161) & "", "<161CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(162) & "", "<162CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(163) & "", "<163CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(164) & "", "<164CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(165) & "", "<165CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(166) & "", "<166CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(167) & "", "<167CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(168) & "", "<168CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(169) & "", "<169CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(170) & "", "<170CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(171) & "", "<171CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(172) & "", "<172CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(173) & "", "<173CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(174) & "", "<174CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(175) & "", "<175CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(176) & "", "<176CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(177) & "", "<177CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(178) & "", "<178CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(179) & "", "<179CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(180) & "", "<180CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(181) & "", "<181CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(182) & "", "<182CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(183) & "", "<183CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(184) & "", "<184CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(185) & "", "<185CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(186) & "", "<186CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(187) & "", "<187CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(188) & "", "<188CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(189) & "", "<189CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(190) & "", "<190CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(191) & "", "<191CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(192) & "", "<192CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(193) & "", "<193CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(194) & "", "<194CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(195) & "", "<195CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(196) & "", "<196CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(197) & "", "<197CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(198) & "", "<198CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(199) & "", "<199CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(200) & "", "<200CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(201) & "", "<201CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(202) & "", "<202CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(203) & "", "<203CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(204) & "", "<204CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(205) & "", "<205CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(206) & "", "<206CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(207) & "", "<207CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(208) & "", "<208CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(209) & "", "<209CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(210) & "", "<210CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(211) & "", "<211CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(212) & "", "<212CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(213) & "", "<213CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(214) & "", "<214CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(215) & "", "<215CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(216) & "", "<216CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(217) & "", "<217CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(218) & "", "<218CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(219) & "", "<219CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(220) & "", "<220CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(221) & "", "<221CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(222) & "", "<222CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(223) & "", "<223CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(224) & "", "<224CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(225) & "", "<225CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(226) & "", "<226CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(227) & "", "<227CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(228) & "", "<228CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(229) & "", "<229CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(230) & "", "<230CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(231) & "", "<231CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(232) & "", "<232CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(233) & "", "<233CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(234) & "", "<234CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(235) & "", "<235CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(236) & "", "<236CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(237) & "", "<237CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(238) & "", "<238CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(239) & "", "<239CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(240) & "", "<240CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(241) & "", "<241CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(242) & "", "<242CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(243) & "", "<243CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(244) & "", "<244CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(245) & "", "<245CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(246) & "", "<246CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(247) & "", "<247CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(248) & "", "<248CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(249) & "", "<249CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(250) & "", "<250CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(251) & "", "<251CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(252) & "", "<252CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(253) & "", "<253CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(254) & "", "<254CHR>")
            Me.txtScaleData.Text = Replace(Me.txtScaleData.Text, Chr(255) & "", "<255CHR>")
            ' The box now shows tags.
            AsciiFlag = "ON"
        End If
    End Sub

    ''' <summary>
    ''' This starts as "ON" to match the tagged text that ReadScaleData writes. The first toggle
    ''' then turns the tags into raw characters.
    ''' </summary>
    Private Sub frmScaleReadInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load runs the first time the form is shown. A read made on a new instance before it is
        ' shown still ends with the flag at "ON" once Load has run, matching the tagged text in
        ' the box.
        AsciiFlag = "ON"
    End Sub
End Class
