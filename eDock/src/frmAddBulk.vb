' Dialog that collects a unit count, unit type, grade and total weight for generating bulk items,
' and shows the net quantity per unit as the values are typed. Grades come either from the general
' list or from the contract named by PONo, and the Grade and Contract buttons switch between them.
' Picking a contract grade fills PPO_ID, Price and PriceUOM from tab-separated fields of the combo
' value and can lock the unit type. The caller reads Tag and the properties after the dialog
' closes.
Imports System.Data.SqlClient
Public Class frmAddBulk

    ''' <summary>
    ''' When True, a grade selection reads PPO_ID, Price and PriceUOM from the contract grade's
    ''' value; when False they are reset.
    ''' </summary>
    Public Property bGradeFromPO As Boolean
    Public Property PPO_ID As String
    Public Property Price As Double
    Public Property PriceUOM As String
    Public Property PONo As String
    Public Property NetWt As Decimal

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' Checks run in order, and the first one that fails shows its message and keeps the dialog
        ' open.
        If CnvStgNum(txtUnits.Text) <= 0 Then
            MsgBox("One or more units required in order to generate items.", MsgBoxStyle.Exclamation, "Checking")
            Return
        ElseIf cboUnitType.Text = "" Then
            MsgBox("Unit type required in order to generate items.", MsgBoxStyle.Exclamation, "Checking")
            Return
        ElseIf cboGrade.SelectedIndex < 0 Then
            MsgBox("Grade required in order to generate items.", MsgBoxStyle.Exclamation, "Checking")
            Return
        End If
        ' Tag carries the result. Closing a modal dialog leaves it undisposed, so its entered values stay
        ' available to the caller (under Mono, Hide left the main form disabled).
        Tag = MsgBoxResult.Ok
        Close()

    End Sub
    
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Cancel in Tag lets the caller tell a cancelled dialog from a confirmed one.
        Tag = MsgBoxResult.Cancel
        Close()
    End Sub

    Private Sub txtUnits_GotFocus(sender As Object, e As EventArgs) Handles txtUnits.GotFocus
        txtUnits.SelectAll()
    End Sub

    Private Sub txtUnits_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUnits.KeyPress
        e.Handled = NumberMask(e.KeyChar, True, True)
    End Sub

    Private Sub cboUnitType_SelectionChanged(sender As Object, e As EventArgs) Handles cboUnitType.SelectedIndexChanged
        ' Field 1 of the tab-separated unit type value goes to GetUnitTypeAdj, which gives the
        ' tare per unit, and the net quantity is then recomputed.
        txtTarePer.Text = GetUnitTypeAdj(GetField(cboUnitType.SelectedValue, 1, vbTab))
        CalcNet()
    End Sub

    Private Sub cmdItemGrade_Click(sender As Object, e As EventArgs) Handles cmdItemGrade.Click, cmdItemContract.Click
        Try

            ' A Gainsboro background marks the active source, so clicking the active button does
            ' nothing and the current list and selection stay.
            If TryCast(sender, Button).Text = "Grade" And cmdItemGrade.BackColor = Color.Gainsboro Then Exit Sub
            If TryCast(sender, Button).Text = "Contract" And cmdItemContract.BackColor = Color.Gainsboro Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            cboGrade.Items.Clear()

            If TryCast(sender, Button).Text = "Grade" Then
                Fill_Grades(cboGrade)
                cmdItemGrade.BackColor = Color.Gainsboro
                cmdItemContract.BackColor = Color.White
                bGradeFromPO = False
            Else
                Fill_ContractGrades(PONo, cboGrade)
                cmdItemGrade.BackColor = Color.White
                cmdItemContract.BackColor = Color.Gainsboro
                bGradeFromPO = True

                ' If the contract has no grades, the form falls back to the general list and
                ' leaves contract mode.
                If cboGrade.Items.Count = 0 Then
                    MsgBox("No grades on contract.", MsgBoxStyle.Exclamation, "Contract")
                    Fill_Grades(cboGrade)
                    cmdItemGrade.BackColor = Color.Gainsboro
                    cmdItemContract.BackColor = Color.White
                    bGradeFromPO = False
                End If
            End If

            ' Selecting the first entry makes sure a grade is chosen whenever the list has any.
            If cboGrade.Items.Count > 0 Then cboGrade.SelectedIndex = 0

            Cursor.Current = Cursors.Default
            Exit Sub

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorHandler("frmAddBulk", "cmdItemGrade_Click", ex.Message, 1, ex)

        End Try
    End Sub

    Private Sub txtUnits_KeyUp(sender As Object, e As KeyEventArgs) Handles txtUnits.KeyUp
        CalcNet()
    End Sub

    ''' <summary>
    ''' Net per unit = (total weight − tare per unit × units) / units, rounded to a whole number;
    ''' e.g. total 1000, 4 units, tare 5 gives iTare 20 and (1000 − 20) / 4 = 245.
    ''' </summary>
    Private Sub CalcNet()
        Dim iTare As Integer, iUnits As Integer

        ' A blank unit count or total weight shows 0 instead of computing.
        If String.IsNullOrWhiteSpace(txtUnits.Text) Or String.IsNullOrWhiteSpace(txtTotWt.Text) Then
            txtQty.Text = 0
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(txtTarePer.Text) Then txtTarePer.Text = 0

        iUnits = CInt(CnvStgNum(txtUnits.Text))
        ' Zero units would divide by zero, so the quantity is shown as 0.
        If iUnits = 0 Then
            txtQty.Text = "0"
            Exit Sub
        End If

        ' CInt rounds the total tare to a whole number before it is subtracted.
        iTare = CInt(CnvStgNum(txtTarePer.Text) * iUnits)
        txtQty.Text = Math.Round((CDbl(CnvStgNum(txtTotWt.Text)) - iTare) / iUnits, 0)

    End Sub

    Private Sub cboGrade_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cboGrade.SelectedIndexChanged
        Dim Reader As SqlDataReader
        Try

            Dim oComboItem As String

            cboUnitType.Enabled = True
            ' Contract values hold PPO_ID in field 2, the unit type in field 3, the price in field
            ' 4 and the price unit in field 5.
            If bGradeFromPO Then
                oComboItem = cboGrade.SelectedValue
                ' With no selected value, the contract-derived properties are reset.
                If IsNothing(oComboItem) Then
                    Price = 0
                    PriceUOM = ""
                    PPO_ID = "0"
                    Exit Sub
                End If
                PPO_ID = GetField(oComboItem, 2, vbTab)
                Price = GetField(oComboItem, 4, vbTab)
                PriceUOM = GetField(oComboItem, 5, vbTab)
                cboUnitType.SelectedIndex = Find_ComboValueField(cboUnitType, GetField(oComboItem, 3, vbTab), 1)
                ' The unit type is locked only when the contract's unit type was found in the
                ' list; otherwise the user may still choose one.
                If cboUnitType.SelectedIndex <> -1 Then
                    cboUnitType.Enabled = False
                End If
            Else
                ' General grades carry no contract price, so PPO_ID is reset to "0".
                Price = 0
                PriceUOM = ""
                PPO_ID = "0"
            End If


        Catch ex As Exception
            ErrorHandler("frmAddBulk", "cboGrade_SelectedIndexChanged", ex.Message, 1, ex)

        End Try
    End Sub

    Private Sub txtTotWt_GotFocus(sender As Object, e As EventArgs) Handles txtTotWt.GotFocus
        ' Selecting all on focus lets typing replace the old weight.
        txtTotWt.SelectAll()
    End Sub

    Private Sub txtTotWt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotWt.KeyPress
        e.Handled = NumberMask(e.KeyChar, True, True)
    End Sub

    Private Sub txtTotWt_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTotWt.KeyUp
        ' Recalculates on each key release so the quantity follows typing.
        CalcNet()
    End Sub

    Private Sub txtTotWt_ValueChanged(sender As Object, e As EventArgs) Handles txtTotWt.ValueChanged

    End Sub

    Private Sub txtTarePer_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTarePer.KeyUp
        CalcNet()
    End Sub
End Class
