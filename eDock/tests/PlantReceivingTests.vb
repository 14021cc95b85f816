Imports Xunit

' Plant receiving in bulk mode, against the stand-in with the seed of
' stubs/SqlServer/schema/14_plant_receiving.sql: supplier S14-SUPP with contract PO14-001, dispatch
' jobs 1401-1403 (1402 held by ticket 1499), routes 1451-1452 (1452 held by 1499), ticket 1400.
Public Class PlantReceivingTests

    ' Answers the dialogs a routine opens while a test waits in it: each step gets the open dialog
    ' and returns True when it answered it. An error report (frmErrorHandler) or any other
    ' unexpected window is closed and recorded, so a test fails instead of waiting.
    Private Class DialogDriver
        Implements IDisposable
        ''' <summary>
        ''' Answers for the expected dialogs, used in order. On each tick only the step at the head
        ''' of the queue is tried.
        ''' </summary>
        Private ReadOnly steps As New Queue(Of Func(Of System.Windows.Forms.Form, Boolean))
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread. Its ticks are still handled while a
        ''' routine under test waits in a modal dialog, because the modal loop keeps pumping
        ''' messages.
        ''' </summary>
        Private WithEvents tmr As New System.Windows.Forms.Timer With {.Interval = 300}
        Public ReadOnly Unexpected As New List(Of String)
        Public Sub New(ParamArray answers() As Func(Of System.Windows.Forms.Form, Boolean))
            For Each a In answers
                steps.Enqueue(a)
            Next
            ' Starts right away, so the driver must be created before the code that opens dialogs.
            tmr.Start()
        End Sub
        ''' <summary>
        ''' Answers not yet used. A test that asserts 0 proves every expected dialog appeared.
        ''' </summary>
        Public ReadOnly Property Pending As Integer
            Get
                Return steps.Count
            End Get
        End Property
        Private Sub Tick(sender As Object, e As EventArgs) Handles tmr.Tick
            ' OpenForms is copied with ToList because closing a form changes that collection while
            ' it is being walked.
            For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList()
                If Not frm.Visible OrElse TypeOf frm Is frmMain Then Continue For
                ' An error report is recorded with the text of all its controls and closed, so the
                ' test fails on Unexpected and does not hang.
                If TypeOf frm Is frmErrorHandler Then
                    Unexpected.Add(String.Join(" ", frm.Controls.Cast(Of System.Windows.Forms.Control).Select(Function(c) c.Text)))
                    frm.Close()
                ElseIf steps.Count > 0 AndAlso steps.Peek()(frm) Then
                    steps.Dequeue()
                ElseIf frm.Modal Then
                    Unexpected.Add(frm.GetType().Name & ": " & MessageText(frm))
                    frm.Close()
                End If
            Next
        End Sub
        ''' <summary>
        ''' Stopping the timer means dialogs opened after the Using block are no longer answered.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    ' Bulk mode from the registry, as frmSetRecyclingMode / the Settings tab leave it; put back after.
    Private Function BulkMain(ByRef oldMode As String) As frmMain
        ' An absent mode is recorded as "". The value 1 is written before logon because the form
        ' reads the mode when it loads.
        oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "")
        SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "1")
        Dim f As frmMain = TestSession.LoggedOnMain()
        Assert.True(GEDOCKRECYCLINGMODE)
        Return f
    End Function

    Private Sub RestoreMode(f As frmMain, oldMode As String)
        ' An empty old mode writes "0". The RestoreHeader and RestoreItemList values that
        ' Item_Insert writes are blanked, so the next session finds no unsaved ticket to restore.
        SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", If(oldMode = "", "0", oldMode))
        GEDOCKRECYCLINGMODE = False
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")
        If f IsNot Nothing Then f.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on a connection of its own, built from cn's connection string, so it never disturbs the
    ''' open or closed state of the shared cn that the code under test uses. It returns the first
    ''' column of the first row, or Nothing when there are no rows.
    ''' </summary>
    Private Shared Function Scalar(sql As String) As Object
        Using c As New SqlClient.SqlConnection(cn.ConnectionString)
            c.Open()
            Return New SqlClient.SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ' A new ticket for S14-SUPP's MAIN yard: the account change fills the locations and the contract.
    ' (SetUp's supplier list selects its first row, which marks the panel unsaved: a user answers
    ' NewTicket's prompt Yes; here the panel is marked saved first.)
    Private Sub NewSupplierTicket(f As frmMain)
        FormatSave(f.cmdPRSave, True)
        PlantReceiving.NewTicket(f)
        ' Find_ComboValueField gives the index of S14-SUPP in column 1. Selecting it runs the
        ' account change that fills the locations and the contract.
        f.cboPRAccount.SelectedIndex = Find_ComboValueField(f.cboPRAccount, "S14-SUPP", 1)
    End Sub

    ' The item editor as the buttons leave it: grade from the contract, floor weight and units typed.
    Private Sub EnterItem(f As frmMain, grade As String, weight As Integer, units As Integer)
        f.cboPRItemGrade.SelectedIndex = Find_ComboValueField(f.cboPRItemGrade, grade, 1)
        f.txtPRItemUnit.Text = CStr(units)
        f.txtPRItemWt.Text = CStr(weight)
    End Sub

    ''' <summary>
    ''' A step for any dialog that has a control with this name anywhere in its tree. setUp fills
    ''' the dialog first, then the control is clicked. The control must be a Button or the cast
    ''' throws.
    ''' </summary>
    Private Shared Function ClickOn(name As String, Optional setUp As Action(Of System.Windows.Forms.Form) = Nothing) As Func(Of System.Windows.Forms.Form, Boolean)
        Return Function(frm)
                   Dim b = frm.Controls.Find(name, True)
                   If b.Length = 0 Then Return False
                   If setUp IsNot Nothing Then setUp(frm)
                   CType(b(0), System.Windows.Forms.Button).PerformClick()
                   Return True
               End Function
    End Function

    ' A message box's text (Mono's MessageBoxForm keeps it in a field of its own).
    Private Shared Function MessageText(frm As System.Windows.Forms.Form) As String
        Dim fld = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' When the form has no such field, the window caption is used instead.
        Return If(fld Is Nothing, frm.Text, CStr(fld.GetValue(frm)))
    End Function

    ''' <summary>
    ''' Matches a dialog whose message contains the given text and records that text in seen, in
    ''' order. Setting DialogResult closes a modal form with that answer.
    ''' </summary>
    Private Shared Function Answer(text As String, result As System.Windows.Forms.DialogResult, seen As List(Of String)) As Func(Of System.Windows.Forms.Form, Boolean)
        Return Function(frm)
                   If Not MessageText(frm).Contains(text) Then Return False
                   seen.Add(text)
                   frm.DialogResult = result
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub NewTicketIsSavedAndOpensAgainFromTheOpenList()
        Dim oldMode As String = "", f As frmMain = Nothing, taken As String = ""
        Try
            f = BulkMain(oldMode)
            Using d As New DialogDriver()
                NewSupplierTicket(f)
                ' A new ticket has its number before it is saved.
                Dim id As String = f.ID
                Assert.True(CInt(id) > 0)
                Assert.True(f.IsNewTicket)
                ' A supplier account gives type "1". The route account gives "M" in the dispatch
                ' test.
                Assert.Equal("1", f.TicketType)
                Assert.Equal("PO14-001", f.lblPROrder.Text)
                f.txtPRRefNo.Text = "REF-14A"

                PlantReceiving.Save(f, True)
                Assert.Equal(id, f.ID)
                ' Save writes the ticket as OPEN and a BuySell row named "PR" plus the ticket
                ' number that holds the supplier.
                Assert.Equal("OPEN", CStr(Scalar("SELECT Status FROM PlantRcvTicket WHERE ScaleTicketNo = " & id)))
                Assert.Equal("S14-SUPP", CStr(Scalar("SELECT CpID FROM BuySell WHERE BuySellNo = 'PR" & id & "'")))

                ' Opened as the Open Tickets list opens a receiving row in bulk mode.
                PlantReceiving.NewTicket(f)
                ' A fresh ticket number shows the form has left the saved ticket, so the
                ' Properties call below really reloads it from the database.
                Assert.NotEqual(id, f.ID)
                PlantReceiving.Properties(f, id, True, True)
                Assert.Equal(id, f.lblPRTicketNo.Text)
                Assert.False(f.IsNewTicket)
                Assert.Equal("S14-SUPP", CStr(f.cboPRAccount.SelectedValue))
                Assert.Equal("MAIN", f.cboPRLocation.Text)
                Assert.Equal("REF-14A", f.txtPRRefNo.Text)
                Assert.Equal("PO14-001", f.lblPROrder.Text)
                Assert.Equal("PR" & id, f.BuySellNo)
                Assert.True(f.PanelPlantRcv.Visible)

                ' The seed ticket with its two items and truck weights.
                PlantReceiving.Properties(f, "1400", True, True)
                Assert.Equal(2, f.lvwPRItems.Items.Count)
                Assert.Equal("45,000 LBS", f.lblPRGrossWt.Text)
                Assert.Equal("30,000 LBS", f.lblPRTotalNetWt.Text)
                Assert.Equal("1403", f.txtPRDispatchNo.Text)

                ' A new ticket whose number was taken meanwhile (a row written after Save's stamp
                ' check, which read stamp 0): saved under the number q_ReceivingSave gives it
                ' instead, and reloaded under that number.
                NewSupplierTicket(f)
                taken = f.ID
                ' Stamp 0 matches what the new ticket's stamp check reads, so only the insert into
                ' the taken number collides.
                Scalar("INSERT INTO PlantRcvTicket (ScaleTicketNo, ReceiveDtTm, Status, EditStamp) VALUES (" & taken & ", NOW(), 'OPEN', 0)")
                f.txtPRRefNo.Text = "REF-14B"
                PlantReceiving.Save(f, True)
                ' The number the ticket ended up with is looked up through its reference, REF-14B,
                ' which only this ticket carries.
                Assert.Equal(CStr(Scalar("SELECT ScaleTicketNo FROM PlantRcvTicket WHERE RefNo = 'REF-14B'")), f.ID)
                Assert.NotEqual(taken, f.ID)
                Assert.Equal(f.ID, f.lblPRTicketNo.Text)
                Assert.Equal("REF-14B", f.txtPRRefNo.Text)
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            ' Cleanup runs only when the second ticket was started. It removes that ticket's
            ' BuySell row, its ticket row and the row inserted under the taken number.
            If taken <> "" Then
                Scalar("DELETE FROM BuySell WHERE BuySellNo IN (SELECT CONCAT('PR', ScaleTicketNo) FROM PlantRcvTicket WHERE RefNo = 'REF-14B')")
                Scalar("DELETE FROM PlantRcvTicket WHERE RefNo = 'REF-14B' OR ScaleTicketNo = " & taken)
            End If
            RestoreMode(f, oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub DispatchNumberFillsTheHeaderAndAHeldJobOrRouteIsRefused()
        Dim oldMode As String = "", f As frmMain = Nothing
        Dim seen As New List(Of String)
        Try
            f = BulkMain(oldMode)
            ' The three refusals in the order they should appear. Each is answered OK.
            Using d As New DialogDriver(Answer("already linked", System.Windows.Forms.DialogResult.OK, seen),
                                        Answer("No results were found", System.Windows.Forms.DialogResult.OK, seen),
                                        Answer("already assigned to Receiving Ticket# 1499", System.Windows.Forms.DialogResult.OK, seen))
                ' Marked saved so NewTicket asks nothing about the unsaved panel.
                FormatSave(f.cmdPRSave, True)
                PlantReceiving.NewTicket(f)
                f.txtPRDispatchNo.Text = "1401"
                ' Job 1401 fills the account, location, carrier, equipment, reference and
                ' contract.
                PlantReceiving.DispatchNoChange(f)
                Assert.Equal("S14-SUPP", CStr(f.cboPRAccount.SelectedValue))
                Assert.Equal("MAIN", f.cboPRLocation.Text)
                Assert.Equal("C14-CARR", CStr(f.cboPRCarrier.SelectedValue))
                Assert.Equal("TR-1401", f.cboPREquipNo.Text)
                Assert.Equal("REQ-1401", f.txtPRRefNo.Text)
                Assert.Equal("PO14-001", f.lblPROrder.Text)

                ' Job 1402 is on ticket 1499: refused and cleared; an unknown job finds nothing.
                f.txtPRDispatchNo.Text = "1402"
                ' The first answer ("already linked") is used here, and the field is cleared.
                PlantReceiving.DispatchNoChange(f)
                Assert.Equal("", f.txtPRDispatchNo.Text)
                f.txtPRDispatchNo.Text = "1498"
                ' Unknown job 1498 gives the "No results were found" message.
                PlantReceiving.DispatchNoChange(f)

                ' A route: the "(Route)" account (listed once), then the route's stops become the items.
                Assert.Single(f.cboPRAccount.Items.Where(Function(i) i.Text = "(Route)"))
                f.cboPRAccount.SelectedIndex = Find_ComboValueField(f.cboPRAccount, "(Route)", 1)
                ' The route account switches the ticket type to "M".
                Assert.Equal("M", f.TicketType)
                f.txtPRDispatchNo.Text = "1452"
                ' Route 1452 is held by ticket 1499: the third answer is used, and the field is
                ' cleared.
                PlantReceiving.DispatchNoChange(f)
                Assert.Equal("", f.txtPRDispatchNo.Text)
                f.txtPRDispatchNo.Text = "1451"
                PlantReceiving.DispatchNoChange(f)
                ' Route 1451's two stops become two item rows, its carrier is set, and OldJobNo
                ' keeps the route number.
                Assert.Equal(2, f.lvwPRItems.Items.Count)
                Assert.Equal("C14-CARR", CStr(f.cboPRCarrier.SelectedValue))
                Assert.Equal(1451, f.OldJobNo)

                ' The recorded order proves each message came at its own step, and Pending 0
                ' proves none was skipped.
                Assert.Equal({"already linked", "No results were found", "already assigned to Receiving Ticket# 1499"}, seen.ToArray())
                Assert.Equal(0, d.Pending)
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            RestoreMode(f, oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub ItemsAreAddedEditedAndDeletedWithTheirTotalsAndSaved()
        Dim oldMode As String = "", f As frmMain = Nothing
        Dim seen As New List(Of String)
        Try
            f = BulkMain(oldMode)
            Using d As New DialogDriver(Answer("Remove item?", System.Windows.Forms.DialogResult.Yes, seen))
                NewSupplierTicket(f)
                Dim id As String = f.ID

                PlantReceiving.Item_Add(f)
                ' Grades are taken from the contract.
                Assert.True(f.bGradeFromPO)
                EnterItem(f, "OCC", 12000, 12)
                ' With no bins entered, the net weight equals the floor weight.
                Assert.Equal("12000", f.txtPRItemNetWt.Text)
                PlantReceiving.Item_Insert(f, False, False)
                EnterItem(f, "ONP", 8000, 8)
                ' The floor weight less two bins of 45 LBS (the Calc button's percent is beside it).
                f.txtPRItemEquipWt.Text = "45"
                f.txtPRItemEquipUnit.Text = "2"
                PlantReceiving.CalcDetail(f)
                ' Net is 8000 − 2 × 45 = 7910.
                Assert.Equal("7910", f.txtPRItemNetWt.Text)
                PlantReceiving.Item_Insert(f, True, False)
                Assert.Equal(2, f.lvwPRItems.Items.Count)
                ' Total net is 12000 + 7910 = 19910. The adjustment is the 90 LBS of bins.
                Assert.Equal("19,910 LBS", f.lblPRTotalNetWt.Text)
                Assert.Equal("90 LBS", f.lblPRAdjustment.Text)

                ' A row click opens the item; its weight is changed and saved.
                f.lvwPRItems.SelectedItem = f.lvwPRItems.Items(0)
                PlantReceiving.Item_Properties(f, False)
                ' Tag "EDIT" marks an existing row being edited, so the next Item_Insert replaces
                ' row 0 instead of adding one: 13000 + 7910 = 20910.
                Assert.Equal("EDIT", CStr(f.cmdPRItemSave.Tag))
                Assert.Equal("12000", f.txtPRItemWt.Text.Replace(",", ""))
                f.txtPRItemWt.Text = "13000"
                PlantReceiving.Item_Insert(f, True, False)
                Assert.Equal("20,910 LBS", f.lblPRTotalNetWt.Text)

                ' Deleted after the prompt.
                f.lvwPRItems.SelectedItem = f.lvwPRItems.Items(1)
                PlantReceiving.Item_Properties(f, False)
                ' Remove asks "Remove item?", which the driver answers Yes. Only the 13,000 LBS
                ' item is left.
                PlantReceiving.Item_Remove(f)
                Assert.Equal(1, f.lvwPRItems.Items.Count)
                Assert.Equal("13,000 LBS", f.lblPRTotalNetWt.Text)
                ' Cancel closes the item editor and leaves the ticket panel showing.
                PlantReceiving.Item_Cancel(f)
                Assert.True(f.PanelPlantRcv.Visible)

                PlantReceiving.Save(f, True)
                ' Saved lines add up to 13000, and each line carries the ticket's BuySell number
                ' "PR" plus the ticket number.
                Assert.Equal(13000, CInt(Scalar("SELECT SUM(Weight) FROM PlantRcvLine WHERE ScaleTicketNo = " & id)))
                Assert.Equal("PR" & id, CStr(Scalar("SELECT MIN(BuySellNo) FROM PlantRcvLine WHERE ScaleTicketNo = " & id)))
                PlantReceiving.Properties(f, id, True, True)
                Assert.Equal(1, f.lvwPRItems.Items.Count)
                Assert.Equal("13,000 LBS", f.lblPRTotalNetWt.Text)
                Assert.Equal({"Remove item?"}, seen.ToArray())
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            RestoreMode(f, oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub BalanceGivesTheRestToAGradeAndBreakdownTotalsTheWeights()
        Dim oldMode As String = "", f As frmMain = Nothing
        Try
            f = BulkMain(oldMode)
            Using d As New DialogDriver(
                    ClickOn("cmdSave", Sub(frm)
                                           ' The balance dialog: ONP is picked, then Save.
                                           Dim g = CType(frm, frmBalanceGrade)
                                           g.cboGrade.SelectedIndex = Find_ComboValueField(g.cboGrade, "ONP", 1)
                                       End Sub),
                    ClickOn("cmdApply", Sub(frm)
                                            Dim b = CType(frm, frmBreakdown)
                                            b.txtWeight1.Text = "1200"
                                            b.txtWeight2.Text = "300"
                                            b.txtWeight3.Text = "450"
                                            ' Setting Text does not raise KeyUp, so the form's
                                            ' KeyUp handler is called through reflection to make
                                            ' it total the weights: 1200 + 300 + 450 = 1950 over
                                            ' three entries.
                                            b.GetType().GetMethod("txtWeight1_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {b.txtWeight3, EventArgs.Empty})
                                        End Sub))
                ' Ticket 1401: net 26,000, one item of 20,000.
                PlantReceiving.Properties(f, "1401", True, True)
                ' The difference is 26,000 − 20,000 = 6,000.
                Assert.Equal("6,000 LBS", f.lblPRDiffNetWt.Text)
                ' BalanceGrade waits in the modal dialog until the driver answers it. f.Enabled
                ' being True afterwards shows the main form was enabled again.
                PlantReceiving.BalanceGrade(f)
                Assert.True(f.Enabled)
                Assert.Equal(2, f.lvwPRItems.Items.Count)
                Dim tag As String = CStr(f.lvwPRItems.Items(1).Tag)
                ' The new row's Tag holds the grade in field 4 and the balanced weight in field 5.
                Assert.Equal("ONP", GetField(tag, 4, vbTab))
                Assert.Equal("6000", GetField(tag, 5, vbTab))
                Assert.Equal("60", GetField(tag, 9, vbTab))
                Assert.Equal("0 LBS", f.lblPRDiffNetWt.Text)

                PlantReceiving.Item_Add(f)
                PlantReceiving.Breakdown(f)
                Assert.True(f.Enabled)
                Assert.Equal("1,950", f.txtPRItemWt.Text)
                Assert.Equal("3", f.txtPRItemUnit.Text)
                Assert.Equal("1950", f.txtPRItemNetWt.Text)
                Assert.Equal(0, d.Pending)
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            RestoreMode(f, oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub NoteIsKeptWithTheTicket()
        Dim oldMode As String = "", f As frmMain = Nothing
        Try
            f = BulkMain(oldMode)
            ' The note dialog gets its text and is closed with OK.
            Using d As New DialogDriver(ClickOn("cmdOK", Sub(frm) CType(frm, frmNote).txtNote.Text = "Wet bales, 14"))
                NewSupplierTicket(f)
                Dim id As String = f.ID
                PlantReceiving.EditNote(f)
                Assert.True(f.Enabled)
                Assert.Equal("Wet bales, 14", f.PRNotes)
                ' The same image index is asserted again after the reload, so the note button's
                ' look comes from the stored note.
                Assert.Equal(23, f.cmdPRNote.ImageIndex)
                PlantReceiving.Save(f, True)
                PlantReceiving.NewTicket(f)
                ' NewTicket clears the note, so the value read back after Properties comes from
                ' the database.
                Assert.Equal("", f.PRNotes)
                PlantReceiving.Properties(f, id, True, True)
                Assert.Equal("Wet bales, 14", f.PRNotes)
                Assert.Equal(23, f.cmdPRNote.ImageIndex)
                Assert.Equal(0, d.Pending)
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            RestoreMode(f, oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub UnsavedTicketIsRestoredFromWhatItemInsertLeftAndLocked()
        Dim oldMode As String = "", f As frmMain = Nothing, g As frmMain = Nothing
        Dim id As String = "", seen As New List(Of String)
        ' Department settings are changed below, so they are kept here for the Finally block.
        Dim oldLockDept As Boolean = GLOCKDEFDEPT, oldDept As String = GDEFDEPT
        Try
            f = BulkMain(oldMode)
            Using d As New DialogDriver(Answer("not in OPEN, COMPLETED OR GRADED status", System.Windows.Forms.DialogResult.OK, seen),
                                        Answer("Receiving Tickets of other departments", System.Windows.Forms.DialogResult.OK, seen))
                NewSupplierTicket(f)
                id = f.ID
                ' Gross and tare exist only in these labels. The restore brings them back, and
                ' they give the 30,000 net used by Calc below.
                f.lblPRGrossWt.Text = "40,000 LBS"
                f.lblPRTareWt.Text = "10,000 LBS"
                PlantReceiving.Item_Add(f)
                EnterItem(f, "OCC", 5000, 5)
                PlantReceiving.Item_Insert(f, False, False)
                EnterItem(f, "G14-SOP", 2500, 0)
                f.IsManualContract = True ' a contract entered by hand: the restore keeps the mark
                PlantReceiving.Item_Insert(f, True, False)
                ' Item_Insert leaves the unsaved ticket in the registry, with its number first
                ' followed by "~".
                Assert.StartsWith(id & "~", CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")))
                ' Disposed without saving, which ends the session.
                f.Dispose()
                f = Nothing

                ' The next session (the login prompt answered Yes), with ticket locking on.
                g = TestSession.LoggedOnMain()
                ' With locking on, the restore takes a SCALETICKET lock in the logged-on user's
                ' name.
                GPESSLOCKING = True
                PlantReceiving.RestoreProperties(g, True, True)
                Assert.Equal(id, g.ID)
                Assert.Equal(id, g.lblPRTicketNo.Text)
                Assert.Equal("S14-SUPP", CStr(g.cboPRAccount.SelectedValue))
                Assert.Equal("PO14-001", g.lblPROrder.Text)
                Assert.Equal(2, g.lvwPRItems.Items.Count)
                Assert.Equal("7,500 LBS", g.lblPRTotalNetWt.Text)
                Assert.True(g.IsManualContract)
                Assert.Equal("admin", CStr(Scalar("SELECT UserID FROM SystemLocking WHERE ObjectNm = 'SCALETICKET' AND ObjectID = '" & id & "'")))
                ' Calc takes Allocation% of the recovered net (40,000 - 10,000).
                PlantReceiving.Item_Add(g)
                g.txtPRItemAlloc.Text = "20"
                ' The Calc button's private handler is called through reflection: 20% of 40,000 −
                ' 10,000 = 6,000.
                g.GetType().GetMethod("cmdPRItemCalc_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {g.cmdPRItemCalc, EventArgs.Empty})
                Assert.Equal("6000", g.txtPRItemWt.Text)

                ' Saved as a new ticket under the number it had.
                PlantReceiving.Save(g, True)
                ' Saved lines add up to 5000 + 2500 = 7500. The Calc item was never inserted, and
                ' the restore entry is cleared.
                Assert.Equal(7500, CInt(Scalar("SELECT SUM(Weight) FROM PlantRcvLine WHERE ScaleTicketNo = " & id)))
                Assert.Equal("", CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")))

                ' A ticket refused on opening (posted; of another department) is not left locked.
                Scalar("UPDATE PlantRcvTicket SET Status = 'POSTED' WHERE ScaleTicketNo = 1499")
                PlantReceiving.Properties(g, "1499", True, True)
                Assert.Null(Scalar("SELECT UserID FROM SystemLocking WHERE ObjectNm = 'SCALETICKET' AND ObjectID = '1499'"))
                GLOCKDEFDEPT = True
                ' Department locking with default department "02" refuses 1400, which belongs to
                ' another department, with the second message.
                GDEFDEPT = "02"
                FormatSave(g.cmdPRSave, True)
                PlantReceiving.Properties(g, "1400", True, True)
                Assert.Null(Scalar("SELECT UserID FROM SystemLocking WHERE ObjectNm = 'SCALETICKET' AND ObjectID = '1400'"))
                Assert.Equal({"not in OPEN, COMPLETED OR GRADED status", "Receiving Tickets of other departments"}, seen.ToArray())
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            GPESSLOCKING = False
            GLOCKDEFDEPT = oldLockDept
            GDEFDEPT = oldDept
            ' Puts back 1499's status and removes any lock rows, so the seed stays as the other
            ' tests expect it.
            Scalar("UPDATE PlantRcvTicket SET Status = 'COMPLETED' WHERE ScaleTicketNo = 1499")
            Scalar("DELETE FROM SystemLocking WHERE ObjectNm = 'SCALETICKET' AND ObjectID IN ('1499', '1400')")
            If id <> "" Then Scalar("DELETE FROM SystemLocking WHERE ObjectNm = 'SCALETICKET' AND ObjectID = '" & id & "'")
            If g IsNot Nothing Then g.Dispose()
            RestoreMode(f, oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub ClosedPeriodOrAStaleEditStampRefusesTheSave()
        Dim oldMode As String = "", f As frmMain = Nothing
        Dim seen As New List(Of String)
        Dim oldPeriod As Object = Nothing
        Try
            f = BulkMain(oldMode)
            oldPeriod = Scalar("SELECT OpenPeriodDt FROM SystemInfo WHERE ID = '00'")
            ' Moves the open period past the date ticket 1402 was graded, so saving 1402 is
            ' refused.
            Scalar("UPDATE SystemInfo SET OpenPeriodDt = '2021-01-01' WHERE ID = '00'")
            Using d As New DialogDriver(Answer("closed periods cannot be changed", System.Windows.Forms.DialogResult.OK, seen),
                                        Answer("already been changed by another user", System.Windows.Forms.DialogResult.OK, seen))
                ' Ticket 1402 was graded 2020-01-15, before the open period.
                PlantReceiving.Properties(f, "1402", True, True)
                Dim stamp = Scalar("SELECT EditStamp FROM PlantRcvTicket WHERE ScaleTicketNo = 1402")
                f.txtPRRefNo.Text = "CHANGED"
                PlantReceiving.Save(f, True)
                ' The refused save leaves the stored stamp unchanged and clears the changed
                ' reference from the field.
                Assert.Equal(stamp, Scalar("SELECT EditStamp FROM PlantRcvTicket WHERE ScaleTicketNo = 1402"))
                Assert.Equal("", f.txtPRRefNo.Text)

                ' Ticket 1401, changed elsewhere after it was opened.
                PlantReceiving.Properties(f, "1401", True, True)
                ' A write from elsewhere is imitated by raising the stamp by 1. The refused save
                ' must not raise it again, so the final stamp is exactly the old one + 1.
                Dim stamp1401 As Integer = CInt(Scalar("SELECT EditStamp FROM PlantRcvTicket WHERE ScaleTicketNo = 1401")) + 1
                Scalar("UPDATE PlantRcvTicket SET EditStamp = EditStamp + 1 WHERE ScaleTicketNo = 1401")
                PlantReceiving.Save(f, True)
                Assert.Equal(stamp1401, CInt(Scalar("SELECT EditStamp FROM PlantRcvTicket WHERE ScaleTicketNo = 1401")))
                Assert.Equal({"closed periods cannot be changed", "already been changed by another user"}, seen.ToArray())
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            ' Restored only when it was read, written back as a yyyy-MM-dd literal.
            If oldPeriod IsNot Nothing Then Scalar("UPDATE SystemInfo SET OpenPeriodDt = '" & CDate(oldPeriod).ToString("yyyy-MM-dd") & "' WHERE ID = '00'")
            RestoreMode(f, oldMode)
        End Try
    End Sub

    ' The scale stand-in (stubs/Scale) on $SCALE_PORT, or a free port, weighing what the file holds.
    Private Shared Function StartScale(weightFile As String, ByRef port As Integer) As Process
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries until a folder holding stubs/Scale is found. The
        ' trailing "/" is trimmed so GetDirectoryName returns the parent and not the same folder.
        While Not IO.Directory.Exists(IO.Path.Combine(dir, "stubs", "Scale"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        ' Val gives 0 when SCALE_PORT is unset or not a number, and then a free port is chosen.
        port = CInt(Val(Environ("SCALE_PORT")))
        If port = 0 Then
            ' Port 0 makes the operating system assign a free port. The listener is stopped so the
            ' scale process can bind that port.
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
        End If
        Dim p = Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(dir, "stubs/Scale/bin/Debug/net48/Scale.exe") & " " & port & " " & weightFile) With {.UseShellExecute = False})
        ' Tries to connect up to 50 times, 200 ms apart (about ten seconds). The first connection
        ' that succeeds shows the scale is listening.
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Return p
    End Function

    <Fact>
    Public Sub TruckAndFloorScalesAreReadIntoTheTicketAndTheItem()
        Dim oldMode As String = "", f As frmMain = Nothing, scale As Process = Nothing
        Dim weightFile As String = IO.Path.GetTempFileName(), port As Integer
        Dim oldTruck As Integer = GTRUCKSCALEID, oldFloor As Integer = GFLOORSCALEID, oldIntegration As String = GetSetting("eDock", "Settings", "ScaleIntegration", "")
        Try
            scale = StartScale(weightFile, port)
            f = BulkMain(oldMode)
            ' Both scales point at the same local port, with the frame start and end marks stored
            ' as the setting rows hold them.
            Scalar("INSERT INTO ScaleSetting (ScaleID, ScaleNm, ScaleType, IPAddress, IPPort, StartChar, EndChar, ComPort) VALUES " &
                   "(1401, 'PR TRUCK SCALE 14', 'IP', '127.0.0.1', '" & port & "', '<2STX>', '<13CR>', ''), " &
                   "(1402, 'PR FLOOR SCALE 14', 'IP', '127.0.0.1', '" & port & "', '<2STX>', '<13CR>', '')")
            Scale_Fill(f)
            ' Settings: scale integration on (chkScale, kept in the registry), the truck and floor scales picked.
            SaveSetting("eDock", "Settings", "ScaleIntegration", "True")
            GSCALEINTEGRATION = True
            GTRUCKSCALEID = 1401
            GFLOORSCALEID = 1402
            ' Calls a private click handler of the form through reflection with the given sender,
            ' as a button click would.
            Dim click = Function(handler As String, sender As Object) f.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {sender, EventArgs.Empty})
            Using d As New DialogDriver()
                NewSupplierTicket(f)
                ' The scale reports whatever the file holds, so the file is written before each
                ' reading.
                IO.File.WriteAllText(weightFile, "41250")
                ' Gross and tare both go through cmdPRTare_Click. The sender decides which field
                ' gets the weight, as the Asserts show.
                click("cmdPRTare_Click", f.cmdPRGross)
                IO.File.WriteAllText(weightFile, "15250")
                click("cmdPRTare_Click", f.cmdPRTare)
                Assert.Equal("41250", f.txtPRGross.Text)
                Assert.Equal("15250", f.txtPRTare.Text)
                ' Net is 41250 − 15250 = 26000. Weighing stamps both times and leaves the ticket
                ' unsaved.
                Assert.Equal("26000", f.txtPRNet.Text)
                Assert.True(f.GrossDtRcv.HasValue AndAlso f.TareDtRcv.HasValue)
                Assert.False(f.SavedReceive)

                ' The floor scale weighs an item; Calc takes a percent of the truck's net instead.
                PlantReceiving.Item_Add(f)
                EnterItem(f, "OCC", 0, 4)
                IO.File.WriteAllText(weightFile, "3120")
                ' The floor scale's reading fills both the weight and the net.
                click("cmdPRItemRead_Click", f.cmdPRItemRead)
                Assert.Equal("3120", f.txtPRItemWt.Text)
                Assert.Equal("3120", f.txtPRItemNetWt.Text)
                f.txtPRItemAlloc.Text = "12.5"
                click("cmdPRItemCalc_Click", f.cmdPRItemCalc)
                ' Calc takes 12.5% of the truck net 26000, which is 3250, in place of the floor
                ' reading.
                Assert.Equal("3250", f.txtPRItemWt.Text)
                Assert.Equal("3250", f.txtPRItemNetWt.Text)
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            ' Integration and scale IDs go back to their old values. The scale rows are deleted
            ' only when the form was opened (the insert comes after BulkMain), and the scale
            ' process is killed if it still runs.
            SaveSetting("eDock", "Settings", "ScaleIntegration", If(oldIntegration = "", "False", oldIntegration))
            GSCALEINTEGRATION = (oldIntegration = "True")
            GTRUCKSCALEID = oldTruck
            GFLOORSCALEID = oldFloor
            If f IsNot Nothing Then Scalar("DELETE FROM ScaleSetting WHERE ScaleID IN (1401, 1402)")
            If scale IsNot Nothing AndAlso Not scale.HasExited Then scale.Kill()
            IO.File.Delete(weightFile)
            RestoreMode(f, oldMode)
        End Try
    End Sub

    ' Calc on ticket 1401 as opened (gross 40,000, tare 14,000): 15% of its net 26,000.
    <Fact>
    Public Sub CalcTakesAPercentOfAnOpenedTicketsNet()
        Dim oldMode As String = "", f As frmMain = Nothing
        Try
            f = BulkMain(oldMode)
            Using d As New DialogDriver()
                PlantReceiving.Properties(f, "1401", True, True)
                PlantReceiving.Item_Add(f)
                f.txtPRItemAlloc.Text = "15"
                f.GetType().GetMethod("cmdPRItemCalc_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.cmdPRItemCalc, EventArgs.Empty})
                ' 15% of 26,000 is 3,900.
                Assert.Equal("3900", f.txtPRItemWt.Text)
                Assert.Empty(d.Unexpected)
            End Using
        Finally
            RestoreMode(f, oldMode)
        End Try
    End Sub
End Class
