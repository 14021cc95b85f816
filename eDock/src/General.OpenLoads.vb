' Fills the main form's open-loads list from a stored procedure, and builds a spec text string
' from the form's unit fields. Fill_OpenLoads turns the form's status flags, date choice,
' load-type flags and order label into query values. It then reads rows through the shared
' connection and adds them to the list in one batch. FillSpec builds a comma-separated spec from
' roll or plastic fields and keeps any free text found after the last comma of the previous spec.
' Both read module-level globals for warehouse and mode settings.
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Enumerations

Partial Module General

#Region "Public Subs"
    ''' <summary>
    ''' Rebuilds the list each call. Its columns, query flags and row layout all depend on
    ''' GEDOCKRECYCLINGMODE.
    ''' </summary>
    Public Sub Fill_OpenLoads(ByVal f As frmMain)
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim drvArray() As ListViewDataItem
        Dim drv As ListViewDataItem
        Dim varFromDate As String
        Dim varToDate As String
        Dim QueryBegin As String = "Z"
        Dim MyWarehouse As String

        ' When warehouse groups are enabled and a default group is saved in the registry, that
        ' group replaces the current warehouse before the query runs.
        If GetSetting("eDock", "Settings", "DefaultGroupWarehouse", "") IsNot Nothing = True And
            GetSetting("eDock", "Settings", "DefaultGroupWarehouse", "") <> "" And GWAREHOUSEGROUPENABLED = True Then
            GWAREHOUSENM = GetSetting("eDock", "Settings", "DefaultGroupWarehouse", "")
            f.lblWarehouse.Text = GWAREHOUSENM
            GCURRENTWAREHOUSE = GWAREHOUSENM
        End If

        ' Status words are added to the fixed "Z" start in a set order. For example, Completed and
        ' Open ticked in normal mode give "ZCompletedOpen".
        If f.OpenSearchStatusCompleted = True Then
            QueryBegin += "Completed"
        End If

        If f.OpenSearchStatusOpen = True Then
            QueryBegin += "Open"
        End If

        Try
            If GEDOCKRECYCLINGMODE = True Then
                f.lvwOpen.Columns(0).HeaderText = "Ticket No"
                f.lvwOpen.Columns(5).HeaderText = "Truck No"
                f.lvwOpen.Columns(4).Width = 190

                ' The column count check means the extra column is added only on the first call in
                ' recycling mode, not again on each refresh.
                If f.lvwOpen.Columns.Count = 6 Then
                    Dim col As New ListViewDetailColumn("Equip No2", "Equip No")
                    col.Width = 130
                    f.lvwOpen.Columns.Add(col)
                End If

                If f.OpenSearchStatusGraded = True Then
                    QueryBegin += "Graded"
                End If
            Else
                If f.OpenSearchStatusScaled = True Then
                    QueryBegin += "Scaled"
                End If

                If f.OpenSearchStatusStarted = True Then
                    QueryBegin += "Started"
                End If

                f.lvwOpen.Columns(4).Width = 250
            End If

            ' Items are cleared before the query, so an error later leaves the list empty instead
            ' of stale.
            f.lvwOpen.Items.Clear()

            If f.OpenSearchDate = "TODAY" Then
                ' The dates are stored as strings through implicit conversion, so their text
                ' follows the current culture.
                varFromDate = CDate(Now.Date)
                varToDate = CDate(Now.Date)
            ElseIf f.OpenSearchDate = "THISWEEK" Then
                ' DayOfWeek counts Sunday as 0, so on a Wednesday this subtracts 3 to reach
                ' Sunday, and the range ends on the following Saturday.
                varFromDate = CDate(Now.Date).AddDays(0 - CDate(Now.Date).DayOfWeek)
                varToDate = (CDate(varFromDate).AddDays(6))
            ElseIf f.OpenSearchDate = "30DAYS" Then
                varFromDate = CDate((DateAdd(DateInterval.Day, -30, CDate(Now.Date))))
                ' The range ends at tomorrow, so loads dated today still fall inside it.
                varToDate = (CDate(DateAdd(DateInterval.Day, 1, CDate(Now.Date))))
            Else
                ' Any other date choice sends empty strings.
                varFromDate = ""
                varToDate = ""
            End If

            Dim sType As String
            ' Both types send an empty string and neither sends "None".
            If f.OpenSearchTypeReceiving = True And f.OpenSearchTypeShipping = True Then
                sType = ""
            ElseIf f.OpenSearchTypeReceiving = True Then
                sType = "Receiving"
            ElseIf f.OpenSearchTypeShipping = True Then
                sType = "Shipping"
            Else
                sType = "None"
            End If

            Dim varOrderNo As String
            varOrderNo = f.lblOrderNo.Text
            ' The first four characters of the order label are dropped. Labels of four characters
            ' or fewer are passed unchanged.
            If varOrderNo.Count > 4 Then
                varOrderNo = varOrderNo.Remove(0, 4)
            End If
            ' The two mode flags are written into the command text as literal 1 or 0, while the
            ' other values go in as parameters.
            MyWarehouse = "q_eDock_GetLoads @QueryBegin,@FromDate,@ToDate,@Type,@Warehouse," & IIf(GEDOCKRECYCLINGMODE, "1", "0") & "," & IIf(GDIRECTINV, "1", "0") & ", @OrderNo"

            'Open SQL Connection
            cmd = New SqlCommand(MyWarehouse, cn)
            cmd.Parameters.AddWithValue("@QueryBegin", QueryBegin)
            cmd.Parameters.AddWithValue("@FromDate", varFromDate)
            cmd.Parameters.AddWithValue("@ToDate", varToDate)
            cmd.Parameters.AddWithValue("@Type", sType)
            cmd.Parameters.AddWithValue("@Warehouse", Trim(GWAREHOUSENM))
            cmd.Parameters.AddWithValue("@OrderNo", If(varOrderNo, ""))

            ' cn is the shared module connection. It is opened here and closed once the reader is
            ' done.
            cn.Open()
            rd = cmd.ExecuteReader()

            Dim i As Integer = 0

            ' The array starts with one empty slot and grows by one for each row read, with i
            ' counting the rows.
            ReDim Preserve drvArray(i)

            While rd.Read()
                drv = New ListViewDataItem
                ' Subitem order must match the column order. Both modes add eight values: normal
                ' mode puts FromCity before SiteName, and recycling mode puts Juris after it.
                drv.SubItems.Add(rd(0).ToString.Trim)                         'LoadNo
                drv.SubItems.Add(rd(10).ToString.Trim)                      'LoadDesc
                drv.SubItems.Add(rd(8).ToString.Trim)                       'OrderType
                drv.SubItems.Add(rd(1))                                     'CreateDate

                ' Rows whose column 2 reads "(Route)" show "Route" in place of the ship-from
                ' company.
                drv.SubItems.Add(IIf(rd(2).ToString.Trim = "(Route)", "Route", rd(3).ToString.Trim))    'ShipFromCo


                If GEDOCKRECYCLINGMODE = False Then
                    drv.SubItems.Add(rd(4).ToString.Trim)                           'FromCity
                End If

                drv.SubItems.Add(rd(5).ToString.Trim)                           'SiteName
                If GEDOCKRECYCLINGMODE = True Then
                    drv.SubItems.Add(rd(9).ToString.Trim)                       'Juris
                End If
                drv.SubItems.Add(rd(11).ToString.Trim)                          'Comment
                ' The tag joins the load number and column 7 with a tab, so later code can split
                ' the two.
                drv.Tag = rd(0).ToString.Trim + vbTab + rd(7).ToString.Trim     ' Ordertype

                ' Only an exact "RECEIVING" gets image 0; every other value gets image 1.
                If rd(7).ToString.Trim = "RECEIVING" Then
                    drv.ImageIndex = 0
                Else
                    drv.ImageIndex = 1
                End If


                ReDim Preserve drvArray(i)
                drvArray(i) = drv

                i = i + 1
            End While

            rd.Close()
            cn.Close()

            ' With no rows the array still holds its single Nothing slot, so AddRange is skipped.
            If i > 0 Then f.lvwOpen.Items.AddRange(drvArray)
        Catch ex As ComponentModel.Win32Exception
            ' Win32 errors are reported as a possible lost connection; any other error passes its
            ' own message.
            ErrorHandler("General", "Fill_OpenLoads", "There may not be an internet connection.", 1, ex)
        Catch ex As Exception
            ErrorHandler("General", "Fill_OpenLoads", ex.Message, 1, ex)
        End Try
    End Sub

    ' Purpose   : Fill the spec details field for either roll or sheets
    '             depending on the unit property.
    Public Function FillSpec(ByVal OldSpec As String, ByVal UnitProperty As String, ByVal bFormatDisplay As Boolean, ByVal f As frmMain) As String

        ' Builds the spec in two steps: first the new fields from the form, then a tail kept from
        ' OldSpec.
        Dim NewSpec As String
        Dim B As String
        Dim varBW As String
        Dim Delim As String = ","
        Dim bSpecFound As Boolean
        Dim iPos As Integer
        Dim iPosNewline As Integer
        Dim dOldSpecLen As Long
        Dim dSpecOffset As Integer
        Dim I As Integer
        Dim tmp1 As String

        If UnitProperty = "Roll" Then
            ' Each numeric field above zero adds "label value unit, ". For example, basis weight
            ' 30 with GSM gives "Subs 30gsm, ", and any other unit uses "BW ".
            If CnvStgNum(f.txtBasisWt.Text) > 0 Then NewSpec = NewSpec & IIf(f.cboBasisWtUOM.Text = "GSM", "Subs ", "BW ") & f.txtBasisWt.Text & LCase(f.cboBasisWtUOM.Text) & Delim & " "
            If CnvStgNum(f.txtRollWidth.Text) > 0 Then NewSpec = NewSpec & "RW " & f.txtRollWidth.Text & LCase(f.cboRollWidthUOM.Text) & Delim & " "
            If CnvStgNum(f.txtDiameter.Text) > 0 Then NewSpec = NewSpec & "DIA " & f.txtDiameter.Text & LCase(f.cboDiameterUOM.Text) & Delim & " "
            ' Length is written as value, a dash, the unit and a period, for example "LEN 500-ft.,
            ' ".
            If CnvStgNum(f.txtLinearLen1.Text) > 0 Then NewSpec = NewSpec & "LEN " & f.txtLinearLen1.Text & "-" & LCase(f.cboLinearLengthUOM.Text) & "." & Delim & " "
            If CnvStgNum(f.txtCoreSize.Text) > 0 Then NewSpec = NewSpec & "Core " & f.txtCoreSize.Text & LCase(f.cboCoreSizeUOM.Text) & Delim & " "
            If CnvStgNum(f.txtCaliper.Text) > 0 Then NewSpec = NewSpec & "CAL " & f.txtCaliper.Text & Delim & " "
            If Trim(f.cboColorRoll.Text) <> "" Then NewSpec = NewSpec & Trim(f.cboColorRoll.Text) & Delim & " "
            ' "(none)" in the class box counts as no choice.
            If Trim(f.cboInvClassRoll.Text) <> "" And Trim(f.cboInvClassRoll.Text) <> "(none)" Then NewSpec = NewSpec & f.cboInvClassRoll.Text & Delim & " "

        End If


        If UnitProperty = "Plastic" Then
            If Trim(f.cboLCondition.Text) <> "" Then NewSpec = NewSpec & Trim(f.cboLCondition.Text) & Delim & " "
            If Trim(f.cboFinish.Text) <> "" And Trim(f.cboFinish.Text) <> "(none)" Then NewSpec = NewSpec & f.cboFinish.Text & Delim & " "
            If Trim(f.cboColor.Text) <> "" Then NewSpec = NewSpec & Trim(f.cboColor.Text) & Delim & " "
            If Trim(f.cboPlasticsMelt.Text) <> "" Then NewSpec = NewSpec & Trim(f.cboPlasticsMelt.Text) & Delim & " "
        End If

        ' Finish is added for every other unit except Lumber, and except Plastic, which already
        ' added it above.
        If Trim(f.cboFinish.Text) <> "" And Trim(f.cboFinish.Text) <> "(none)" And UnitProperty <> "Lumber" And UnitProperty <> "Plastic" Then NewSpec = NewSpec & f.cboFinish.Text & Delim & " "

        ' Cuts the trailing ", ", so "RW 40in, DIA 50in, " becomes "RW 40in, DIA 50in".
        If Trim(NewSpec) <> "" Then NewSpec = Trim(Mid(NewSpec, 1, Len(NewSpec) - 2))
        If Trim(NewSpec) <> "" Then NewSpec = Trim(NewSpec)

        dOldSpecLen = Len(OldSpec)
        dSpecOffset = 0

        If Len(OldSpec) > 0 Then
            'First let's find where the existing specs stop...
            For I = Len(OldSpec) To 1 Step -1
                B = Mid(OldSpec, I, 1)
                If B = Delim Then
                    Exit For
                End If
                dSpecOffset = dSpecOffset + 1
            Next I

            'Remove \n or \r from end of OldSpec
            OldSpec = Trim(OldSpec)
            ' Trim only removes spaces, so trailing CR and LF characters are stripped here one at
            ' a time. The loop always leaves at least one character.
            If Len(OldSpec) > 0 Then
                While Len(OldSpec) > 1
                    tmp1 = Asc(Mid(OldSpec, Len(OldSpec), 1))
                    If tmp1 = 10 Or tmp1 = 13 Then
                        OldSpec = Mid(OldSpec, 1, Len(OldSpec) - 1)
                    Else
                        Exit While
                    End If
                End While
            End If

            'Change Basis Wt to Basis-Wt
            If InStr(OldSpec, "Basis Wt") Then OldSpec = Replace(OldSpec, "Basis Wt", "Basis-Wt")

            'Change CORE SZ. to CORESZ.
            If InStr(OldSpec, "CORE SZ.") Then OldSpec = Replace(OldSpec, "CORE SZ.", "CORESZ.")

            'Look for extra spec info until end of OldSpec
            If UnitProperty <> "Lumber" Then 'Rolls, steel sheets

                ' The tail starts after the last delimiter of OldSpec as it stands after the trim
                ' and replacements above.
                varBW = Trim(Mid(OldSpec, InStrRev(OldSpec, Delim) + 1))
                ' A tail holding a known spec label, or the current color, finish or melt text, is
                ' treated as generated spec. Anything else is treated as free text.
                If varBW <> "" Then
                    bSpecFound = True

                    'Custom or special spec info may be entered as line feeds or manual logic here (v7.035)...
                    If InStr(varBW, "BW ") Then
                    ElseIf InStr(varBW, "BasisWt ") Then
                    ElseIf InStr(varBW, "Subs ") Then
                    ElseIf InStr(varBW, "LEN ") Then
                    ElseIf InStr(varBW, "RW ") Then
                    ElseIf InStr(varBW, "DIA ") Then
                    ElseIf InStr(varBW, " Core") Then
                    ElseIf InStr(varBW, "Core ") Then
                    ElseIf InStr(varBW, "CAL ") Then
                    ElseIf InStr(varBW, "SZ ") Then
                    ElseIf InStr(varBW, " SHEETS") Then
                    ElseIf InStr(varBW, "PO# ") Then
                    ElseIf InStr(varBW, "SealNo. ") Then
                    ElseIf InStr(varBW, "M-WT ") Then
                    ElseIf Trim(f.cboColor.Text) <> "" AndAlso InStr(varBW, Trim(f.cboColor.Text)) Then
                    ElseIf Trim(f.cboFinish.Text) <> "" AndAlso InStr(varBW, Trim(f.cboFinish.Text)) Then
                    ElseIf Trim(f.cboPlasticsMelt.Text) <> "" AndAlso InStr(varBW, Trim(f.cboPlasticsMelt.Text)) Then
                    ElseIf InStr(varBW, " MT") Then
                    ElseIf InStr(varBW, " Dry") Then
                    ElseIf InStr(varBW, " Moisture") Then
                    Else
                        ' No label matched, so the tail is kept as free text.
                        bSpecFound = False
                    End If
                End If

                ' Drops the first character and then the first word. For a tail of "DIA 50in" &
                ' vbCrLf & "Extra", "IA 50in…" becomes "50in…", and the LF then leaves only
                ' "Extra".
                If bSpecFound = True Then
                    varBW = Trim(Mid(varBW, 2))
                    iPos = InStr(varBW, " ")
                    If iPos Then
                        varBW = Trim(Mid(varBW, iPos + 1))
                    Else
                        varBW = ""
                    End If
                    iPosNewline = InStr(varBW, vbLf)
                    If iPosNewline Then
                        varBW = Trim(Mid(varBW, iPosNewline + 1))
                    End If
                    ' With no line break, one more word is dropped, so a plain "DIA 50in" ends up
                    ' empty and nothing carries over.
                    If iPosNewline = 0 Then
                        iPos = InStr(varBW, " ")
                        If iPos Then
                            varBW = Trim(Mid(varBW, iPos + 1))
                        Else
                            varBW = ""
                        End If
                    End If
                Else
                    ' Free text is kept whole, on its own line when new spec text comes before it.
                    If Trim(NewSpec) <> "" And varBW <> "" Then
                        varBW = vbNewLine & varBW
                    End If

                End If

                ' iPosNewline is set only in the matched branch, so free text is joined with a
                ' space before its leading line break. A tail of just "%" is dropped.
                If varBW <> "" And varBW <> "%" Then NewSpec = NewSpec & IIf(iPosNewline > 0, vbNewLine, " "c) & varBW
            End If
        End If

        ' Tildes become spaces in the final text.
        If InStr(1, NewSpec, "~") > 0 Then NewSpec = Replace(NewSpec, "~", " ")
        ' Display mode replaces line breaks with "||" so the spec fits on one line.
        If bFormatDisplay = True Then NewSpec = Replace(NewSpec, vbNewLine, "||")

        FillSpec = NewSpec
    End Function

#End Region

End Module
