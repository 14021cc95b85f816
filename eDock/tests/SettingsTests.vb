Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' The Settings tab. Needs the SQL Server stand-in with the seed data and a display
' (.ci/run starts both), and stubs/Scale and stubs/osk built (dotnet test eDock.sln builds them).
' Each test puts back the registry values and rows it changes.
Public Class SettingsTests

    Private Const SettingsKey As String = "Software\VB and VBA Program Settings\eDock\Settings"

    ' The registry values named, as they are now (Nothing: absent).
    Private Shared Function Snapshot(ParamArray names() As String) As Dictionary(Of String, Object)
        Dim saved As New Dictionary(Of String, Object)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(SettingsKey)
            For Each n As String In names
                saved(n) = k.GetValue(n)
            Next
        End Using
        Return saved
    End Function

    Private Shared Sub Restore(saved As Dictionary(Of String, Object))
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(SettingsKey)
            For Each kv In saved
                If kv.Value Is Nothing Then k.DeleteValue(kv.Key, False) Else k.SetValue(kv.Key, kv.Value)
            Next
        End Using
    End Sub

    ' A click on c, as the user's raises it (the control's own OnClick: a check box toggles first).
    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' The repository's folder (the one holding stubs/), found upwards from the test assembly.
    Private Shared Function RepoFolder() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    ' stubs/Scale on a free port of 127.0.0.1, reading its weight from weightFile.
    Private Shared Function StartScale(weightFile As String, ByRef port As Integer) As Process
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim exe As String = Path.Combine(RepoFolder(), "stubs", "Scale", "bin", "Debug", "net48", "Scale.exe")
        Assert.True(File.Exists(exe), exe & " is not built")
        Dim p As Process = Process.Start(New ProcessStartInfo(exe, port & " """ & weightFile & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For i As Integer = 1 To 40
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Return p
            Catch ex As SocketException
                Threading.Thread.Sleep(250)
            End Try
        Next
        p.Kill()
        Throw New Exception("stubs/Scale did not start")
    End Function

    ' A scale saved as Scale_Add saves it (frmScale's fields, network type); its new ScaleID.
    Private Shared Function InsertScale(name As String, port As Integer, startChar As String, endChar As String) As Integer
        Using cmd2 As New SqlCommand("q_insertScaleSetting @ScaleNm, @ScaleType, @BaudRate, @Parity, @StopBits, @DataBits, " _
                                     & "@IPAddress, @IPPort, @StartChar, @EndChar, @ComPort", cn)
            cmd2.Parameters.AddWithValue("@ScaleNm", name)
            cmd2.Parameters.AddWithValue("@ScaleType", "IP")
            cmd2.Parameters.AddWithValue("@BaudRate", "")
            cmd2.Parameters.AddWithValue("@Parity", "")
            cmd2.Parameters.AddWithValue("@StopBits", 0.0)
            cmd2.Parameters.AddWithValue("@DataBits", 0.0)
            cmd2.Parameters.AddWithValue("@IPAddress", "127.0.0.1")
            cmd2.Parameters.AddWithValue("@IPPort", CStr(port))
            cmd2.Parameters.AddWithValue("@StartChar", startChar)
            cmd2.Parameters.AddWithValue("@EndChar", endChar)
            cmd2.Parameters.AddWithValue("@ComPort", "")
            cn.Open()
            Try
                Return CInt(cmd2.ExecuteScalar())
            Finally
                cn.Close()
            End Try
        End Using
    End Function

    Private Shared Sub DeleteScale(scaleID As Integer)
        Using cmd2 As New SqlCommand("q_DeleteScaleSetting " & scaleID, cn)
            cn.Open()
            cmd2.ExecuteNonQuery()
            cn.Close()
        End Using
    End Sub

    Private Shared Function ListedNames(f As frmMain) As List(Of String)
        Return f.lvwScale.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
    End Function

    ' Scale set-up: a scale inserted, updated and deleted as the Settings tab's dialog saves it, read
    ' back each time through q_GetScaleList (Scale_Fill), and weighing on stubs/Scale through the
    ' settings Scale_GetSettings hands to Scale_GetWt.
    <Fact>
    Public Sub ScaleInsertedUpdatedDeletedAndWeighedOnTheStandIn()
        Dim weightFile As String = Path.GetTempFileName()
        Dim port As Integer
        Dim scale As Process = StartScale(weightFile, port)
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim oldIntegration As Boolean = GSCALEINTEGRATION
        Dim id As Integer = 0
        Try
            id = InsertScale("18 TEST SCALE", port, "<2STX>", "<13CR>")
            Assert.True(id > 0)
            Scale_Fill(f)
            Assert.Contains("18 TEST SCALE", ListedNames(f))
            Dim idx As Integer = Find_ComboField(f.cboTruckScaleReceiving, CStr(id), 2)
            Assert.True(idx >= 0)
            Assert.Equal("18 TEST SCALE", Trim(GetField(f.cboTruckScaleReceiving.cb.Items(idx).ToString, 1, vbTab)))

            Dim settings As String = Scale_GetSettings(f, CStr(id))
            Assert.Equal("IP", GetField(settings, 2, vbTab))
            Assert.Equal("127.0.0.1", GetField(settings, 7, vbTab))
            Assert.Equal(CStr(port), GetField(settings, 8, vbTab))
            Assert.Equal("<2STX>", GetField(settings, 9, vbTab))
            Assert.Equal("<13CR>", GetField(settings, 10, vbTab))

            GSCALEINTEGRATION = True
            File.WriteAllText(weightFile, "24680")
            Assert.Equal("24680", Scale_GetWt(settings))
            File.WriteAllText(weightFile, "1234.5")
            Assert.Equal(CStr(1234.5), Scale_GetWt(settings))
            ' With integration switched off nothing is read.
            GSCALEINTEGRATION = False
            Assert.Equal("", Scale_GetWt(settings))

            Using cmd2 As New SqlCommand("q_UpdateScaleSetting @ScaleID, @ScaleNm, @ScaleType, @BaudRate, @Parity, @StopBits, @DataBits, " _
                                         & "@IPAddress, @IPPort, @StartChar, @EndChar, @ComPort", cn)
                For Each kv In {New KeyValuePair(Of String, Object)("@ScaleID", id), New KeyValuePair(Of String, Object)("@ScaleNm", "18 TEST SCALE B"),
                                New KeyValuePair(Of String, Object)("@ScaleType", "IP"), New KeyValuePair(Of String, Object)("@BaudRate", ""),
                                New KeyValuePair(Of String, Object)("@Parity", ""), New KeyValuePair(Of String, Object)("@StopBits", 0.0),
                                New KeyValuePair(Of String, Object)("@DataBits", 0.0), New KeyValuePair(Of String, Object)("@IPAddress", "127.0.0.1"),
                                New KeyValuePair(Of String, Object)("@IPPort", CStr(port)), New KeyValuePair(Of String, Object)("@StartChar", "<2STX>"),
                                New KeyValuePair(Of String, Object)("@EndChar", "<3ETX>"), New KeyValuePair(Of String, Object)("@ComPort", "")}
                    cmd2.Parameters.AddWithValue(kv.Key, kv.Value)
                Next
                cn.Open()
                Assert.Equal(1, cmd2.ExecuteNonQuery())
                cn.Close()
            End Using
            Scale_Fill(f)
            Assert.Contains("18 TEST SCALE B", ListedNames(f))
            Assert.DoesNotContain("18 TEST SCALE", ListedNames(f))
            Assert.Equal("<3ETX>", GetField(Scale_GetSettings(f, CStr(id)), 10, vbTab))

            DeleteScale(id)
            id = 0
            Scale_Fill(f)
            Assert.DoesNotContain("18 TEST SCALE B", ListedNames(f))
            Assert.Contains("TRUCK SCALE", ListedNames(f))
        Finally
            GSCALEINTEGRATION = oldIntegration
            If id > 0 Then DeleteScale(id)
            scale.Kill()
            File.Delete(weightFile)
            f.Dispose()
        End Try
    End Sub

    ' Scale_GetWt refuses a scale without a start or an end character (a message, no reading): the
    ' settings it checks, fields 9 and 10, come back empty for a scale saved without them. The
    ' refusal itself ends in that message, so the test stops at the settings.
    <Fact>
    Public Sub ScaleWithoutStartOrEndCharacterHasThoseFieldsEmpty()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim noStart As Integer = 0, noEnd As Integer = 0
        Try
            noStart = InsertScale("18 NO START", 5001, "", "<13CR>")
            noEnd = InsertScale("18 NO END", 5001, "<2STX>", "")
            Scale_Fill(f)
            Assert.Equal("", GetField(Scale_GetSettings(f, CStr(noStart)), 9, vbTab))
            Assert.Equal("<13CR>", GetField(Scale_GetSettings(f, CStr(noStart)), 10, vbTab))
            Assert.Equal("<2STX>", GetField(Scale_GetSettings(f, CStr(noEnd)), 9, vbTab))
            Assert.Equal("", GetField(Scale_GetSettings(f, CStr(noEnd)), 10, vbTab))
            ' An unknown scale gives no settings, so the weighing buttons stop before Scale_GetWt.
            Assert.Equal("", Scale_GetSettings(f, "999999"))
        Finally
            If noStart > 0 Then DeleteScale(noStart)
            If noEnd > 0 Then DeleteScale(noEnd)
            f.Dispose()
        End Try
    End Sub

    ' Picking the active scale: FrmScaleSelect saves the truck scale to the registry, and the next
    ' start's weighing (cboTruckScaleReceiving -> Scale_GetSettings -> Scale_GetWt) reads that scale.
    ' In the recycling (bulk) mode the pick is the floor scale, and the truck scale stays as it was.
    <Fact>
    Public Sub PickedScaleIsSavedAndWeighsAfterANewStart()
        Dim saved = Snapshot("TruckScaleID", "TruckScaleNm", "FloorScaleID", "FloorScaleNm", "GEDOCKRECYCLINGMODE")
        Dim weightFile As String = Path.GetTempFileName()
        Dim port As Integer
        Dim scale As Process = StartScale(weightFile, port)
        Dim oldIntegration As Boolean = GSCALEINTEGRATION
        Dim oldMode As Boolean = GEDOCKRECYCLINGMODE
        Dim first As Integer = 0, second As Integer = 0
        Dim f As frmMain = Nothing, f2 As frmMain = Nothing, f3 As frmMain = Nothing
        Try
            f = TestSession.LoggedOnMain()
            first = InsertScale("18 PICK A", 1, "<2STX>", "<13CR>")
            second = InsertScale("18 PICK B", port, "<2STX>", "<13CR>")
            Scale_Fill(f)
            Dim pick As New FrmScaleSelect(f)
            Dim idx As Integer = Find_ComboField(pick.cboScaleReceivingSelect, CStr(second), 2)
            Assert.True(idx >= 0)
            pick.Show()
            pick.cboScaleReceivingSelect.SelectedIndex = idx
            Assert.Equal(CStr(second), GetField(pick.cboScaleReceivingSelect.Text, 2, vbTab))
            Click(pick.btnSelect)
            pick.Dispose()
            Assert.Equal(second, GTRUCKSCALEID)
            Assert.Equal(CStr(second), GetSetting("eDock", "Settings", "TruckScaleID", ""))
            Assert.Equal("18 PICK B", GetSetting("eDock", "Settings", "TruckScaleNm", ""))
            Assert.Equal("18 PICK B", f.lblScale.Text)
            f.Dispose() : f = Nothing

            f2 = TestSession.LoggedOnMain()
            Assert.Equal("18 PICK B", Trim(GetField(f2.cboTruckScaleReceiving.Text, 1, vbTab)))
            GSCALEINTEGRATION = True
            File.WriteAllText(weightFile, "31500")
            Dim settings As String = Scale_GetSettings(f2, CStr(CnvStgNum(GetField(f2.cboTruckScaleReceiving.Text, 2, vbTab))))
            Assert.Equal("31500", Scale_GetWt(settings))
            f2.Dispose() : f2 = Nothing

            SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "1")
            f3 = TestSession.LoggedOnMain()
            Assert.True(GEDOCKRECYCLINGMODE)
            Dim truckID As Integer = GTRUCKSCALEID, truckNm As String = GTRUCKSCALENM
            Assert.Equal(second, truckID)
            Dim floorPick As New FrmScaleSelect(f3)
            idx = Find_ComboField(floorPick.cboScaleReceivingSelect, CStr(first), 2)
            Assert.True(idx >= 0)
            floorPick.Show()
            floorPick.cboScaleReceivingSelect.SelectedIndex = idx
            Click(floorPick.btnSelect)
            floorPick.Dispose()
            Assert.Equal(truckID, GTRUCKSCALEID)
            Assert.Equal(truckNm, GTRUCKSCALENM)
            Assert.Equal(CStr(truckID), GetSetting("eDock", "Settings", "TruckScaleID", ""))
            Assert.Equal(first, GFLOORSCALEID)
            Assert.Equal("18 PICK A", GFLOORSCALENM)
            Assert.Equal(CStr(first), GetSetting("eDock", "Settings", "FloorScaleID", ""))
            Assert.Equal("18 PICK A", GetSetting("eDock", "Settings", "FloorScaleNm", ""))
        Finally
            GSCALEINTEGRATION = oldIntegration
            GEDOCKRECYCLINGMODE = oldMode
            Restore(saved)
            If first > 0 Then DeleteScale(first)
            If second > 0 Then DeleteScale(second)
            scale.Kill()
            File.Delete(weightFile)
            If f IsNot Nothing Then f.Dispose()
            If f2 IsNot Nothing Then f2.Dispose()
            If f3 IsNot Nothing Then f3.Dispose()
        End Try
    End Sub

    ' Printing options and workstation preferences: each saved in the registry by its control and
    ' shown, and in force, again after a new start (frmMain's constructor and SetUp).
    <Fact>
    Public Sub PrintingOptionsAndPreferencesAreKeptAcrossANewStart()
        Dim saved = Snapshot("PrintFormat", "LabelFormat", "LabelCopies", "PrintToPrinter", "ScanToPrinter", "STPrinter", "RPrinter",
                             "ReportPrinter", "AutoApplyRcvWt", "RequireSerial", "PostDate", "DisableClear", "2ndScan", "OSK",
                             "DirectInventory", "MasterTag", "LimitAccounts", "SearchItemNo", "ScaleIntegration",
                             "FullScreen", "Webcam", "WebcamIndex")
        Dim f As frmMain = Nothing, f2 As frmMain = Nothing
        Try
            f = TestSession.LoggedOnMain()
            Dim lastPrinter As Integer = f.cboRPrinterList.cb.Items.Count - 1
            f.cboPrintFormat.SelectedIndex = 1
            f.cboLabelFormat.SelectedIndex = 1
            f.cboRPrinterList.SelectedIndex = lastPrinter
            f.txtLabelCopies.Text = "3"
            f.chkPrintToPrinter.Checked = True
            f.chkScanToPrinter.Checked = True
            f.chkAutoApplyRcvWt.Checked = True
            f.chkRequireSerial.Checked = True
            f.chkPostDate.Checked = True
            f.chkDisableClear.Checked = True
            f.chk2ndScan.Checked = True
            f.chkOSK.Checked = False
            f.chkDirectInventory.Checked = True
            f.chkMasterTag.Checked = True
            f.chkLimitAccounts.Checked = True
            f.chkSearchItemNo.Checked = False
            f.chkWebcam.Checked = True
            ' These two save on Click, as a click on them does.
            If f.chkScale.Checked Then Click(f.chkScale)
            Click(f.chkScale)
            If Not f.chkWindowMode.Checked Then Click(f.chkWindowMode)
            Click(f.chkWindowMode)
            Assert.Equal(FormBorderStyle.Sizable, f.FormBorderStyle)
            f.Dispose() : f = Nothing

            f2 = TestSession.LoggedOnMain()
            Assert.Equal(1, f2.cboPrintFormat.SelectedIndex) : Assert.Equal("Receipt", GPRINTFORMAT)
            Assert.Equal(1, f2.cboLabelFormat.SelectedIndex) : Assert.Equal("Alt. Label", GLABELFORMAT)
            Assert.Equal(lastPrinter, f2.cboRPrinterList.SelectedIndex)
            Assert.Equal(f2.cboRPrinterList.cb.Items(lastPrinter).ToString, GRPRINTER)
            Assert.Equal("3", f2.txtLabelCopies.Text) : Assert.Equal(3, CInt(GLABELCOPIES))
            Assert.True(f2.chkPrintToPrinter.Checked And GPRINTDIRECTTOPRINTER)
            Assert.True(f2.chkScanToPrinter.Checked And GSCANTOPRINTER)
            Assert.True(f2.chkAutoApplyRcvWt.Checked And GAUTOAPPLYRCVWEIGHT)
            Assert.True(f2.chkRequireSerial.Checked And GREQUIRESERIAL)
            Assert.True(f2.chkPostDate.Checked And GUPDATEPOSTDATE)
            Assert.True(f2.chkDisableClear.Checked) : Assert.False(f2.cmdClearList.Enabled)
            Assert.True(f2.chk2ndScan.Checked And GSECONDSCAN)
            Assert.False(f2.chkOSK.Checked Or GOSK)
            Assert.True(f2.chkDirectInventory.Checked And GDIRECTINV)
            Assert.True(f2.chkMasterTag.Checked And GMASTERTAG)
            Assert.True(f2.chkLimitAccounts.Checked And GLIMITACCOUNTS)
            Assert.False(f2.chkSearchItemNo.Checked Or GSEARCHITEMNO)
            Assert.Equal("Serial No", f2.lvwShipItems.Columns(0).HeaderText)
            Assert.True(f2.chkWebcam.Checked And GWEBCAM)
            Assert.True(f2.chkScale.Checked And GSCALEINTEGRATION)
            Assert.False(f2.chkWindowMode.Checked)
            Assert.Equal(FormBorderStyle.Sizable, f2.FormBorderStyle)
            f2.Dispose() : f2 = Nothing

            ' A saved printer or webcam index past its list (the printer or camera removed since)
            ' falls back to the first entry, and the start goes on to the end. An error report
            ' SetUp shows instead is closed (and recorded) so the test fails rather than waits.
            SaveSetting("eDock", "Settings", "RPrinter", CStr(lastPrinter + 5))
            SaveSetting("eDock", "Settings", "WebcamIndex", "9")
            Dim reports As New List(Of String)
            Using closer As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler closer.Tick,
                    Sub()
                        For Each r In Application.OpenForms.OfType(Of frmErrorHandler)().Where(Function(x) x.Visible).ToList()
                            reports.Add(r.lblProcedure.Text & " " & r.lblDescription.Text)
                            r.Close()
                        Next
                    End Sub
                closer.Start()
                f2 = TestSession.LoggedOnMain()
            End Using
            Assert.True(GDONELOADING, "SetUp stopped: " & String.Join("; ", reports))
            Assert.Equal(0, f2.cboRPrinterList.SelectedIndex)
            Assert.Equal(f2.cboRPrinterList.cb.Items(0).ToString, GRPRINTER)
            Assert.Equal(0, f2.cboWebcamList.SelectedIndex)
        Finally
            Restore(saved)
            If f IsNot Nothing Then f.Dispose()
            If f2 IsNot Nothing Then f2.Dispose()
            ' The globals as the restored settings give them, for the tests that follow.
            TestSession.LoggedOnMain().Dispose()
        End Try
    End Sub

    ' Mode and tabs: the mode chosen is saved for the next start (SaveMode's restart prompt is the
    ' next step; a start in the bulk mode needs the plant tickets' tables), the ask-on-start switch
    ' and the Staging and Check tab switches are kept and read back by the next start.
    <Fact>
    Public Sub ModeAndTabsAreSavedAndTabsReadBackAtTheNextStart()
        Dim saved = Snapshot("GEDOCKRECYCLINGMODE", "GSETRECYCLINGONSTART", "CreateWks", "CheckTab")
        Dim oldChanged As Boolean = GCHANGEDMODE
        Dim f As frmMain = Nothing, f2 As frmMain = Nothing
        Try
            f = TestSession.LoggedOnMain()
            Assert.False(GEDOCKRECYCLINGMODE)
            f.cboRecyclingMode.SelectedIndex = 1
            Assert.True(GCHANGEDMODE)
            Assert.Equal("1", GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", ""))
            f.cboRecyclingMode.SelectedIndex = 0
            Assert.False(GCHANGEDMODE)
            Assert.Equal("0", GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", ""))
            f.chkRecyclingMode.Checked = True
            Assert.Equal("True", GetSetting("eDock", "Settings", "GSETRECYCLINGONSTART", ""))
            f.chkRecyclingMode.Checked = False
            Assert.Equal("False", GetSetting("eDock", "Settings", "GSETRECYCLINGONSTART", ""))
            f.chkCreateWks.Checked = True
            f.chkCheckTab.Checked = True
            Assert.True(f.cmdStaging.Visible And f.cmdCheck.Visible)
            f.Dispose() : f = Nothing

            f2 = TestSession.LoggedOnMain()
            Assert.False(GSETRECYCLINGONSTART)
            Assert.False(f2.chkRecyclingMode.Checked)
            Assert.Equal(0, f2.cboRecyclingMode.SelectedIndex)
            Assert.True(f2.chkCreateWks.Checked And GCREATEWKSTAB)
            Assert.True(f2.chkCheckTab.Checked And GCHECKTAB)
            Assert.True(f2.cmdStaging.Visible And f2.cmdCheck.Visible)
        Finally
            Restore(saved)
            GCHANGEDMODE = oldChanged
            If f IsNot Nothing Then f.Dispose()
            If f2 IsNot Nothing Then f2.Dispose()
            TestSession.LoggedOnMain().Dispose()
        End Try
    End Sub

    ' Release locks: the user's own locks (cmdClearLocks) and everyone's (cmdClearAllLocks); a
    ' ticket locked before can be taken again.
    <Fact>
    Public Sub ReleasedLocksLetTheTicketOpenAgain()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Try
            Assert.True(CreateLock("1801"))
            GUSERID = "18other"
            Assert.False(CreateLock("1801"))
            GUSERID = "admin"
            ReleaseUserLocks()
            GUSERID = "18other"
            Assert.True(CreateLock("1801"))
            GUSERID = "admin"
            Assert.False(CreateLock("1801"))
            ClearAllLocks()
            Assert.True(CreateLock("1801"))
        Finally
            GUSERID = "18other" : ReleaseUserLocks()
            GUSERID = "admin" : ReleaseUserLocks()
            f.Dispose()
        End Try
    End Sub

    ' The on-screen keyboard: LaunchOSK starts osk.exe (stubs/osk, found in the current folder as
    ' start-edock.sh places it), CloseOSK ends it; a keyboard closed by the user is started anew.
    <Fact>
    Public Sub KeyboardIsStartedAndEndedByCloseOSK()
        Dim folder As String = Path.Combine(RepoFolder(), "stubs", "osk", "bin", "Debug", "net48")
        Assert.True(File.Exists(Path.Combine(folder, "osk.exe")), "stubs/osk is not built")
        Dim oldFolder As String = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = folder
            LaunchOSK()
            Dim first As Process = oskProcess
            Assert.NotNull(first)
            Assert.False(first.HasExited)
            Dim firstId As Integer = first.Id
            first.Kill()
            first.WaitForExit(5000)
            LaunchOSK()
            Assert.NotNull(oskProcess)
            Assert.NotEqual(firstId, oskProcess.Id)
            Dim second As Process = Process.GetProcessById(oskProcess.Id)
            CloseOSK()
            Assert.Null(oskProcess)
            Assert.True(second.WaitForExit(5000))
            CloseOSK()
            Assert.Null(oskProcess)
        Finally
            Environment.CurrentDirectory = oldFolder
            If oskProcess IsNot Nothing AndAlso Not oskProcess.HasExited Then oskProcess.Kill()
            oskProcess = Nothing
        End Try
    End Sub
End Class
