Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.DirectoryServices.AccountManagement

Partial Module General
    ''' <summary>
    ''' Shows the error window and first resets shared state. When ex is given, its message, plus
    ''' the full inner exception text if there is one, replaces ErrDesc, so callers may pass an
    ''' empty description. Error numbers 0 and 32755 return before anything is closed or shown.
    ''' Otherwise each of cn, cn2, cnBS and cnSys that is open is closed, so a failed call does not
    ''' leave it open for the next user of that shared connection.
    ''' </summary>
    Public Sub ErrorHandler(ByVal Modl As String, ByVal Proc As String, ByVal ErrDesc As String, Optional ByVal ErrNum As Long = -1, Optional ByVal ex As Exception = Nothing)
        ' The cursor is reset before the early exits, so even an error that is let pass leaves no
        ' wait cursor behind.
        Cursor.Current = Cursors.Default

        If ex IsNot Nothing Then
            If ex.InnerException IsNot Nothing Then
                ErrDesc = ex.Message & vbNewLine & ex.InnerException.ToString
            Else
                ErrDesc = ex.Message
            End If
        End If

        ' Number 0 means there is no error to report.
        If ErrNum = 0 Then
            Exit Sub
        End If

        If ErrNum = 32755 Then
            Exit Sub    'Let this pass
        End If

        'Close any open connections
        If Not cn Is Nothing Then
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End If
        If Not cn2 Is Nothing Then
            If cn2.State = ConnectionState.Open Then
                cn2.Close()
            End If
        End If
        If Not cnBS Is Nothing Then
            If cnBS.State = ConnectionState.Open Then
                cnBS.Close()
            End If
        End If
        If Not cnSys Is Nothing Then
            If cnSys.State = ConnectionState.Open Then
                cnSys.Close()
            End If
        End If

        Dim frmErr As New frmErrorHandler

        ' Connection strings built in GetConnectionInfo carry this default password clause. Any
        ' error text that quotes one has the clause cut out before it is shown.
        ErrDesc = Replace(ErrDesc, "Password=DEFAULT_DB_PASSWORD_PLACEHOLDER;", "")

        Dim version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        frmErr.lblVersion.Text = "Version: " & version.Major & "." & version.Minor & "." & version.Build & "." & version.Revision
        frmErr.lblModule.Text = "Module: " & Modl
        frmErr.lblProcedure.Text = "Procedure: " & Proc
        frmErr.lblErrorNumber.Text = "Error Number: " & ErrNum
        frmErr.lblDescription.Text = "Description: " & ErrDesc
        ' GHASERROR is True only while the modal window is open. ShowDialog blocks until it is
        ' dismissed, so the flag is cleared right after.
        GHASERROR = True
        frmErr.ShowDialog()
        frmErr.Close()
        GHASERROR = False
    End Sub
    ''' <summary>
    ''' Starts at most one on-screen keyboard process at a time. oskProcess tracks it, and a new
    ''' process is started only when none is tracked or the tracked one has exited. Any failure goes
    ''' to ErrorHandler.
    ''' </summary>
    Public Sub LaunchOSK()
        Try
            ' Turns on the current user's desktop-mode auto-invoke setting for the touch keyboard
            ' each time, before any process is started.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\TabletTip\1.7", "EnableDesktopModeAutoInvoke", 1)

            If oskProcess Is Nothing OrElse oskProcess.HasExited Then
                ' An exited process is still tracked, so CloseOSK runs and the reference is
                ' cleared before a new keyboard is started.
                If oskProcess IsNot Nothing AndAlso oskProcess.HasExited Then
                    'We had an open keyboard, but it got out of sync with the flag
                    CloseOSK()
                    oskProcess = Nothing
                End If

                ' Tries the touch keyboard first, then the System32 on-screen keyboard, and last
                ' the bare name, which Windows resolves through its search path.
                If System.IO.File.Exists("C:\Program Files\Common Files\microsoft shared\ink\tabtip.exe") Then
                    oskProcess = Process.Start("C:\Program Files\Common Files\microsoft shared\ink\tabtip.exe")
                ElseIf System.IO.File.Exists("C:\Windows\System32\osk.exe") Then
                    oskProcess = Process.Start("C:\Windows\System32\osk.exe")
                Else
                    Try
                        oskProcess = Process.Start("osk.exe")
                    Catch ex As Exception
                        ' If even the bare name fails, the user may switch the feature off: Yes
                        ' sets GOSK to False, and No leaves it on.
                        If MsgBox("No keyboard found. Disable on screen keyboard feature?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Keyboard") = MsgBoxResult.Yes Then
                            GOSK = False
                        End If
                    End Try
                End If
            End If
        Catch ex As Exception
            ErrorHandler("General", "LaunchOSK", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sorts the list by the clicked column and marks that column's header with its order.
    ''' m_SortingColumn is ByRef, so the caller keeps the current sort column between clicks. Each
    ''' header this routine marks gets a two-character prefix, "&gt; " for ascending and "&lt; " for
    ''' descending. The prefix is cut off again with Substring(2) when another click follows.
    ''' </summary>
    Public Sub ColumnClick(ByRef lvwItems As ListViewXP, ByRef m_SortingColumn As ColumnHeader, e As ColumnClickEventArgs)
        Try
            Dim new_sorting_column As ColumnHeader = lvwItems.Columns(e.Column)

            Dim sort_order As System.Windows.Forms.SortOrder
            ' A first click on any list has no previous column, so there is no prefix to remove.
            If m_SortingColumn Is Nothing Then
                ' New column. Sort ascending.
                sort_order = System.Windows.Forms.SortOrder.Ascending
            Else
                ' See if this is the same column.
                If new_sorting_column.Equals(m_SortingColumn) Then
                    ' Same column. Switch the sort order.
                    If m_SortingColumn.Text.StartsWith("> ") Then
                        ' A click on the column already sorted ascending flips it. For example, ">
                        ' Name" becomes "< Name" and sorts descending, and a third click sets it
                        ' back to ascending.
                        sort_order = System.Windows.Forms.SortOrder.Descending
                    Else
                        sort_order = System.Windows.Forms.SortOrder.Ascending
                    End If
                Else
                    ' New column. Sort ascending.
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If

                ' Remove the old sort indicator.
                m_SortingColumn.Text = _
                    m_SortingColumn.Text.Substring(2)
            End If

            ' Display the new sort order.
            m_SortingColumn = new_sorting_column
            ' By now the old header's prefix is gone, so the new header gets exactly one prefix
            ' even when it is the same column.
            If sort_order = System.Windows.Forms.SortOrder.Ascending Then
                m_SortingColumn.Text = "> " & m_SortingColumn.Text
            Else
                m_SortingColumn.Text = "< " & m_SortingColumn.Text
            End If

            ' Create a comparer.
            lvwItems.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

            ' Sort.
            lvwItems.Sort()
        Catch ex As Exception
            ErrorHandler("General", "ColumnClick", ex.Message, 1, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the ticket typed in the search box and opens it on the matching panel. The lookup
    ''' procedure's first row gives the ticket number, document type, warehouse and status in
    ''' columns 0 to 3. The ticket is opened only if the user may access its warehouse. Every
    ''' refusal shows a message and leaves the search text in place.
    ''' </summary>
    Public Sub WksLkup(ByVal f As frmMain)
        Try
            Dim sTicket As String
            Dim sSQL As String
            Dim TicketDistributor As String
            Dim CmdLookup As SqlCommand
            Dim DR As SqlDataReader
            Dim sDocType As String
            Dim sWarehouse As String
            Dim sLocation As String
            Dim sTicketStatus As Char
            Dim b As Boolean
            Dim I As Short

            sTicket = ""
            sDocType = ""
            sWarehouse = ""
            sLocation = ""

            ' cn is opened here and closed on every path that leaves the reader, before any
            ' message box is shown.
            cn.Open()
            sSQL = "q_eDock_WksLookup @Search, @Recycling"
            CmdLookup = New SqlCommand(sSQL, cn)
            CmdLookup.Parameters.AddWithValue("@Search", f.txtSearch.Text.Trim)
            ' The recycling mode is sent as "1" or "0", so the same procedure serves both modes.
            CmdLookup.Parameters.AddWithValue("@Recycling", IIf(GEDOCKRECYCLINGMODE, "1", "0"))
            DR = CmdLookup.ExecuteReader
            ' Only the first row is read. With no row at all, sTicket stays empty and the check
            ' below reports "not found".
            If DR.Read Then
                Try
                    ' The procedure signals a miss with a "No Results" row. A failure while
                    ' reading column 0 is treated the same way by the Catch below.
                    If (PublicFunctions.CnvText(DR(0))).Trim = "No Results" Then
                        DR.Close()
                        cn.Close()
                        DR = Nothing
                        MsgBox("Ticket not found.", MsgBoxStyle.Information, "Search")
                        Exit Sub
                    End If
                Catch ex As Exception
                    DR.Close()
                    cn.Close()
                    DR = Nothing
                    MsgBox("Ticket not found.", MsgBoxStyle.Information, "Search")
                    Exit Sub
                End Try

                sTicket = (PublicFunctions.CnvText(DR(0))).Trim
                sDocType = (PublicFunctions.CnvText(DR(1))).Trim
                sWarehouse = (PublicFunctions.CnvText(DR(2))).Trim
                ' The status is kept as one character, so "I" can be tested directly later.
                sTicketStatus = CChar((PublicFunctions.CnvText(DR(3))).Trim)

            End If

            DR.Close()
            cn.Close()
            DR = Nothing

            Try
                If sTicket = "" Or sTicket = "No Results" Then
                    MsgBox("Ticket not found.", MsgBoxStyle.Information, "Search")
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Ticket not found.", MsgBoxStyle.Information, "Search")
                Exit Sub
            End Try

            ' A shipping ticket in "I" status is refused here. A receiving ticket in "I" status is
            ' still opened, but read-only.
            If CStr(sTicketStatus) = "I" And sDocType = "SHIPPING" Then
                MsgBox("Shipping ticket must be in Work status.", MsgBoxStyle.Information, "Search")
                Exit Sub
            End If

            b = False
            I = 0
            Dim tW As String = ""
            ' Scans the warehouse combo for the ticket's warehouse and stops at the first item
            ' that grants access.
            While b = False And I < f.cboWarehouse.Items.Count
                If f.cboWarehouse.Items.Item(I).Text.Trim = sWarehouse Then
                    ' And binds tighter than Or. With groups enabled, access is granted when the
                    ' item equals GWAREHOUSEGROUP or the group is "ALL". With groups disabled,
                    ' access is granted whenever the item matches the ticket's warehouse.
                    If (f.cboWarehouse.Items.Item(I).Text.Trim = GWAREHOUSEGROUP Or GWAREHOUSEGROUP = "ALL") And GWAREHOUSEGROUPENABLED = True Or (f.cboWarehouse.Items.Item(I).Text.Trim = sWarehouse And GWAREHOUSEGROUPENABLED = False) Then
                        b = True
                        tW = f.cboWarehouse.Items.Item(I).Text.Trim
                    ElseIf GWAREHOUSEGROUPENABLED = True Then
                        ' With groups enabled but no direct match, WarehouseInGroup decides. A
                        ' False keeps the scan going.
                        b = WarehouseInGroup(f.cboWarehouse.Items.Item(I).Text.Trim)
                        tW = f.cboWarehouse.Items.Item(I).Text.Trim
                    End If
                End If
                I += 1
            End While

            If b = False Then
                MsgBox("This ticket is located in a warehouse you do not have permission to access.", MsgBoxStyle.Information, "Search")
                Exit Sub
            End If

            'Moved, set combo box index
            If tW <> GCURRENTWAREHOUSE Then
                ' Without warehouse groups, the current warehouse is not switched; the user is
                ' only told where the ticket is.
                If GWAREHOUSEGROUPENABLED = False Then
                    MsgBox(String.Format("Ticket is in warehouse {0}.", tW), MsgBoxStyle.Information, "Search")
                    Exit Sub
                Else
                    f.cboWarehouse.SelectedIndex = I - 1
                    f.lblWarehouse.Text = tW
                    f.lblWarehouse.Tag = tW
                    GCURRENTWAREHOUSE = tW
                    GWAREHOUSENM = tW
                End If
            End If

            ' The document type and the recycling mode together pick one of four panels. Each
            ' branch first offers to save unsaved work on that same panel and then loads the
            ' ticket.
            If (sDocType = "RECEIVING" And GEDOCKRECYCLINGMODE = False) Then
                If Trim(f.ID) <> "" And f.SavedReceive = False Then
                    If MsgBox("Save current receiving changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.Yes Then
                        Call Receiving.Save(f)
                    End If
                End If
                FormatTabs(f, 2)
                f.PanelLogin.Visible = False
                f.PanelSettings.Visible = False
                f.PanelReceiving.Visible = True
                f.PanelOpen.Visible = False
                f.PanelShipping.Visible = False
                Call Receiving.Properties(f, sTicket)
                If sTicketStatus = "I" Then
                    Call Receiving.SetEnabledStatus(f, False)
                Else
                    Call Receiving.SetEnabledStatus(f, True)
                End If

            ElseIf (sDocType = "SHIPPING" And GEDOCKRECYCLINGMODE = False) Then
                If (PublicFunctions.CnvText(f.ShipID) <> "" And PublicFunctions.CnvText(f.ShipID) <> "0") And f.SavedShip = False Then
                    If MsgBox("Save current shipping changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.Yes Then
                        Call Shipping.Save(f, "")
                    End If
                End If
                FormatTabs(f, 3)
                f.PanelLogin.Visible = False
                f.PanelSettings.Visible = False
                f.PanelReceiving.Visible = False
                f.PanelOpen.Visible = False
                f.PanelShipping.Visible = True

                Call Shipping.Properties(f, sTicket)

            ElseIf (sDocType = "RECEIVING" And GEDOCKRECYCLINGMODE = True) Then
                ' In recycling mode, an ID of "0" counts as no open ticket.
                If Trim(f.ID) <> "0" And f.SavedReceive = False Then
                    If MsgBox("Save current receiving changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.Yes Then
                        Call PlantReceiving.Save(f, True)
                    End If
                End If
                FormatTabs(f, 2)
                f.PanelLogin.Visible = False
                f.PanelSettings.Visible = False
                f.PanelReceiving.Visible = False
                f.PanelOpen.Visible = False
                f.PanelShipping.Visible = False
                f.PanelPlantShip.Visible = False
                f.PanelPlantRcv.Visible = True
                Call PlantReceiving.Properties(f, sTicket, True, True)

            ElseIf (sDocType = "SHIPPING" And GEDOCKRECYCLINGMODE = True) Then
                ' Here ShipID is compared as a number, so an empty or "0" value means no open
                ' ticket.
                If PublicFunctions.CnvNum(f.ShipID) <> 0 And f.SavedShip = False Then
                    If MsgBox("Save current shipping changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Checking") = MsgBoxResult.Yes Then
                        Call PlantShipping.Save(f)
                    End If
                End If
                FormatTabs(f, 3)
                f.PanelLogin.Visible = False
                f.PanelSettings.Visible = False
                f.PanelReceiving.Visible = False
                f.PanelOpen.Visible = False
                f.PanelShipping.Visible = False
                f.PanelPlantRcv.Visible = False
                f.PanelPlantShip.Visible = True

                Call PlantShipping.Properties(f, sTicket, "")

            Else
                MsgBox("Ticket not found.", MsgBoxStyle.Information, "Search")
                Exit Sub
            End If

            ' The search box is cleared only once a ticket has been opened.
            f.txtSearch.Text = ""
        Catch ex As Exception
            ErrorHandler("General", "WksLkup", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does a linear search of Grade_Array by trimmed GradeID and returns the first match's
    ''' description. It returns an empty string when no entry matches.
    ''' </summary>
    Public Function GetGradeName(ByVal GradeID As String) As String
        Dim I As Integer = 0
        Dim iRes As Integer
        Dim sName As String = ""

        iRes = UBound(Grade_Array)
        While I <= iRes
            If Trim(Grade_Array(I).GradeID) = Trim(GradeID) Then
                sName = Grade_Array(I).Description
                Exit While
            Else
                I = I + 1
            End If
        End While
        'Search Found
        GetGradeName = sName

    End Function
    ''' <summary>
    ''' Builds and tests the shared connections. It returns False only when the settings dialog is
    ''' cancelled. With DoSetup set, or with no saved server, the dialog is shown first. Any failure
    ''' to open a connection sends control back to StartOver, so the dialog repeats until the
    ''' connections open or the user cancels.
    ''' </summary>
    Public Function GetConnectionInfo(ByVal DoSetup As Boolean) As Boolean
        Dim dbInfo As frmDatabaseInfo
        Dim dbConnSys As String
        Dim dbConn As String
        ' GetSetting reads the values that SaveSetting wrote below for the "eDock" application.
        Dim dbServer As String = GetSetting("eDock", "Connection", "ServerNm", "")
        Dim dbUser As String = GetSetting("eDock", "Connection", "UserNm", "")
        Dim dbPass As String = PublicFunctions.DeCrypt(GetSetting("eDock", "Connection", "Password", ""), "ENCRYPTION_KEY_PLACEHOLDER")
        Dim dbDB As String = GetSetting("eDock", "Connection", "DatabaseNm", "")
        Dim bSuccess As Boolean = False

        ' Blank saved credentials fall back to built-in defaults.
        If dbUser = "" Then dbUser = "valnefenuser"
        If dbPass = "" Then dbPass = "DEFAULT_DB_PASSWORD_PLACEHOLDER"

        If dbServer = "" Or DoSetup = True Then
StartOver:
            dbInfo = New frmDatabaseInfo

            dbInfo.txtServerNm.Text = dbServer
            dbInfo.txtPassword.Text = dbPass
            dbInfo.txtDatabaseNm.Text = dbDB
            dbInfo.ShowDialog()
            ' The dialog reports Cancel through its Tag.
            If dbInfo.Tag = MsgBoxResult.Cancel Then
                dbInfo.Close()
                GoTo LeaveRoutine
            Else
                dbServer = Trim(dbInfo.txtServerNm.Text)
                ' The user name is always reset to the fixed one. Only server, password and
                ' database come from the dialog.
                dbUser = "valnefenuser"
                dbPass = Trim(dbInfo.txtPassword.Text)
                dbDB = Trim(dbInfo.txtDatabaseNm.Text)
                dbInfo.Close()
            End If

            SaveSetting("eDock", "Connection", "ServerNm", dbServer)
            If dbPass = "" Then dbPass = "DEFAULT_DB_PASSWORD_PLACEHOLDER"
            ' The password is saved encrypted with the same key used to decrypt it at startup, so
            ' the next run can read it back.
            SaveSetting("eDock", "Connection", "Password", PublicFunctions.EnCrypt(dbPass, "ENCRYPTION_KEY_PLACEHOLDER"))
            SaveSetting("eDock", "Connection", "DatabaseNm", dbDB)

            ' The system connection always uses the fixed catalog. Only the other connection uses
            ' the chosen database.
            dbConnSys = "Data Source=" & dbServer & ";Initial Catalog=valneFen_sys;User ID=valneFenUser;Password=" & dbPass & ";Persist Security Info=True"
            dbConn = "Data Source=" & dbServer & ";Initial Catalog=" & dbDB & ";User ID=" & dbUser & ";Password=" & dbPass & ";Persist Security Info=True"

        Else
            dbConnSys = "Data Source=" & dbServer & ";Initial Catalog=valneFen_sys;User ID=valneFenUser;Password=" & dbPass & ";Persist Security Info=True"

            dbConn = "Data Source=" & dbServer & ";Initial Catalog=" & dbDB & ";User ID=" & dbUser & ";Password=" & dbPass & ";Persist Security Info=True"
        End If


        ' Each connection that is tested is opened and closed at once. The goal is only to prove
        ' the settings work, so no connection is left open.
        Try
            cnSys = New SqlConnection(dbConnSys)
            cnSys.Open()
            cnSys.Close()

            cn = New SqlConnection(dbConn)
            cn2 = New SqlConnection(dbConn)
            ' cn2 and cn3 share cn's string, so cn's successful test covers them.
            cn3 = New SqlConnection(dbConn)
            cn.Open()
            cn.Close()

            cnBS = New SqlConnection(dbConn)
            cnBS.Open()
            cnBS.Close()

            ' cnLicense is only created, with an application name added, and is not opened here.
            cnLicense = New SqlConnection(dbConn + ";application name=eDock")
        Catch ex As Exception
            ' The dialog opens again, prefilled with the last values tried.
            GoTo StartOver
        End Try

        bSuccess = True

LeaveRoutine:
        GetConnectionInfo = bSuccess

    End Function
    ''' <summary>
    ''' Rebuilds the "Warehouse" table in DSCommonInfo from the warehouse list procedure.
    ''' </summary>
    Public Sub Setup_Warehouses()
        Dim dacWarehouse As SqlDataAdapter
        Dim sSQL As String

        Try
            ' The old table is removed first, so repeated calls replace the rows instead of adding
            ' to them.
            If DSCommonInfo.Tables("Warehouse") IsNot Nothing Then DSCommonInfo.Tables.Remove("Warehouse")

            If GWHSELOCKED Then
                sSQL = "q_eDock_GetWarehouseList " & GDEFDEPT
            Else
                sSQL = "q_eDock_GetWarehouseList"
            End If

            sSQL = "q_eDock_GetWarehouseList"

            dacWarehouse = New SqlDataAdapter(sSQL, cn)
            DSCommonInfo.Tables.Add("Warehouse")
            ' Fill opens cn if it is closed and closes it again afterwards.
            dacWarehouse.Fill(DSCommonInfo.Tables("Warehouse"))

        Catch ex As Exception
            ' The description is left empty because ErrorHandler takes the text from ex.
            ErrorHandler("General", "Setup_Warehouses", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Error numbers that ErrorHandler reports: wOutputFile is a failure to write an output file.
    ''' </summary>
    Public Enum FileHandlerMode
        wOutputFile = 75
    End Enum

    ''' <summary>
    ''' Checks the user and password against UserDef. An unknown or inactive user, or a wrong
    ''' password, is refused with a message and gives False. On success GUSERID and GUSERNM are set,
    ''' and GetUserDefaultWhse gives the user's default warehouse (GWAREHOUSENM) and Admin flag.
    ''' </summary>
    Public Function Logon(ByVal UserID As String, ByVal Password As String) As Boolean
        Logon = False
        Try
            ' The user ID and password go in as parameters, and a Nothing password is sent as "".
            Dim cmd As New SqlCommand("SELECT UserID, UserNm, Active FROM UserDef WHERE UserID = @UserID AND Password = @Password", cn)
            cmd.Parameters.AddWithValue("@UserID", Trim(UserID))
            cmd.Parameters.AddWithValue("@Password", If(Password, ""))
            ' cn is opened only if it is not already open.
            If cn.State <> ConnectionState.Open Then cn.Open()
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If Not dr.Read Then
                MsgBox("Unknown user or wrong password.", MsgBoxStyle.Exclamation, "Login")
            ElseIf CnvNum(dr.Item("Active")) = 0 Then
                MsgBox("This user is inactive.", MsgBoxStyle.Exclamation, "Login")
            Else
                GUSERID = CnvText(dr.Item("UserID"))
                GUSERNM = CnvText(dr.Item("UserNm"))
                Logon = True
            End If
            dr.Close()
            cn.Close()
            ' The default warehouse is fetched only after the reader and cn are closed.
            If Logon Then
                Dim whse As String = GetUserDefaultWhse(GUSERID)
                ' The returned text is tab-separated: field 1 is the warehouse name, and field 2
                ' is "1" for an admin.
                GWAREHOUSENM = GetField(whse, 1, vbTab)
                GADMIN = (GetField(whse, 2, vbTab) = "1")
            End If
        Catch ex As Exception
            ErrorHandler("General", "Logon", ex.Message, 1, ex)
        End Try
    End Function

    ''' <summary>
    ''' Releases what the program holds before it ends: the user's locks, the webcam of any open
    ''' photo window, the on-screen keyboard and the connections. It never throws.
    ''' </summary>
    Public Sub Shutdown()
        ' Each remaining step still runs when an earlier one fails, so one failure cannot stop the
        ' rest of the cleanup.
        On Error Resume Next
        If GLOGGEDIN Then ReleaseUserLocks()
        ' ToList takes a copy of the open photo windows before the loop, so the loop runs over
        ' that copy rather than the live forms collection.
        For Each frm As frmPictureHomevb In Application.OpenForms.OfType(Of frmPictureHomevb).ToList()
            WebcamDisconnect(frm.picItemCapture)
        Next
        CloseOSK()
        ' cnLicense is not in this list. Connections that were never created are skipped.
        For Each c As SqlConnection In {cn, cn2, cn3, cnBS, cnSys}
            If c IsNot Nothing Then c.Close()
        Next
    End Sub
End Module
