' Fills the dock screens' pickers (contract grades, sales orders, weighed status, currencies,
' equipment, converting types) and builds a grid of grade buttons whose click handler pushes the
' chosen grade's PO pricing into the main form. The database routines open the shared connection
' cn, run a stored procedure, read rows through a SqlDataReader into RadListDataItems, then close
' cn. Errors go to ErrorHandler rather than back to the caller. btn_Click reads fields 2 to 5 of a
' tab-separated button Tag as PO ID, unit type, price and price unit, the same order those values
' take in the list values built by Fill_ContractGrades.
Imports eDock.TableAdapters
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.Reflection

Partial Module General
    ' ***** PO Details Fill Routines
    Public Function Fill_ContractGrades(ByVal PONumber As String, ByVal cboGrades As tlDropDown) As Boolean
        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand
        Dim strGradeName As String
        Dim strGradeID As String
        Dim PONumberOnly As String
        Dim strUnitType As String
        Dim strPrice As String
        Dim strPriceUOM As String
        Dim strSpecs As String

        Dim strCondition As String
        Dim strFinish As String
        Dim strColor As String
        Dim strSheetGrain As String
        Dim lstItem As RadListDataItem

        ' Returns True at once when the dropdown already has items, so repeat calls neither reload
        ' nor duplicate entries; a blank PO number returns False.
        Fill_ContractGrades = False
        If cboGrades.Items.Count > 0 Then
            Fill_ContractGrades = True
            Exit Function
        End If

        Try
            If Trim(PONumber) = "" Then
                Exit Function
            End If
            cn.Open()
            cmd = New SqlCommand("EXEC q_eDock_GetContractGrades @PONumber, ''", cn)
            cmd.Parameters.AddWithValue("@PONumber", PONumber)
            rdr = cmd.ExecuteReader
            Do While rdr.Read

                strGradeName = CnvText(rdr("Description")).Trim
                strGradeID = CnvText(rdr("GradeID")).Trim
                PONumberOnly = CnvText(rdr("PODesc")).Trim
                ' PONumber is ByVal and is overwritten on each row with the PO_ID column, so the
                ' packed value carries the PO_ID while the display text uses the PODesc column.
                PONumber = CnvText(rdr("PO_ID")).Trim
                strUnitType = CnvText(rdr("UnitType")).Trim
                strPrice = CnvText(rdr("Price")).Trim
                strPriceUOM = CnvText(rdr("PriceUOM")).Trim
                strCondition = CnvText(rdr("Condition")).Trim
                strFinish = CnvText(rdr("Finish")).Trim
                strColor = CnvText(rdr("Color")).Trim
                strSheetGrain = CnvText(rdr("SheetGrain")).Trim
                strSpecs = CnvText(rdr("Specifications")).Trim

                ' The display text is the grade name, PO description and unit name, then
                ' condition, finish, color and grain joined by commas after a single " | ", then
                ' the specs. With PO "PO1", unit "Bale", no condition, finish "Matte" and color
                ' "Red", it gives "Grade | PO1 | Bale | Matte,Red".
                lstItem = New RadListDataItem(IIf(Trim(PONumberOnly) <> "", strGradeName & " | " & PONumberOnly, strGradeName) & _
                                   IIf(Trim(CnvUnitName(strUnitType)) <> "", " | ", "") & CnvUnitName(strUnitType) & _
                                   IIf(Trim(strCondition) <> "", " | " & strCondition, "") & _
                                   IIf(Trim(strFinish) <> "", IIf(Trim(strCondition) <> "", "," + strFinish, " | " + strFinish), "") & _
                                   IIf(Trim(strColor) <> "", IIf(Trim(strCondition) <> "" Or Trim(strFinish) <> "", "," & strColor, " | " & strColor), "") & _
                                    IIf(Trim(strSheetGrain) <> "", IIf(Trim(strCondition) <> "" Or Trim(strFinish) <> "" Or Trim(strColor) <> "", "," & strSheetGrain, " | " & strSheetGrain), "") & _
                                   IIf(Trim(strSpecs) <> "", " | " & strSpecs, ""))
                ' The value packs six tab-separated fields in this order: grade ID, PO ID, unit
                ' type code, price, price unit, PO description. Readers split it by position, so
                ' reordering breaks them.
                lstItem.Value = strGradeID & vbTab & PONumber & vbTab & strUnitType & vbTab & strPrice & vbTab & strPriceUOM & vbTab & PONumberOnly
                cboGrades.Items.Add(lstItem)

                ' The result becomes True as soon as at least one row has been added.
                Fill_ContractGrades = True
            Loop
            cn.Close()
        Catch ex As Exception
            ErrorHandler("General", "Fill_ContractGrades", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    Public Function Fill_InventoryLkupSOs(ByVal CustNm As String, ByVal cboSOs As tlDropDown)
        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand
        Dim ShortSOID As String
        Dim SODate As Date

        Try
            ' A null or blank customer name leaves the existing list untouched; otherwise the list
            ' is cleared and rebuilt.
            If Not CustNm Is Nothing Then
                If Trim(CustNm) <> "" Then
                    cboSOs.Items.Clear()
                    cn.Open()

                    cmd = New SqlCommand("EXEC q_eDock_GetInventorySOs @CustNm", cn)
                    cmd.Parameters.AddWithValue("@CustNm", CustNm)
                    rdr = cmd.ExecuteReader

                    ' (ANY) is added before the results, so it sits at index 0 even when the
                    ' procedure returns no rows.
                    Dim lstItem As New RadListDataItem("(ANY)")
                    lstItem.Value = ""
                    cboSOs.Items.Add(lstItem)

                    Do While rdr.Read

                        ' Columns are read by position: the first is the short SO ID and the
                        ' second is the date. The text shows "ID - short date", and the value is
                        ' the ID alone.
                        ShortSOID = CnvText(rdr(0)).Trim
                        SODate = CnvDate(rdr(1), "d")

                        lstItem = New RadListDataItem(ShortSOID & " - " & SODate.ToShortDateString)
                        lstItem.Value = ShortSOID
                        cboSOs.Items.Add(lstItem)
                    Loop
                    cn.Close()
                End If
            End If
        Catch ex As Exception
            ErrorHandler("General", "Fill_InventoryLkupSOs", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The parameter is late-bound as Object, so any control exposing Items works; the list is
    ''' replaced with the two fixed statuses.
    ''' </summary>
    Public Sub Fill_WeighedStatus(ByVal c As Object)
        Try
            c.Items.Clear()
            c.Items.Add("NEW")
            c.Items.Add("COMPLETED")
        Catch ex As Exception
            ErrorHandler("General", "Fill_WeighedStatus", Err.Description, Err.Number, Nothing)
        End Try
    End Sub

    Public Sub Fill_Currencies(ByVal c As Object)
        Dim i As Integer

        Try
            ' Appends every entry of Currencies without clearing the list first, then selects the
            ' system currency.
            For i = 0 To UBound(Currencies)
                c.Items.Add(Currencies(i))
            Next
            c.SelectedIndex = Find_ComboItem(c, SYSCURRENCY)
        Catch ex As Exception
            ErrorHandler("General", "Fill_Currencies", Err.Description, Err.Number)
        End Try
    End Sub

    Public Function Find_InactiveConvertingType(ByVal c As UltraComboEditor, ByVal ConvertingType As String) As Boolean
        On Error GoTo EH
        Dim aItem As ValueListItem
        Dim aRec As Converting_Type
        Dim x As Integer

        ' When the type is not among the combo's items, it is looked up in ConvertingType_Array
        ' and inserted at the top and selected; only that path returns True.
        Find_InactiveConvertingType = False
        ConvertingType = Trim(ConvertingType)
        If ConvertingType <> "" Then
            x = Find_ComboField(c, ConvertingType, 1)
            If x = -1 Then
                For Each aRec In ConvertingType_Array
                    If aRec.TypeName = ConvertingType Then
                        ' The data value packs the type name, COID, trade type and warehouse ID
                        ' separated by tabs; the display text is the type name.
                        aItem = New ValueListItem(aRec.TypeName & vbTab & aRec.COID & vbTab & aRec.TradeType & vbTab & aRec.WarehouseID, aRec.TypeName)

                        c.Items.Insert(0, aItem)
                        c.SelectedIndex = 0

                        Find_InactiveConvertingType = True
                        Exit For
                    End If
                Next
            Else
                c.SelectedIndex = x
            End If
        End If
        ' The combo is disabled only when an inactive item was inserted. A blank input, a match
        ' already in the list, or no array hit all leave it enabled.
        c.Enabled = Not Find_InactiveConvertingType

        Exit Function
' The error path restores the default cursor and reports the error; the return value stays
' whatever was set before the failure.
EH:
        Cursor.Current = Cursors.Default
        ErrorHandler("LocalFunctions", "Find_InactiveConvertingType", Err.Description, Err.Number)
    End Function

    Public Sub Fill_Equipment(ByVal c As Object)
        Dim i As Integer
        Try
            c.Items.Clear()

            i = 0

            ' A row count of -1 means there is no equipment to list, so the list stays cleared.
            If Equipment_RowCount <> -1 Then
                For i = 0 To UBound(Equipment)
                    c.Items.Add(Equipment(i))
                Next
            End If

        Catch ex As Exception
            ErrorHandler("General", "Fill_Equipment", Err.Description, Err.Number)
        End Try

    End Sub

    ''' <summary>
    ''' Tiles are spaced 92 px across and 81 px down, with btnWide tiles per row. With btnWide 8,
    ''' the eighth tile makes i Mod 8 = 0, which moves the ninth tile to (0, 81).
    ''' </summary>
    Public Sub CreateGradeTileArray(Optional ByVal btnWide As Integer = 8)

        Dim xPos As Integer = 0
        Dim yPos As Integer = 0
        Dim i As Integer = 0
        Dim myTable As New DataTable
        myTable = Fill_GradeDataTable()

        ' The array is reset to one slot; if the table has no rows, it keeps that single empty
        ' element.
        ReDim GradeButtonArray(0)

        Try
            For Each drChild As DataRow In myTable.Rows
                i += 1

                Dim btnGrade As New tButton
                With btnGrade
                    .Name = "cmd" & i
                    .Text = drChild("GradeName")
                    .Tag = drChild("GradeID")
                    ' Every tile shares btn_Click. Positions are set here, but the buttons are not
                    ' added to any container.
                    AddHandler .Click, AddressOf btn_Click
                    .Left = xPos
                    xPos = xPos + 92
                    .Top = yPos
                End With

                ' The array grows by one per row, so tile i lands at index i - 1.
                ReDim Preserve GradeButtonArray(i - 1)
                GradeButtonArray(i - 1) = btnGrade

                If (i Mod btnWide) = 0 Then
                    yPos = yPos + 81
                    xPos = 0
                End If

            Next drChild
        Catch ex As Exception
            ErrorHandler("General", "CreateGradeTileArray", ex.Message, 1, ex)
        End Try

    End Sub

    Public Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myButton As Button = sender
        Dim myCtl As Button
        Dim fMain As frmMain
        Dim Output As String
        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand

        ' Resets every sibling in the parent to the unselected look before highlighting the
        ' clicked button in black.
        For Each myCtl In myButton.Parent.Controls
            myCtl.BackColor = Color.Gainsboro
            myCtl.ForeColor = Color.Black
            myCtl.FlatAppearance.BorderSize = 1
        Next

        myButton.BackColor = Color.Black
        myButton.ForeColor = Color.White
        myButton.FlatAppearance.BorderSize = 0

        fMain = myButton.FindForm
        Try
            fMain.cboUnitType.Enabled = True
            ' In PO mode, the Tag's tab-separated fields 2 to 5 supply the PO ID, unit type, price
            ' and price unit.
            If fMain.bGradeFromPO Then
                Output = myButton.Tag
                fMain.PPO_ID = GetField(Output, 2, vbTab)
                fMain.Price = GetField(Output, 4, vbTab)
                fMain.PriceUOM = GetField(Output, 5, vbTab)
                fMain.cboUnitType.SelectedIndex = Find_ComboField(fMain.cboUnitType, GetField(Output, 3, vbTab), 2)
                ' Unit type is locked only when the PO's unit was found in the combo; with no
                ' match it stays editable.
                If fMain.cboUnitType.SelectedIndex <> -1 Then
                    fMain.cboUnitType.Enabled = False
                End If

                cn.Open()
                cmd = New SqlCommand("EXEC q_eDock_GetPODetail @PO_ID", cn)
                cmd.Parameters.AddWithValue("@PO_ID", fMain.PPO_ID)
                rdr = cmd.ExecuteReader
                If rdr.Read Then
                    ' For plastic POs, columns 20, 21, 30 and 15 feed condition, finish, color and
                    ' melt by position, so changing the procedure's column order breaks this.
                    If CnvText(rdr(0)).Trim = "Plastic" Then
                        fMain.cboLCondition.SelectedIndex = Find_ComboField(fMain.cboLCondition, CnvText(rdr(20)).Trim, 1)
                        fMain.cboFinish.SelectedIndex = Find_ComboField(fMain.cboFinish, CnvText(rdr(21)).Trim, 1)
                        fMain.cboColor.SelectedIndex = Find_ComboField(fMain.cboColor, CnvText(rdr(30)).Trim, 1)
                        fMain.cboPlasticsMelt.SelectedIndex = Find_ComboField(fMain.cboPlasticsMelt, CnvText(rdr(15)).Trim, 1)
                    End If
                End If
                rdr.Close()
                cn.Close()
                rdr = Nothing
            Else
                ' Without a PO grade, price and price unit are cleared and the PO ID is reset to
                ' "0".
                fMain.Price = 0
                fMain.PriceUOM = ""
                fMain.PPO_ID = "0"
            End If
            ' Marks the form as changed in both branches.
            fMain.ItemChanged = True
        Catch ex As Exception
            ErrorHandler("General", "btn_Click", ex.Message, 1, ex)
        End Try
    End Sub

End Module
