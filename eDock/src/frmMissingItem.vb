''' <summary>
''' Adds, edits or deletes a missing-item record for a job, keyed by serial number. The constructor
''' fills the grade and unit-type combos. When isInPJC is the string "true", it switches to edit
''' mode, shows the delete link and loads the stored values through the shared connection cn. Save
''' and delete each run one stored procedure inside a transaction, roll back and rethrow on failure,
''' and otherwise close cn and the form. The title set in the constructor later decides which
''' confirmation save shows.
''' </summary>
Public Class frmMissingItem
    Private _JobID As String
    Private _isInPJC As String

    Public Sub New(ByVal serialNo As String, ByRef isInPJC As String, ByVal JobID As String, ByVal sessionID As String)

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _JobID = JobID
        txtSerialNo.Text = serialNo

        ' Both combos must be filled before the edit branch below selects stored values in them.
        Call Fill_Grades(cboGrade)
        Call Fill_UnitTypes(cboUnitType)
        _isInPJC = isInPJC
        txtSessionID.Text = sessionID
        Me.Text = "Add Missing Item"
        lnkDelete.Visible = False

        ' The match is an exact, case-sensitive string comparison, so any other value, such as
        ' "True", leaves the form in add mode.
        If isInPJC = "true" Then
            Me.Text = "Edit Item"
            lnkDelete.Visible = True
            Dim sql As String = "q_eDock_GetMissingItem @SerialNo, @JobID"
            Dim cmd As New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@SerialNo", If(serialNo, ""))
            cmd.Parameters.AddWithValue("@JobID", If(JobID, ""))
            If cn.State <> ConnectionState.Open Then cn.Open()
            Dim drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
            If drd.Read() Then
                ' Columns are read by position (grade, unit type, units, weight, attributes,
                ' session, location), so the procedure's column order must match.
                Dim _gradeID As String = drd(0).ToString.Trim
                Dim _unitTypeCPID As String = drd(1).ToString.Trim
                txtUnits.Text = drd(2).ToString.Trim
                txtWeight.Text = drd(3).ToString.Trim
                txtAttributes.Text = drd(4).ToString.Trim
                ' In edit mode the stored session ID replaces the one passed to the constructor.
                txtSessionID.Text = drd(5).ToString.Trim
                txtLocation.Text = drd(6).ToString.Trim

                ' Unit type is located by field 1 of each combo value, while grade is selected
                ' directly by its value.
                cboUnitType.SelectedIndex = Find_ComboValueField(cboUnitType, _unitTypeCPID, 1)
                cboGrade.SelectedValue = _gradeID

            End If
        End If
        ' Runs in both modes, so cn is left closed whether or not it was opened here.
        cn.Close()

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Grade is required because its SelectedValue and SelectedItem text are both sent as
        ' parameters.
        If cboGrade.SelectedIndex = -1 Then
            MsgBox("Select a Grade.", MsgBoxStyle.Information, "Info")
            Exit Sub
        End If

        ' The flag tells the Catch block whether a rollback is due, and it is cleared right after
        ' Commit.
        Dim inTransaction As Boolean = False
        If cn.State <> ConnectionState.Open Then cn.Open()
        inTransaction = True
        Dim tx As SqlClient.SqlTransaction = cn.BeginTransaction()
        Cursor.Current = Cursors.WaitCursor
        Try

        Using com As New SqlClient.SqlCommand("q_eDock_SaveMissingItem", cn, tx)
            With com
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@SerialNo", txtSerialNo.Text)
                .Parameters.AddWithValue("@GradeId", cboGrade.SelectedValue) 'gradeID
                .Parameters.AddWithValue("@InvDesc", cboGrade.SelectedItem.Text)
                ' Sends field 1 of the tab-separated unit-type value, the same field matched when
                ' the form loads.
                .Parameters.AddWithValue("@UnitType", GetField(CStr(cboUnitType.SelectedValue), 1, vbTab))

                .Parameters.AddWithValue("@Units", CnvStgNum(txtUnits.Text))
                .Parameters.AddWithValue("@UserID", GUSERID)
                .Parameters.AddWithValue("@WarehouseCPID", GetWarehouseCPID(GWAREHOUSENM))
                .Parameters.AddWithValue("@JobID", _JobID)
                .Parameters.AddWithValue("@SessionID", txtSessionID.Text)
                .Parameters.AddWithValue("@Weight", CnvStgNum(txtWeight.Text))
                ' The units text is sent as both @Units and @Quantity.
                .Parameters.AddWithValue("@Quantity", CnvStgNum(txtUnits.Text))
                .Parameters.AddWithValue("@Attributes", txtAttributes.Text)
                .Parameters.AddWithValue("@Location", txtLocation.Text)

                .ExecuteNonQuery()
            End With
        End Using
        tx.Commit()
        inTransaction = False
        Catch
            Try
                ' On failure, cn is closed and the cursor reset even if the rollback throws, then
                ' the original error is rethrown and the success message is skipped.
                If inTransaction Then tx.Rollback()
            Finally
                cn.Close()
                Cursor.Current = Cursors.Default
            End Try
            Throw
        End Try
        ' The title is still "Add Missing Item" only when the constructor did not enter edit mode.
        If Me.Text = "Add Missing Item" Then
            MsgBox("Missing item created.", MsgBoxStyle.Information, "Info")
        Else
            MsgBox("Changes saved.", MsgBoxStyle.Information, "Info")
        End If

        cn.Close()
        Me.Close()
    End Sub

    Private Sub lnkDelete_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDelete.LinkClicked
        ' Choosing No cancels, and only Yes goes on to delete.
        If MsgBox(String.Format("Are you sure you want to delete item {0}?", txtSerialNo.Text), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim inTransaction As Boolean = False
        If cn.State <> ConnectionState.Open Then cn.Open()
        inTransaction = True
        Dim tx As SqlClient.SqlTransaction = cn.BeginTransaction()
        Cursor.Current = Cursors.WaitCursor
        Try

        ' The delete is keyed only by serial number, with no job ID sent.
        Using com As New SqlClient.SqlCommand("q_eDock_DeleteMissingItem", cn, tx)
            With com
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@SerialNo", txtSerialNo.Text)

                .ExecuteNonQuery()
            End With
        End Using
        tx.Commit()
        inTransaction = False
        Catch
            Try
                If inTransaction Then tx.Rollback()
            Finally
                cn.Close()
                Cursor.Current = Cursors.Default
            End Try
            Throw
        End Try

        cn.Close()
        Me.Close()
    End Sub
End Class
