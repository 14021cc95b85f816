' Gives the receiving screen two database checks and the loader for its item editor.
' Check_SerialNo and Check_InventorySold each run a stored procedure on the shared connection cn2.
' They open cn2 just before the command, close it afterwards, and return True when the integer
' output parameter is above zero. Item_Properties reads the tab-delimited Tag of the item selected
' in f.lvwItems and fills the grade, unit type, weight and layout controls of frmMain from it.
' Unless it runs in the background, it also switches the form to the item panel and highlights the
' matching entry. Errors in all three go to ErrorHandler instead of propagating.
Imports eDock.PublicFunctions
Imports eDock.General
Imports eDock.Declarations
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI

Partial Module Receiving

    ''' <summary>
    ''' The duplicate check runs in two stages: the in-memory receiving list first, then the
    ''' database. Each list item's Tag is a tab-delimited record in which field 23 holds the roll
    ''' number and field 2 the lot number, the same positions Item_Properties reads. Example: SNo
    ''' "R100" with LNo "L5" gives True if a listed item has roll "R100" under lot "L7", while an
    ''' item with roll "R100" under lot "L5" does not count.
    ''' </summary>
    Public Function Check_SerialNo(SNo As String, LNo As String, CurrentItems As ListViewDataItemCollection, BuySellNo As String) As Boolean
        'Returns TRUE if either (a) or (b) applies
        '   (a) SNo is already Received and marked as REC = 1
        '   (b) SNo is in the Receiving List and the LotNo is different

        Dim rtnValue As Boolean = False

        Try

            Dim ReturnID As Long
            Dim prmReturnID As SqlParameter

            For Each itm As ListViewDataItem In CurrentItems
                If SNo = GetField(itm.Tag, 23, vbTab) And LNo <> GetField(itm.Tag, 2, vbTab) Then
                    rtnValue = True
                End If
            Next

            ' A match in the list is final, so the stored procedure is skipped entirely.
            If rtnValue Then
                Return rtnValue
            End If

            ' cn2 is a shared connection that this function opens and closes itself, so it must be
            ' closed when the call begins; otherwise Open throws and the error goes to
            ' ErrorHandler.
            cn2.Open()

            Using cmdCheckSerialNo As New SqlCommand("q_CheckRollNo", cn2)
                With cmdCheckSerialNo
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@RollNo", SNo)
                    .Parameters.AddWithValue("@LotNo", LNo)
                    .Parameters.AddWithValue("@BuySellNo", BuySellNo)

                    ' q_CheckRollNo gives its answer only through this Int output parameter, and
                    ' the value is read after ExecuteNonQuery because output values are filled in
                    ' only once the command has completed.
                    prmReturnID = New SqlParameter("@ReturnID", 0)
                    prmReturnID.SqlDbType = SqlDbType.Int
                    prmReturnID.Direction = ParameterDirection.Output
                    .Parameters.Add(prmReturnID)

                    .ExecuteNonQuery()

                    ReturnID = prmReturnID.Value
                End With
            End Using

            cn2.Close()

            ' Any positive value from the procedure, for example 1, yields True; 0 yields False.
            rtnValue = IIf(ReturnID > 0, True, False)

        Catch ex As Exception
            ' Errors are reported rather than rethrown; rtnValue is still False once the list
            ' check has passed, so a failed database check returns False.
            ErrorHandler("Receiving", "Check_SerialNo", ex.Message, 1, ex)
        End Try

        Return rtnValue

    End Function


    ''' <summary>
    ''' Returns True when q_CheckIsInventorySold sets its output above zero for the buy/sell number
    ''' and lot passed in; LotNo defaults to an empty string, which is sent as is.
    ''' </summary>
    Public Function Check_InventorySold(BSNo As String, Optional ByVal LotNo As String = "") As Boolean
        Dim rtnValue As Boolean = False

        Try

            ' A blank number or the "(NEW)" placeholder returns False without querying the
            ' database.
            If BSNo = "" Or BSNo = "(NEW)" Then Exit Function

            ' "0" is sent to the procedure as an empty @BuySellNo.
            If BSNo = "0" Then BSNo = ""
            '' 08/09/2016 removed Trim check, Unable to create a new lot if item was pending delete
            'call this function without LotNo if c/o has pending deletes

            cn2.Open()

            Dim ReturnID As Long
            Dim prmReturnID As SqlParameter

            ' Follows the same pattern as Check_SerialNo: an Int output parameter starts at 0, is
            ' read after ExecuteNonQuery, and any value above zero gives True.
            Using cmdCheckIsInventorySold As New SqlCommand("q_CheckIsInventorySold", cn2)
                With cmdCheckIsInventorySold
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@LotNo", LotNo)
                    .Parameters.AddWithValue("@BuySellNo", BSNo)
                    prmReturnID = New SqlParameter("@ReturnID", 0)
                    prmReturnID.SqlDbType = SqlDbType.Int
                    prmReturnID.Direction = ParameterDirection.Output
                    .Parameters.Add(prmReturnID)
                    .ExecuteNonQuery()
                    ReturnID = prmReturnID.Value
                End With
            End Using
            cn2.Close()
            rtnValue = IIf(ReturnID > 0, True, False)

        Catch ex As Exception
            ' Any failure, including cn2 already being open, is reported and the function returns
            ' False.
            ErrorHandler("Receiving", "Check_InventorySold", ex.Message, 1, ex)
        End Try

        Return rtnValue

    End Function


    ''' <summary>
    ''' Loads the record behind the selected listview item into the item-editing controls of f. The
    ''' Tag is split on tabs with GetField: fields 1 to 23 are the core item values, 25 to 35 the
    ''' roll dimensions and their units, and 42 and 43 the sheet size. Fields 24 and 36 to 41 are
    ''' not read here. inBackground suppresses the visible changes (save status, new-item controls,
    ''' list rebuild, panel switch and highlight) but still fills the controls; bFromRcvPanel only
    ''' skips rebuilding the receiving list.
    ''' </summary>
    Public Sub Item_Properties(f As frmMain, inBackground As Boolean, Optional bFromRcvPanel As Boolean = False)

        'Description: Displays Item Record For Editing
        'Called By:
        '   From Clicking On An Item In The LotNo Listview
        '   Selecting AddRcv to Create A New Item
        '   From KeyDown - CtrlUp Or CtrlDown

        Dim ItemTag As String
        Dim DetailID As Long
        Dim Lot As String, Grade As String, PlantID As String, UnitTypeID As String
        Dim InvID As String, Units As String, Spec As String
        Dim WHSE As String, quarantine As String
        Dim Qty As Decimal
        Dim WeightUOM As String, Comment As String
        Dim WtAdj As Decimal, ItemGross As Decimal
        Dim InvClass As String, LotCondition As String, Finish As String, LotColor As String, Melt As String
        Dim PlantLot As String, PONo As String, Price As String, PriceUOM As String, RollNo As String
        Dim BasisWt As Decimal, BasisWtUOM As String, Caliper As Decimal, Diameter As Decimal, DiameterUOM As String
        Dim RollWidth As Decimal, RollWidthUOM As String, CoreSize As Decimal, CoreSizeUOM As String
        Dim LinearLength As Decimal, LinearLengthUOM As String, SheetSize As String, SheetSizeUOM As String

        Try


            ' With nothing selected the method leaves before changing the cursor or any control.
            If f.lvwItems.SelectedItems.Count < 1 Then Exit Sub
            Cursor.Current = Cursors.WaitCursor


            'Fill UI With Info For This Record
            ItemTag = CType(f.lvwItems.SelectedItems(0).Tag, String)

            If Not inBackground Then
                SetSaveStatus(f, "EDIT")

                f.lblItemNew.Visible = False
                f.cmdRcvItemNew.Visible = True
            End If

            ' DetailID, Qty, WtAdj and ItemGross are converted with CType, so a non-numeric field
            ' throws and the whole load ends in the Catch; the roll dimensions below go through
            ' CnvNum instead.
            DetailID = CType(GetField(ItemTag, 1, vbTab), Integer) 'eppro or receiving id
            Lot = GetField(ItemTag, 2, vbTab) 'lot no
            Grade = GetField(ItemTag, 3, vbTab)
            PlantID = ""
            UnitTypeID = GetField(ItemTag, 4, vbTab)
            InvID = ""
            Units = GetField(ItemTag, 5, vbTab)
            Spec = GetField(ItemTag, 6, vbTab)
            WHSE = GetField(ItemTag, 7, vbTab)
            quarantine = GetField(ItemTag, 8, vbTab)
            Qty = CType(GetField(ItemTag, 9, vbTab), Decimal)
            WeightUOM = GetField(ItemTag, 10, vbTab)
            Comment = GetField(ItemTag, 11, vbTab)
            WtAdj = CType(GetField(ItemTag, 12, vbTab), Decimal)
            ItemGross = CType(GetField(ItemTag, 13, vbTab), Decimal)
            InvClass = GetField(ItemTag, 14, vbTab)
            LotCondition = GetField(ItemTag, 15, vbTab)
            Finish = GetField(ItemTag, 16, vbTab)
            LotColor = GetField(ItemTag, 17, vbTab)
            Melt = GetField(ItemTag, 18, vbTab)
            PlantLot = GetField(ItemTag, 19, vbTab)
            PONo = GetField(ItemTag, 20, vbTab) 'po no
            Price = GetField(ItemTag, 21, vbTab)
            PriceUOM = GetField(ItemTag, 22, vbTab)
            RollNo = GetField(ItemTag, 23, vbTab)
            BasisWt = CnvNum(GetField(ItemTag, 25, vbTab))
            BasisWtUOM = GetField(ItemTag, 26, vbTab)
            Caliper = CnvNum(GetField(ItemTag, 27, vbTab))
            Diameter = CnvNum(GetField(ItemTag, 28, vbTab))
            DiameterUOM = GetField(ItemTag, 29, vbTab)
            RollWidth = CnvNum(GetField(ItemTag, 30, vbTab))
            RollWidthUOM = GetField(ItemTag, 31, vbTab)
            CoreSize = CnvNum(GetField(ItemTag, 32, vbTab))
            CoreSizeUOM = GetField(ItemTag, 33, vbTab)
            LinearLength = CnvNum(GetField(ItemTag, 34, vbTab))
            LinearLengthUOM = GetField(ItemTag, 35, vbTab)
            SheetSize = GetField(ItemTag, 42, vbTab)
            SheetSizeUOM = GetField(ItemTag, 43, vbTab)


            ' An empty plant lot falls back to the header order number, and f.PONo receives the
            ' plant lot, not field 20. Field 20, the local PONo, decides whether contract grades
            ' are used and ends up in f.PPO_ID.
            If Trim(PlantLot) = "" Then PlantLot = f.txtOrderNo.Text

            f.PONo = PlantLot


            f.bGradeFromPO = False
            f.cboGrade.Items.Clear()

            ' A PO number that converts to a nonzero value switches the grade list to contract
            ' grades for f.PONo and highlights the contract button; otherwise the general grade
            ' list is loaded and the grade button is highlighted.
            If CnvStgNum(PONo) <> 0 Then
                f.bGradeFromPO = True
                f.cmdItemGrade.BackColor = Color.White
                f.cmdItemContract.BackColor = Color.Gainsboro
                Fill_ContractGrades(f.PONo, f.cboGrade)
            Else
                f.cmdItemGrade.BackColor = Color.Gainsboro
                f.cmdItemContract.BackColor = Color.White
                Fill_Grades(f.cboGrade)
            End If

            ' The receiving list is rebuilt only for a visible load that did not start from the
            ' receiving panel.
            If Not inBackground Then
                If Not bFromRcvPanel Then
                    Item_BuildRcvList(f)
                End If
            End If


            ' Clearing the selection first leaves SelectedIndex at -1 when the contract lookup
            ' finds no match, which the fallback below relies on.
            f.cboGrade.SelectedIndex = -1
            If f.bGradeFromPO Then
                f.cboGrade.SelectedIndex = Find_ComboValueField(f.cboGrade, PONo, 2)
            End If

            'If came from PO, disable UOM Type Cbo
            If CnvStgNum(PONo) <> 0 Then
                If Not String.IsNullOrEmpty(UnitTypeID) Then f.cboUnitType.Enabled = False
            End If

            ' This fallback covers both a failed contract match and a non-PO item. The grade list
            ' is rebuilt from the general grades and the grade is picked by value, so a non-PO
            ' item fills the general list a second time here.
            If f.cboGrade.SelectedIndex = -1 Then
                f.cboGrade.Items.Clear()
                f.bGradeFromPO = False
                f.cmdItemGrade.BackColor = Color.Gainsboro
                f.cmdItemContract.BackColor = Color.White
                Fill_Grades(f.cboGrade)
                f.cboGrade.SelectedValue = Grade
                f.cboUnitType.Enabled = True
            End If

            If f.cboUnitType.SelectedIndex = -1 Then
                f.cboUnitType.Enabled = True
            End If

            'If no UOM then enable Uom TYpe Drop down
            If f.cboUnitType.Text = "(na)" Then
                f.cboUnitType.Enabled = True
            End If

            f.DetailID = DetailID '                receiving id

            'If no lotno assigned yet, get lot no from database
            If Trim(Lot) = "" Then
                Lot = GetNewLotNo()
                f.lblLotNo.Text = "ITEM NO." & vbNewLine & Lot 'lot no
                f.lblLotNo.Tag = Lot
                If Lot.Trim = "" Then
                    Dim newEx As New Exception("Error retrieving Lot No during item add.")
                    Throw newEx
                End If
            Else
                f.lblLotNo.Text = "ITEM NO." & vbNewLine & Lot 'lot no
                f.lblLotNo.Tag = Lot
            End If

            ' From here on the unit type combo is enabled, whichever of the checks above ran.
            f.cboUnitType.Enabled = True
            f.txtUnits.Text = Units
            ' The global scale unit picks the precision. With 1234.5678, KG shows "1235" (no
            ' thousands separator), MT shows "1,234.568" and any other unit shows "1,234.57".
            If GSCALEWTUOM = "KG" Then
                f.txtItemGross.Text = Format(ItemGross, "##0")
                f.txtWt_Adj.Text = Format(WtAdj, "##0")
                f.txtQty.Text = Format(Qty, "##0")
            ElseIf GSCALEWTUOM = "MT" Then
                f.txtItemGross.Text = Format(ItemGross, "#,##0.000")
                f.txtWt_Adj.Text = Format(WtAdj, "#,##0.000")
                f.txtQty.Text = Format(Qty, "#,##0.000")
            Else
                f.txtItemGross.Text = Format(ItemGross, "#,##0.00")
                f.txtWt_Adj.Text = Format(WtAdj, "#,##0.00")
                f.txtQty.Text = Format(Qty, "#,##0.00")
            End If

            ' The unit type is chosen by matching UnitTypeID against field 1 of each combo value.
            f.cboUnitType.SelectedIndex = Find_ComboValueField(f.cboUnitType, UnitTypeID, 1)
            f.txtTarePer.Text = "0"
            ' Tare per unit is the weight adjustment divided by units, e.g. WtAdj 40 over Units
            ' "8" gives 5. With zero units or a zero result, the unit type's default adjustment is
            ' looked up by the ID in field 1 of the selected value.
            If Units <> 0 Then f.txtTarePer.Text = WtAdj / Units
            If CDbl(f.txtTarePer.Text) = 0 Then f.txtTarePer.Text = GetUnitTypeAdj(GetField(f.cboUnitType.SelectedValue, 1, vbTab))

            'Load User Defined Fields Controls
            If GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Plastic" Then

                f.txtWhseLoc.Text = WHSE  'This is the location from the transfer file
                f.cboInvClass.SelectedIndex = Find_ComboItem(f.cboInvClass, InvClass)
                f.cboColor.SelectedIndex = Find_ComboItem(f.cboColor, LotColor)
                f.txtComment.Text = Comment
                f.cboPlasticsMelt.SelectedIndex = Find_ComboItem(f.cboPlasticsMelt, Melt)
                f.cboLCondition.SelectedIndex = Find_ComboItem(f.cboLCondition, LotCondition)
                f.cboFinish.SelectedIndex = Find_ComboItem(f.cboFinish, Finish)

                f.cboBasisWtUOM.SelectedIndex = 0
                f.cboColorDefault.SelectedIndex = 0
                f.cboColorRoll.SelectedIndex = 0
                f.cboCoreSizeUOM.SelectedIndex = 0
                f.cboDiameterUOM.SelectedIndex = 0
                f.cboInvClassDefault.SelectedIndex = 0
                f.cboInvClassRoll.SelectedIndex = 0
                f.cboConditionDefault.SelectedIndex = 0
                f.cboConditionRoll.SelectedIndex = 0
                f.cboLinearLengthUOM.SelectedIndex = 0
                f.cboRollWidthUOM.SelectedIndex = 0
                f.cboSheetGrain.SelectedIndex = 0
                f.cboSheetSize.SelectedIndex = 0
                f.cboSheetSizeUOM.SelectedIndex = 0

                f.txtBasisWt.Text = ""
                f.txtCaliper.Text = ""
                f.txtCommentDefault.Text = ""
                f.txtCoreSize.Text = ""
                f.txtDiameter.Text = ""
                f.txtLinearLen1.Text = ""
                f.txtRollWidth.Text = ""

                f.cboFinishRoll.SelectedIndex = 0

            ElseIf GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Roll" Then

                ' Roll and Sheet both use the roll controls for class, color, condition, finish
                ' and dimensions, and both share txtComment with Plastic.
                f.txtWhseLoc.Text = WHSE  'This is the location from the transfer file
                f.cboInvClassRoll.SelectedIndex = Find_ComboItem(f.cboInvClassRoll, InvClass)
                f.cboColorRoll.SelectedIndex = Find_ComboItem(f.cboColorRoll, LotColor)
                f.txtComment.Text = Comment
                f.txtBasisWt.Text = CStr(BasisWt)
                f.cboBasisWtUOM.SelectedIndex = Find_ComboItem(f.cboBasisWtUOM, BasisWtUOM)
                f.txtCaliper.Text = CStr(Caliper)
                f.txtDiameter.Text = CStr(Diameter)
                f.cboDiameterUOM.SelectedIndex = Find_ComboItem(f.cboDiameterUOM, DiameterUOM)
                f.txtRollWidth.Text = CStr(RollWidth)
                f.cboRollWidthUOM.SelectedIndex = Find_ComboItem(f.cboRollWidthUOM, RollWidthUOM)
                f.txtCoreSize.Text = CStr(CoreSize)
                f.cboCoreSizeUOM.SelectedIndex = Find_ComboItem(f.cboCoreSizeUOM, CoreSizeUOM)
                f.txtLinearLen1.Text = CStr(LinearLength)
                f.cboLinearLengthUOM.SelectedIndex = Find_ComboItem(f.cboLinearLengthUOM, LinearLengthUOM)
                f.cboConditionRoll.SelectedIndex = Find_ComboItem(f.cboConditionRoll, LotCondition)
                f.cboFinishRoll.SelectedIndex = Find_ComboItem(f.cboFinishRoll, Finish)

                f.cboColor.SelectedIndex = 0
                f.cboColorDefault.SelectedIndex = 0
                f.cboFinish.SelectedIndex = 0
                f.cboInvClass.SelectedIndex = 0
                f.cboInvClassDefault.SelectedIndex = 0
                f.cboLCondition.SelectedIndex = 0
                f.cboConditionDefault.SelectedIndex = 0
                f.cboPlasticsMelt.SelectedIndex = 0
                f.cboSheetGrain.SelectedIndex = 0
                f.cboSheetSize.SelectedIndex = 0
                f.cboSheetSizeUOM.SelectedIndex = 0

                f.txtCommentDefault.Text = ""

            ElseIf GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Default" Then

                ' The Default layout has its own comment box and combos, so txtComment is cleared
                ' here instead of filled.
                f.txtWhseLoc.Text = WHSE  'This is the location from the transfer file
                f.cboInvClassDefault.SelectedIndex = Find_ComboItem(f.cboInvClassDefault, InvClass)
                f.cboColorDefault.SelectedIndex = Find_ComboItem(f.cboColorDefault, LotColor) '04262018 - Color not showing
                f.txtCommentDefault.Text = Comment
                f.cboConditionDefault.SelectedIndex = Find_ComboItem(f.cboLCondition, LotCondition)

                f.cboBasisWtUOM.SelectedIndex = 0
                f.cboColor.SelectedIndex = 0
                f.cboColorRoll.SelectedIndex = 0
                f.cboCoreSizeUOM.SelectedIndex = 0
                f.cboDiameterUOM.SelectedIndex = 0
                f.cboFinish.SelectedIndex = 0
                f.cboInvClass.SelectedIndex = 0
                f.cboInvClassRoll.SelectedIndex = 0
                f.cboLCondition.SelectedIndex = 0
                f.cboConditionRoll.SelectedIndex = 0
                f.cboLinearLengthUOM.SelectedIndex = 0
                f.cboPlasticsMelt.SelectedIndex = 0
                f.cboRollWidthUOM.SelectedIndex = 0
                f.cboSheetGrain.SelectedIndex = 0
                f.cboSheetSize.SelectedIndex = 0
                f.cboSheetSizeUOM.SelectedIndex = 0

                f.txtBasisWt.Text = ""
                f.txtCaliper.Text = ""
                f.txtComment.Text = ""
                f.txtCoreSize.Text = ""
                f.txtDiameter.Text = ""
                f.txtLinearLen1.Text = ""
                f.txtRollWidth.Text = ""

                f.cboFinishRoll.SelectedIndex = 0


            ElseIf GetField(f.cboUnitType.SelectedValue, 2, vbTab) = "Sheet" Then

                f.txtWhseLoc.Text = WHSE  'This is the location from the transfer file
                f.cboInvClassRoll.SelectedIndex = Find_ComboItem(f.cboInvClassRoll, InvClass)
                f.cboColorRoll.SelectedIndex = Find_ComboItem(f.cboColorRoll, LotColor)
                f.txtComment.Text = Comment
                f.txtBasisWt.Text = CStr(BasisWt)
                f.cboBasisWtUOM.SelectedIndex = Find_ComboItem(f.cboBasisWtUOM, BasisWtUOM)
                f.txtCaliper.Text = CStr(Caliper)
                f.txtDiameter.Text = CStr(Diameter)
                f.cboDiameterUOM.SelectedIndex = Find_ComboItem(f.cboDiameterUOM, DiameterUOM)
                f.txtRollWidth.Text = CStr(RollWidth)
                f.cboRollWidthUOM.SelectedIndex = Find_ComboItem(f.cboRollWidthUOM, RollWidthUOM)
                f.txtCoreSize.Text = CStr(CoreSize)
                f.cboCoreSizeUOM.SelectedIndex = Find_ComboItem(f.cboCoreSizeUOM, CoreSizeUOM)
                f.txtLinearLen1.Text = CStr(LinearLength)
                f.cboLinearLengthUOM.SelectedIndex = Find_ComboItem(f.cboLinearLengthUOM, LinearLengthUOM)
                f.cboConditionRoll.SelectedIndex = Find_ComboItem(f.cboConditionRoll, LotCondition)
                f.cboFinishRoll.SelectedIndex = Find_ComboItem(f.cboFinishRoll, Finish)
                ' Only the Sheet layout fills sheet size and its unit; every other layout resets
                ' them to index 0.
                f.cboSheetSize.SelectedIndex = Find_ComboItem(f.cboSheetSize, SheetSize)
                f.cboSheetSizeUOM.SelectedIndex = Find_ComboItem(f.cboSheetSizeUOM, SheetSizeUOM)

                f.cboColor.SelectedIndex = 0
                f.cboColorDefault.SelectedIndex = 0
                f.cboFinish.SelectedIndex = 0
                f.cboInvClass.SelectedIndex = 0
                f.cboInvClassDefault.SelectedIndex = 0
                f.cboLCondition.SelectedIndex = 0
                f.cboConditionDefault.SelectedIndex = 0
                f.cboPlasticsMelt.SelectedIndex = 0
                f.cboSheetGrain.SelectedIndex = 0

                f.txtCommentDefault.Text = ""

            Else
                ' Any other layout name, including an empty field, is loaded exactly as Default.
                f.txtWhseLoc.Text = WHSE  'This is the location from the transfer file
                f.cboInvClassDefault.SelectedIndex = Find_ComboItem(f.cboInvClassDefault, InvClass)
                f.cboColorDefault.SelectedIndex = Find_ComboItem(f.cboColorDefault, LotColor) '04262018 - Color not showing
                f.txtCommentDefault.Text = Comment
                f.cboConditionDefault.SelectedIndex = Find_ComboItem(f.cboLCondition, LotCondition)

                f.cboBasisWtUOM.SelectedIndex = 0
                f.cboColor.SelectedIndex = 0
                f.cboColorRoll.SelectedIndex = 0
                f.cboCoreSizeUOM.SelectedIndex = 0
                f.cboDiameterUOM.SelectedIndex = 0
                f.cboFinish.SelectedIndex = 0
                f.cboInvClass.SelectedIndex = 0
                f.cboInvClassRoll.SelectedIndex = 0
                f.cboLCondition.SelectedIndex = 0
                f.cboConditionRoll.SelectedIndex = 0
                f.cboLinearLengthUOM.SelectedIndex = 0
                f.cboPlasticsMelt.SelectedIndex = 0
                f.cboRollWidthUOM.SelectedIndex = 0
                f.cboSheetGrain.SelectedIndex = 0
                f.cboSheetSize.SelectedIndex = 0
                f.cboSheetSizeUOM.SelectedIndex = 0

                f.txtBasisWt.Text = ""
                f.txtCaliper.Text = ""
                f.txtComment.Text = ""
                f.txtCoreSize.Text = ""
                f.txtDiameter.Text = ""
                f.txtLinearLen1.Text = ""
                f.txtRollWidth.Text = ""

                f.cboFinishRoll.SelectedIndex = 0

            End If

            ' Values without a control of their own are kept as properties of the form.
            f.Spec = Spec
            f.txtRollNo.Text = RollNo 'RollNo
            f.WeightUOM = WeightUOM
            If Not inBackground Then
                f.PanelRcvItem.Visible = True
                f.PanelReceiving.Visible = False
                f.PanelHeader.Visible = False
            End If
            ' The form's resize handler is invoked directly, in background loads too, after panel
            ' visibility has been set.
            My.Forms.frmMain.frmMain_Resize(f, New EventArgs())
            f.PPO_ID = PONo
            ' CDbl throws on a blank or non-numeric price, which ends the load in the Catch after
            ' nearly all controls are filled.
            f.Price = CDbl(Price)
            f.PriceUOM = PriceUOM

            ' The custom list in PanelItemsRcv is matched to the listview by position. With
            ' SelectedIndex 2, the loop counts past two controls, then selects the third and
            ' scrolls it into view; every control in the panel is treated as an iListItem.
            If Not inBackground Then
                'Turn On Correct Item In Item Listview
                Dim intListIndex As Integer = f.lvwItems.SelectedIndex
                Dim intIndex = 0

                For Each itm As iListItem In f.PanelItemsRcv.Controls
                    If intIndex = intListIndex Then
                        itm.iSelected = True
                        f.PanelItemsRcv.ScrollControlIntoView(itm)
                        Exit For
                    Else
                        intIndex += 1
                    End If
                Next
            End If
            ' Cleared as the last step, after this method has filled every control.
            f.ItemChanged = False  'and reset the boolean flag (so we don't save unless something changes
            f.cboGrade.Focus()

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' Errors are reported under the Receiving module and this method's name instead of
            ' being rethrown.
            ErrorHandler("Receiving", "Item_Properties", ex.Message, 1, ex)
        End Try

    End Sub


End Module
