''' <summary>
''' Dialog that captures one weighed balance line: customer and location, a grade, the gross item
''' weight and equipment tare, from which it derives net weight. Picking an account or location runs
''' the q_GetDispatchContract procedure. A non-empty contract id from it loads that contract's
''' grades into cboGrade; otherwise the general grade list is used. bGradeFromPO records which list
''' is loaded, the Grade and Contract buttons switch between them, and a Gainsboro button marks the
''' active source. Weight boxes and the equipment choice all feed CalcBalanceDetail. Save validates
''' the inputs and sets Tag to Ok (it starts as Cancel), and the caller then reads the public
''' properties.
''' </summary>
Public Class frmBalanceGrade

#Region " Public Properties"
    ''' <summary>
    ''' Holds the contract id returned by the dispatch-contract query (column 1, not the order
    ''' number in column 0); cleared when no contract grades are found.
    ''' </summary>
    Property OrderNo As String = ""
    Property GradeFromPO As Boolean = False
    Property RouteID As String = ""
    Property Price As Double = 0
    ''' <summary>
    ''' Starts as "M" when the scale unit is exactly "KG" and "S" otherwise; later overwritten from
    ''' the selected contract grade or reset in cboGrade_SelectedIndexChanged.
    ''' </summary>
    Property PriceUOM As String = IIf(Declarations.GSCALEWTUOM = "KG", "M", "S")
    Property PPO_ID As String = ""
    Property UnitType As String = ""
    Property AdjUnitType As String = ""
    Property UnitTare As Double = 0
    Property AdjUnits As Integer = 0
    Property AdjWt As Double = 0
    Property AdjUnitNm As String = ""
    Property UnitCount As String = ""
    Property Packaging As String = ""
    Property PackagingNm As String = ""
    Property selectedCOID As String = ""
    Property RcvDt As String = ""
    ''' <summary>
    ''' True while cboGrade holds contract grades, whose values are tab-separated rows read with
    ''' GetField; False while it holds the general grade list.
    ''' </summary>
    Property bGradeFromPO As Boolean = False
#End Region

#Region " Events"

    ''' <summary>
    ''' Checks run in a fixed order and the first failure stops the save, so the user sees one
    ''' message at a time.
    ''' </summary>
    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        ' Account and location are only required when the account combo is shown; otherwise the
        ' caller is expected to have set the order context.
        If cboAccount.Visible Then
            If cboAccount.SelectedIndex = -1 Then
                MsgBox("Custome required.", vbInformation, "Balance")
                Exit Sub
            End If
            If cboLocation.SelectedIndex = -1 Then
                MsgBox("Location required.", vbInformation, "Balance")
                Exit Sub
            End If
        End If

        If cboGrade.SelectedIndex < 0 Then
            MsgBox("Grade required.", vbInformation, "Balance")
            Exit Sub
        End If

        ' The text goes through CnvStgNum, so blank or non-numeric input counts as zero and is
        ' rejected along with negatives.
        If PublicFunctions.CnvStgNum(txtItemWt.Text) <= 0 Then
            MsgBox("Weight required.", vbInformation, "Balance")
            Exit Sub
        End If

        ' The unit count is copied as raw text; no numeric check is applied to it.
        UnitCount = txtUnits.Text

        Me.Tag = MsgBoxResult.Ok
        ' Ending the dialog through DialogResult leaves the form undisposed, so the caller can
        ' still read OrderNo, PPO_ID, Price, UnitCount and the weight properties after it returns
        ' (a hidden modal form leaves eDock's window disabled under Mono).
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Only hides the form; Tag keeps the Cancel value set in the constructor, which is how the
    ''' caller tells a cancel from a save.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Tag is preset to Cancel so that every way of leaving the dialog other than a successful save
    ''' reads as a cancel.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Tag = MsgBoxResult.Cancel

    End Sub

    Sub OnAppearing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Centres the form horizontally and places it a twelfth of the free height from the top:
        ' with a 1920x1080 working area and an 800x600 form, the position is (560, 40).
        Me.Location = New Point((Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 12)
    End Sub

#End Region

    ''' <summary>
    ''' Shared by both buttons; each button acts only when it would switch away from the current
    ''' source, so clicking the already active one does nothing.
    ''' </summary>
    Private Sub cmdContract_Click(sender As System.Object, e As System.EventArgs) Handles cmdContract.Click, cmdGrade.Click
        Try

            ' Grade acts only from contract mode and Contract only from general mode; the flag is
            ' then flipped in the branches below.
            If CType(sender, Button).Text = "Grade" And bGradeFromPO = False Then Exit Sub
            If CType(sender, Button).Text = "Contract" And bGradeFromPO = True Then Exit Sub

            cboGrade.Items.Clear()

            If bGradeFromPO Then
                'load from grade table
                Call Fill_Grades(Me.cboGrade)
                cmdGrade.BackColor = System.Drawing.Color.Gainsboro
                cmdContract.BackColor = System.Drawing.Color.White
                bGradeFromPO = False
            Else
                'load from contract grade table

                cmdGrade.BackColor = System.Drawing.Color.White
                cmdContract.BackColor = System.Drawing.Color.Gainsboro
                bGradeFromPO = True

                ' With no order number yet, SetOrderNo runs the contract lookup first; it may
                ' itself set OrderNo and bGradeFromPO, and the list is then cleared and reloaded
                ' from OrderNo here.
                If String.IsNullOrEmpty(OrderNo) Then Call SetOrderNo(False)

                ' Load Grades
                cboGrade.Items.Clear()

                ' A False result means the contract produced no grades, so the dialog falls back
                ' to the general list and general mode.
                If Not Fill_ContractGrades(OrderNo, cboGrade) Then
                    MsgBox("No grades on contract.", vbExclamation, "Contract")
                    Call Fill_Grades(cboGrade)
                    cmdGrade.BackColor = Color.Gainsboro
                    cmdContract.BackColor = Color.White
                    bGradeFromPO = False
                End If

            End If

            ' Selecting the first entry raises cboGrade_SelectedIndexChanged, which refreshes
            ' PPO_ID, Price and PriceUOM for the new list.
            If cboGrade.Items.Count > 0 Then cboGrade.SelectedIndex = 0

        Catch ex As Exception
            ErrorHandler("frmBalanceGrade", "cmdContract_Click", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handled is set from NumberMask, so a True result drops the key; txtItemWt_KeyPress below
    ''' handles the same event with the same call.
    ''' </summary>
    Private Sub txtWt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtItemWt.KeyPress

        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)

    End Sub

    ''' <summary>
    ''' In contract mode the selected value is a tab-separated row; fields 2 to 5 give the contract
    ''' line id, packaging, price and price unit.
    ''' </summary>
    Private Sub cboGrade_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboGrade.SelectedIndexChanged

        If cboGrade.SelectedIndex = -1 Then Exit Sub

        If bGradeFromPO Then
            Me.PPO_ID = PublicFunctions.CnvStgNum(GetField(cboGrade.SelectedValue, 2, vbTab))
            Me.Price = PublicFunctions.CnvStgNum(GetField(cboGrade.SelectedValue, 4, vbTab))
            Me.PriceUOM = GetField(cboGrade.SelectedValue, 5, vbTab)

            Dim GradePackaging As String = GetField(cboGrade.SelectedValue, 3, vbTab)
            ' A grade that names packaging also moves the packaging combo to the matching entry,
            ' which raises its handler and updates UnitType.
            If Not String.IsNullOrWhiteSpace(GradePackaging) Then cboItemPackaging.SelectedIndex = Find_ComboValueField(cboItemPackaging, GradePackaging, 1)
        Else
            ' General grades carry no contract data, so the contract id and price are zeroed.
            Me.PPO_ID = 0
            Me.Price = 0
            ' Only the first letter of the scale unit is tested here: "KG" gives "M", while "MT"
            ' gives "S".
            Me.PriceUOM = IIf(Declarations.GSCALEWTUOM.Substring(0, 1) = "K", "M", "S")
        End If

    End Sub

    ''' <summary>
    ''' Field 1 of the equipment value is the unit type code, whose tare weight is looked up and
    ''' shown in the tare box.
    ''' </summary>
    Private Sub cboItemEquip_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboItemEquip.SelectedIndexChanged
        Try
            AdjUnitType = GetField(cboItemEquip.SelectedValue, 1, vbTab)
            UnitTare = GetUnitTypeTareWt(AdjUnitType)

            If Declarations.GSCALEWTUOM = "KG" Then
                ' The displayed tare is rounded to the unit's format and CalcBalanceDetail reads
                ' it back from the box, so in KG a tare of 12.6 is used as 13.
                txtItemEquipWt.Text = UnitTare.ToString("##0")
            ElseIf Declarations.GSCALEWTUOM = "MT" Then
                txtItemEquipWt.Text = UnitTare.ToString("##0.000")
            Else
                txtItemEquipWt.Text = UnitTare.ToString("#,##0")
            End If

            ' AdjUnitNm comes from the combo's display text, not from its value.
            AdjUnitNm = GetField(cboItemEquip.Text, 1, vbTab).Trim

            ' Setting the tare text may already have run the calculation through
            ' txtItemEquipWt_TextChanged; this call covers the case where the text did not change.
            CalcBalanceDetail(Me)

        Catch ex As Exception
            ErrorHandler("frmBalanceGrade", "cboItemEquip_SelectedIndexChanged", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub cboItemPackaging_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboItemPackaging.SelectedIndexChanged
        Try
            ' UnitType is taken from field 1 of the packaging value.
            UnitType = GetField(cboItemPackaging.SelectedValue, 1, vbTab)
        Catch ex As Exception
            ErrorHandler("frmBalanceGrade", "cboItemPackaging_SelectedIndexChanged", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The contract lookup runs before the location list is refilled, so it uses the location text
    ''' currently in the box.
    ''' </summary>
    Private Sub cboAccount_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboAccount.SelectedIndexChanged
        If IsNothing(cboAccount.SelectedValue) Then Exit Sub

        Call SetOrderNo(False)

        ' A non-empty route limits the locations loaded for the account; otherwise an empty route
        ' is passed.
        If CnvText(RouteID) <> "" Then
            Fill_Locations(cboAccount.SelectedValue.ToString.Trim, cboLocation, RouteID)
        Else
            Fill_Locations(cboAccount.SelectedValue.ToString.Trim, cboLocation, "")
        End If

    End Sub

    ''' <summary>
    ''' Location changes re-run the contract lookup only when the account combo is shown.
    ''' </summary>
    Private Sub cboLocation_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboLocation.SelectedIndexChanged

        If cboAccount.Visible Then
            Call GetPriceContractNoRoute(True)
        End If

    End Sub

    ''' <summary>
    ''' Looks up the current contract for account, location, receive date and COID, then reloads
    ''' cboGrade with contract or general grades and updates OrderNo, the mode flag and the button
    ''' colours to match.
    ''' </summary>
    Public Sub SetOrderNo(Optional MatchDetail As Boolean = False)

        Try

            Dim LocID As String

            'check if a selected location is still in the list.
            If Not Declarations.GPRLOCATIONUSERACTION Then
                ' Re-selects the location whose data field 1 matches the typed text; if the lookup
                ' on cboLocation throws, the same text is tried against cboAccount and any further
                ' error is ignored.
                LocID = cboLocation.Text
                Try
                    If Not Find_ComboDataField(cboLocation, LocID, 1) = -1 Then

                        cboLocation.SelectedIndex = Find_ComboDataField(cboLocation, LocID, 1)
                    End If
                Catch exLoc As Exception
                    Try
                        If Not Find_ComboDataField(cboAccount, LocID, 1) = -1 Then
                            cboLocation.SelectedIndex = Find_ComboDataField(cboAccount, LocID, 1)
                        End If
                    Catch ex2Loc As Exception
                    End Try
                End Try
            End If


            Dim OrderNumber As String = ""
            Dim CpID As String
            Dim Loc As String
            Dim COID As String
            Dim Grade As String
            ' This local shadows the PPO_ID property, so every assignment to PPO_ID in this method
            ' changes the local only, never Me.PPO_ID.
            Dim PPO_ID As String = ""


            CpID = cboAccount.SelectedValue
            If Not Declarations.GPRLOCATIONUSERACTION Then
                Loc = cboLocation.Text

                If Loc = "" Then
                    Loc = cboLocation.Text
                End If

            Else
                Loc = cboLocation.Text
            End If

            If Not selectedCOID Is Nothing Then
                COID = selectedCOID
            Else
                COID = ""
            End If

            ' A missing account is sent to the procedure as an empty string.
            If CpID Is Nothing Then CpID = ""


            ' Uses the shared connection cn, opening it only when closed; the Finally block closes
            ' it again on every path.
            If cn.State = ConnectionState.Closed Then cn.Open()
            Dim cmdPO As New SqlClient.SqlCommand("q_GetDispatchContract ", cn)
            cmdPO.CommandType = CommandType.StoredProcedure
            cmdPO.Parameters.AddWithValue("@RcvDt", RcvDt)
            cmdPO.Parameters.AddWithValue("@CpID", CpID)
            cmdPO.Parameters.AddWithValue("@AddressType", Loc)
            cmdPO.Parameters.AddWithValue("@COID", COID)
            ' The exact-match setting is sent as 1 or 0.
            cmdPO.Parameters.AddWithValue("@UseExactMatch", IIf((Declarations.GPEXACTPO), 1, 0))

            Dim myReader As SqlClient.SqlDataReader
            myReader = cmdPO.ExecuteReader

            ' Only the first returned row is read: column 0 is kept in OrderNumber, and column 1
            ' is the contract id that drives the rest.
            If myReader.Read Then
                OrderNumber = CnvText(myReader.Item(0))

                PPO_ID = CnvText(myReader.Item(1)).ToString.Trim
            End If
            myReader.Close()

            ' Grade is read from the current selection before the list is cleared; in contract
            ' mode only field 1 of the row is kept, and any error yields an empty string.
            Grade = cboGrade.SelectedValue

            If bGradeFromPO = False Then
                Try
                    If Not IsNothing(cboGrade.SelectedValue.ToString.Trim) Then
                        Grade = cboGrade.SelectedValue.ToString.Trim
                    Else
                        Grade = ""
                    End If
                Catch ex As Exception
                    Grade = ""
                End Try
            Else
                Try
                    If Not IsNothing(cboGrade.SelectedValue.ToString.Trim) Then
                        Grade = GetField(cboGrade.SelectedValue, 1, vbTab).Trim
                    Else
                        Grade = ""
                    End If
                Catch ex As Exception
                    Grade = ""
                End Try
            End If

            cn.Close()


            cboGrade.Items.Clear()

            ' A non-empty contract id switches to contract mode and loads that contract's grades.
            If PPO_ID <> "" Then

                bGradeFromPO = True

                cmdGrade.BackColor = System.Drawing.Color.White
                cmdContract.BackColor = System.Drawing.Color.Gainsboro
                cboGrade.Items.Clear()
                Call Fill_ContractGrades(PPO_ID, cboGrade)

                ' A contract with no grades is treated as no contract: general grades are loaded
                ' and the order number and label are cleared.
                If cboGrade.Items.Count = 0 Then
                    bGradeFromPO = False
                    cmdGrade.BackColor = System.Drawing.Color.Gainsboro
                    cmdContract.BackColor = System.Drawing.Color.White
                    Call Fill_Grades(cboGrade)
                    cboGrade.SelectedIndex = 0
                    OrderNo = ""
                    PPO_ID = ""
                    lblBalOrderNo.Text = ""
                Else
                    If cboGrade.SelectedIndex = -1 Then cboGrade.SelectedIndex = 0
                    ' The order number shown and stored is the contract id, not column 0 of the
                    ' result.
                    OrderNo = PPO_ID
                    lblBalOrderNo.Text = PPO_ID
                End If

            Else
                ' With no contract found, the general grade list is loaded and the first entry
                ' selected.
                bGradeFromPO = False
                cmdGrade.BackColor = System.Drawing.Color.Gainsboro
                cmdContract.BackColor = System.Drawing.Color.White
                Call Fill_Grades(cboGrade)
                cboGrade.SelectedIndex = 0
                OrderNo = ""
                PPO_ID = ""
                lblBalOrderNo.Text = ""

            End If

            Exit Sub

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "GetPriceContractNoRoute", ex.Message, 1, ex)
        Finally
            If Not IsNothing(cn) Then
                If cn.State = ConnectionState.Open Then cn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same lookup and grade reload as SetOrderNo, but returns at once when the location
    ''' text is empty and uses the second connection cn2.
    ''' </summary>
    Public Sub GetPriceContractNoRoute(Optional MatchDetail As Boolean = False)
        Try
            If Me.cboLocation.Text = "" Then Exit Sub

            Dim LocID As String

            'check if a selected location is still in the list.
            If Not Declarations.GPRLOCATIONUSERACTION Then
                LocID = cboLocation.Text
                Try
                    If Not Find_ComboDataField(cboLocation, LocID, 1) = -1 Then

                        cboLocation.SelectedIndex = Find_ComboDataField(cboLocation, LocID, 1)
                    End If
                Catch exLoc As Exception
                    Try
                        If Not Find_ComboDataField(cboAccount, LocID, 1) = -1 Then
                            cboLocation.SelectedIndex = Find_ComboDataField(cboAccount, LocID, 1)
                        End If
                    Catch ex2Loc As Exception
                    End Try
                End Try
            End If


            Dim OrderNumber As String = ""
            Dim CpID As String
            Dim Loc As String
            Dim COID As String
            Dim Grade As String
            Dim PPO_ID As String = ""

            CpID = cboAccount.SelectedValue
            If Not Declarations.GPRLOCATIONUSERACTION Then
                Loc = cboLocation.Text

                If Loc = "" Then
                    Loc = cboLocation.Text
                End If

            Else
                Loc = cboLocation.Text
            End If

            If Not selectedCOID Is Nothing Then
                COID = selectedCOID
            Else
                COID = ""
            End If


            ' cn2 is opened here and closed both after reading and in the Finally block.
            If cn2.State = ConnectionState.Closed Then cn2.Open()
            Dim cmdPO As New SqlClient.SqlCommand("q_GetDispatchContract ", cn2)
            cmdPO.CommandType = CommandType.StoredProcedure
            cmdPO.Parameters.AddWithValue("@RcvDt", RcvDt)
            cmdPO.Parameters.AddWithValue("@CpID", CpID)
            cmdPO.Parameters.AddWithValue("@AddressType", Loc)
            cmdPO.Parameters.AddWithValue("@COID", COID)
            cmdPO.Parameters.AddWithValue("@UseExactMatch", IIf((Declarations.GPEXACTPO), 1, 0))

            Dim myReader As SqlClient.SqlDataReader
            myReader = cmdPO.ExecuteReader

            If myReader.Read Then
                OrderNumber = CnvText(myReader.Item(0))
                PPO_ID = CnvText(myReader.Item(1)).ToString.Trim
            End If
            myReader.Close()

            Grade = cboGrade.SelectedValue

            If bGradeFromPO = False Then
                Try
                    If Not IsNothing(cboGrade.SelectedValue.ToString.Trim) Then
                        Grade = cboGrade.SelectedValue.ToString.Trim
                    Else
                        Grade = ""
                    End If
                Catch ex As Exception
                    Grade = ""
                End Try
            Else
                Try
                    If Not IsNothing(cboGrade.SelectedValue.ToString.Trim) Then
                        Grade = GetField(cboGrade.SelectedValue, 1, vbTab).Trim
                    Else
                        Grade = ""
                    End If
                Catch ex As Exception
                    Grade = ""
                End Try
            End If
            cn2.Close()

            cboGrade.Items.Clear()

            If PPO_ID <> "" Then

                bGradeFromPO = True

                cmdGrade.BackColor = System.Drawing.Color.White
                cmdContract.BackColor = System.Drawing.Color.Gainsboro

                cboGrade.Items.Clear()

                Fill_ContractGrades(PPO_ID, cboGrade)

                If cboGrade.Items.Count = 0 Then
                    bGradeFromPO = False
                    cmdGrade.BackColor = System.Drawing.Color.Gainsboro
                    cmdContract.BackColor = System.Drawing.Color.White
                    Call Fill_Grades(cboGrade)
                    cboGrade.SelectedIndex = 0
                    OrderNo = ""
                    PPO_ID = ""
                    lblBalOrderNo.Text = ""
                Else
                    If cboGrade.SelectedIndex = -1 Then cboGrade.SelectedIndex = 0
                    OrderNo = PPO_ID
                    lblBalOrderNo.Text = PPO_ID

                End If

            Else
                bGradeFromPO = False
                cmdGrade.BackColor = System.Drawing.Color.Gainsboro
                cmdContract.BackColor = System.Drawing.Color.White
                Call Fill_Grades(cboGrade)
                cboGrade.SelectedIndex = 0
                OrderNo = ""
                PPO_ID = ""
                lblBalOrderNo.Text = ""


            End If

            Exit Sub

        Catch ex As Exception
            ErrorHandler("PlantReceiving", "GetPriceContractNoRoute", ex.Message, 1, ex)
        Finally
            If Not IsNothing(cn) Then
                If cn2.State = ConnectionState.Open Then cn2.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Tare times unit count gives the equipment weight, which is subtracted from the gross item
    ''' weight to give net weight; the form is passed in, but the results are kept in this
    ''' instance's properties.
    ''' </summary>
    Private Sub CalcBalanceDetail(f As frmBalanceGrade)
        Try
            ' Values are parsed back from the text boxes with CnvStgNum, so blank boxes count as
            ' zero and a missing count gives a zero adjustment.
            UnitTare = PublicFunctions.CnvStgNum(f.txtItemEquipWt.Text)
            AdjUnits = PublicFunctions.CnvStgNum(f.txtItemEquipUnit.Text)
            ' For example, a tare of 45 with 3 units gives 135.
            AdjWt = UnitTare * AdjUnits

            If Declarations.GSCALEWTUOM = "KG" Then
                f.txtItemEquipAdjWt.Text = AdjWt.ToString("##0")
            ElseIf Declarations.GSCALEWTUOM = "MT" Then
                f.txtItemEquipAdjWt.Text = AdjWt.ToString("##0.000")
            Else
                f.txtItemEquipAdjWt.Text = AdjWt.ToString("#,##0")
            End If

            ' Gross 1000 less an adjustment of 135 shows 865; this box uses the default
            ' number-to-text conversion, not the unit formats above.
            f.txtItemNetWt.Text = (PublicFunctions.CnvStgNum(f.txtItemWt.Text) - AdjWt)
        Catch ex As Exception
            ErrorHandler("frmBalanceGrade", "CalcBalanceDetail", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same key filter as the weight box, so only keys that NumberMask accepts reach the unit
    ''' count.
    ''' </summary>
    Private Sub txtItemEquipUnit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtItemEquipUnit.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    ''' <summary>
    ''' Net weight is recalculated on every edit to the unit count, tare or gross weight box.
    ''' </summary>
    Private Sub txtItemEquipUnit_TextChanged(sender As Object, e As EventArgs) Handles txtItemEquipUnit.TextChanged
        CalcBalanceDetail(Me)

    End Sub
    Private Sub txtItemEquipWt_TextChanged(sender As Object, e As EventArgs) Handles txtItemEquipWt.TextChanged
        CalcBalanceDetail(Me)
    End Sub

    Private Sub txtItemWt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtItemWt.KeyPress
        e.Handled = PublicFunctions.NumberMask(e.KeyChar, False, False, False)
    End Sub

    ''' <summary>
    ''' Each keystroke in the gross weight box updates the net weight immediately, so the save check
    ''' and the net shown always use the current text.
    ''' </summary>
    Private Sub txtItemWt_TextChanged(sender As Object, e As EventArgs) Handles txtItemWt.TextChanged
        CalcBalanceDetail(Me)
    End Sub

    Private Sub cboItemEquip_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboItemEquip.SelectedIndexChanged

    End Sub

    Private Sub cboItemPackaging_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboItemPackaging.SelectedIndexChanged

    End Sub
End Class
