' Reads the worksheet fields on frmMain and runs stored procedures through the shared connection
' cn. Each routine opens cn only if it is not already open, and closes it once its reader is done.
' Fill_Orders loads the order-number list, and FillPO then picks an entry from that list, so the
' list has to be filled first. Save creates the staged worksheet and returns its id, and Setup
' resets the controls for the next one.
Imports System.Data.SqlClient

Module Staging

  Public Function Save(f As frmMain)

    Try
      ' Without a date, location and account, Save returns Nothing and creates nothing.
      If IsDate(f.dtWksRcvDt.Value) = False Or f.cboWksLocation.Text = "" Or f.cboWksAccount.Text = "" Then
        Exit Function
      End If
      Dim pid As String, pono As String = "", rcvdt As String, cpid As String, loc As String, strt As String = "", rs As SqlDataReader
      Dim activity As String, sql As String

      rcvdt = CnvIntlDate(f.dtWksRcvDt.Text, 4, False)
      cpid = f.cboWksAccount.SelectedValue
      loc = f.cboWksLocation.Text.Trim
      strt = ""
      activity = f.cboActivity.SelectedItem.Text

      Try
        ' With no order selected, SelectedItem is Nothing and reading it throws, so the order
        ' number falls back to blank.
        pono = CnvText(f.cboOrderNo.SelectedItem.Text)
      Catch ex As Exception
        pono = ""
      End Try

      If cn.State = ConnectionState.Open = False Then cn.Open()
      sql = "eDock_CreateStagedWks @RcvDt, @CpID, @Location, @Warehouse, @Activity, @OrderNo, @UserID"
      Dim cm As New SqlCommand(sql, cn)
      ' Appending "" turns a Nothing value into an empty string, so each parameter always gets a
      ' value.
      cm.Parameters.AddWithValue("@RcvDt", rcvdt & "")
      cm.Parameters.AddWithValue("@CpID", cpid & "")
      cm.Parameters.AddWithValue("@Location", loc & "")
      cm.Parameters.AddWithValue("@Warehouse", GWAREHOUSENM & "")
      cm.Parameters.AddWithValue("@Activity", activity & "")
      cm.Parameters.AddWithValue("@OrderNo", pono & "")
      cm.Parameters.AddWithValue("@UserID", GUSERID & "")
      rs = cm.ExecuteReader
      ' Only the first column of the first row is read, as the new worksheet id.
      If rs.Read Then pid = CnvText(rs(0))
      rs.Close()
      cn.Close()

      Try
        Return pid
      Catch ex As Exception
        Return ""
      End Try

    Catch ex As Exception
      ' On any error Save reports it and returns Nothing, so callers get no id.
      ErrorHandler("Staging", "Save", ex.Message, 1, ex)
      cn.Close()
    End Try

  End Function


  ''' <summary>
  ''' Sets the date to today, clears all three selections and unlocks the fields for a new
  ''' worksheet.
  ''' </summary>
  Public Sub Setup(f As frmMain)

    'orders
    f.dtWksRcvDt.Value = Today
    f.cmdCreateWks.Text = "CREATE"
    f.cboWksAccount.SelectedIndex = -1
    f.cboWksLocation.SelectedIndex = -1
    f.cboOrderNo.SelectedIndex = -1

    f.dtWksRcvDt.Enabled = True
    f.cboWksLocation.Enabled = True
    f.cboWksAccount.Enabled = True
    f.cboOrderNo.Enabled = True
    f.cboActivity.Enabled = True

  End Sub


  Public Sub FillPO(f As frmMain)
    'function was only used for receiving (keep it that way) when auto-matching order #s occurs

    Try
      Dim pono As String
      Dim pid As String
      Dim rcvdt As String, cpid As String, str As String, Loc As String, rs As SqlDataReader

      If Not IsDate(f.dtWksRcvDt.Value) Or f.cboWksLocation.Text = "" Or f.cboWksAccount.Text = "" Then Exit Sub

      pid = ""
      pono = ""
      rcvdt = CnvIntlDate(f.dtWksRcvDt.Text, 4, False)
      cpid = f.cboWksAccount.SelectedValue
      Loc = f.cboWksLocation.Text.Trim
      str = ""

      If cn.State = ConnectionState.Open = False Then cn.Open()

      Dim cm As New SqlCommand("q_GetDispatchContract ", cn)
      cm.CommandType = CommandType.StoredProcedure
      cm.Parameters.AddWithValue("@RcvDt", rcvdt)
      cm.Parameters.AddWithValue("@CpID", cpid)
      cm.Parameters.AddWithValue("@AddressType", Loc)
      cm.Parameters.AddWithValue("@COID", str)
      ' The exact-match setting goes to the procedure as 1 or 0.
      cm.Parameters.AddWithValue("@UseExactMatch", IIf(GPEXACTPO, 1, 0))
      rs = cm.ExecuteReader
      ' Only the first returned row counts: column 0 is the id and column 1 is the order number.
      If rs.Read Then
        pid = CnvText(rs(0))
        pono = CnvText(rs(1)).ToString.Trim
      End If
      rs.Close()
      cn.Close()

      ' The list entry matching the order number is selected; with no match the selection is cleared.
      Dim idx As Integer = -1
      For i As Integer = 0 To f.cboOrderNo.Items.Count - 1
        If CStr(f.cboOrderNo.Items(i).Text).Trim = pono.Trim Then idx = i : Exit For
      Next
      f.cboOrderNo.SelectedIndex = idx

    Catch
      ' Any failure leaves no order selected.
      f.cboOrderNo.SelectedIndex = -1
      cn.Close()
    End Try

  End Sub


  Public Sub Fill_Orders(f As frmMain)

    Try
      ' The list is cleared first so that repeated calls do not add duplicates.
      f.cboOrderNo.Items.Clear()
      Dim cpid As String = f.cboWksAccount.SelectedValue
      Dim strt As String = f.cboWksLocation.Text.Trim
      Dim pRS As SqlDataReader
      Dim pfx As String = "SO"
      ' RECEIVING lists PO orders after a blank first entry, so no order can be picked. Any other
      ' activity lists SO orders with no blank entry.
      If f.cboActivity.SelectedItem.Text = "RECEIVING" Then
        pfx = "PO"
        f.cboOrderNo.Items.Add("")
      End If
      If cn.State = ConnectionState.Open = False Then cn.Open()

      Dim cm As New SqlCommand("q_eDock_GetOrderNos @CpID, @Prefix", cn)
      cm.Parameters.AddWithValue("@CpID", cpid & "")
      cm.Parameters.AddWithValue("@Prefix", pfx)
      pRS = cm.ExecuteReader
      While pRS.Read
        f.cboOrderNo.Items.Add(CnvText(pRS(0)))
      End While
      pRS.Close()
      cn.Close()

    Catch ex As Exception
      ErrorHandler("Staging", "Fill_Orders", ex.Message, 1, ex)
    End Try

  End Sub

End Module
