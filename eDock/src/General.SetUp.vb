' Prepares the main form at startup while a status panel hosted inside the login panel shows
' progress. It reads regional formats, per-user registry settings and the system options and
' currency returned by a stored procedure. The security group is then applied to decide which
' buttons are enabled, and the shipping list columns, scales, printers and webcam are set up.
' Every query opens and closes the one shared connection `cn` in turn. Any exception skips the
' remaining steps and goes to `ErrorHandler`.
Imports System.Data.SqlClient, System.Threading, System.Drawing.Printing
Imports AForge.Video.DirectShow

Partial Module General

#Region "Form Setup"

    ''' <summary>
    ''' Runs once with the main form. It fills module-level globals that later code reads, and it
    ''' sets `GDONELOADING` only as its very last step, so other code can test that flag to see
    ''' whether startup finished without an error.
    ''' </summary>
    Public Sub SetUp(ByVal f As frmMain)
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strsql As String    'SQL String Holder

        ' The status form is shown inside `PanelLoginFields` rather than as a separate window, so
        ' `TopLevel` must be False before it is added to a control collection; WinForms rejects
        ' top-level forms as child controls.
        Dim m As New frmStatus

        '====Set up the form================================================================================================  
        Cursor.Current = Cursors.WaitCursor

        'Add the Status form
        m.TopLevel = False
        f.PanelLoginFields.Controls.Add(m)
        ' The form is found again by the key "frmStatus", so this only works while the status
        ' form's `Name` stays "frmStatus".
        f.PanelLoginFields.Controls("frmStatus").BringToFront()
        f.PanelLoginFields.Controls("frmStatus").Dock = DockStyle.Fill

        'Open the status form
        m.Show()
        m.lblStatus.Text = "Retrieving database settings...."
        ' The UI thread stays busy until setup ends, so nothing repaints on its own; each status
        ' text change is followed by an explicit `Refresh` to make it visible.
        m.Refresh()
        Cursor.Current = Cursors.WaitCursor

        Try

            'Check Short Date Format
            GetSysDateFormat()
            ' This compares the first position of "d" with the first "m" and the first "M"; a
            ' missing letter gives -1. For "M/d/yyyy": d=2, m=-1, M=0, so 2<-1 and 2<0 are both
            ' false and startup continues. For "dd/MM/yyyy": d=0, M=3, so 0<3 is true, the message
            ' is shown and `End` stops the whole program at once, without running the Catch.
            If GSHORTDATEFORMAT.IndexOf("d") < GSHORTDATEFORMAT.IndexOf("m") Or GSHORTDATEFORMAT.IndexOf("d") < GSHORTDATEFORMAT.IndexOf("M") Then
                MessageBox.Show("System short date format must have the month before the date." & vbCrLf & "Please navigate to Control Panel|Regional and Language Options to reset the short date format.", "Checking", MessageBoxButtons.OK)
                End    'Terminates the program
            End If

            'Set the time format
            GTIMEFORMAT = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern

            'Get the Decimal and Thousand separators
            Dim oKey As Microsoft.Win32.RegistryKey
            ' The key is opened read-only. If it is missing (Mono has none), the current culture's
            ' separators are used.
            oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("CONTROL PANEL\INTERNATIONAL", False)
            If Not oKey Is Nothing Then
                ' `GetValue` returns Objects, so the separators are converted implicitly to the
                ' string globals. A missing value under an existing key is not replaced by the
                ' culture's separator.
                GDECIMALFORMAT = oKey.GetValue("sDecimal")
                GTHOUSANDSEP = oKey.GetValue("sThousand")
                oKey.Close()
            Else
                GDECIMALFORMAT = Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
                GTHOUSANDSEP = Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator
            End If

            'Set form resolution
            If SystemInformation.PrimaryMonitorSize.Width < 1280 Then
                ' Any primary monitor narrower than 1280 pixels counts as small; for example a
                ' 1024-wide screen sets the flag and `AdjustToResolution` rearranges the form
                ' before the other controls are filled.
                GSMALLRESOLUTION = True 'Resolution 1024x768
                AdjustToResolution(f)
            Else
                GSMALLRESOLUTION = False 'Resolution over 1024 x 768+
            End If


            'Get the community users NT username
            NTUSERNAME = NTDomainUserName()

            'Default Warehouse Group
            GDEFAULTGROUPWAREHOUSE = GetSetting("eDock", "Settings", "DefaultGroupWarehouse", "")

            'Get the displayserial flag
            GUSEROLLNORECEIVING = GetSetting("eDock", "Settings", "DisplaySerial", CStr(False))
            ' `GetSetting` returns strings such as "True" or "False", and these convert implicitly
            ' to Boolean here; `CStr(False)` is the default when nothing is stored for this user.
            f.chkDisplaySerial.Checked = GUSEROLLNORECEIVING

            'Get departments
            Dim gDEPT As String
            gDEPT = GetUserDefaultDept()
            ' `GetUserDefaultDept` returns tab-separated fields: field 1 is the default department
            ' and field 2 is the lock flag, which the security group may overwrite further down.
            GDEFDEPT = GetField(gDEPT, 1, vbTab)
            GLOCKDEFDEPT = GetField(gDEPT, 2, vbTab)

            'Reset the warehouse flag if exists
            GWHSELOCKED = False

            'Enable receipt number flag
            GUSEINVRECEIPTNO = False
            'Invoice Receipt Prefix
            GINVRECEIPTPREFIX = ""

            'Get system options
            strsql = "q_GetSystemOptions"   'SQL String
            ' `GWHSELOCKED`, `GUSEINVRECEIPTNO` and `GINVRECEIPTPREFIX` were reset just above, so
            ' they keep those defaults when the procedure returns no row for them. Other globals
            ' keep whatever value they already had when their option is missing.
            cmd = New SqlCommand(strsql, cn) 'Create a new instance of the SQL Stored Procedure
            cn.Open()                       'Open connection to the database
            dr = cmd.ExecuteReader
            Dim SC As String
            Dim SV As String
            ' Each row of the first result set is a name/value pair. Names not listed below are
            ' ignored. Boolean options are True only for the exact text "1", so "0", "" or "Y" all
            ' give False.
            While dr.Read = True
                SC = Trim(CnvText(dr(0)))
                SV = Trim(CnvText(dr(1)))
                Select Case SC
                    Case "DisablePlantInv"
                        GDISABLEPLANTINV = CnvText(SV)
                    Case "DoNotMatchWt" 'Change Weight on Receiving
                        GDONOTMATCHWT = CnvText(SV)
                    Case "UseExactMatchPORcvTicket" 'Use Exact Match from PO Rcv Ticket
                        GPEXACTPO = CnvText(SV)
                    Case "InvForceWtDecimal"    'Use 5 Decimal places for Ground Weight items
                        GROUNDWEIGHT5DEC = IIf(SV = "1", True, False)
                    Case "UseInvReceiptNo"  'Enable receipt number
                        GUSEINVRECEIPTNO = IIf(SV = "1", True, False)
                    Case "InvReceiptPrefix" 'Invoice Receipt Prefix
                        GINVRECEIPTPREFIX = CnvText(SV)
                    Case "InvoiceWeight"
                        GCNVTON = SV
                    Case "LimitTrucksByWarehouse"
                        GLIMITTRUCKS = IIf(SV = "1", True, False)
                    Case "OrderPrefix"  'Order Prefix
                        GORDERPREFIX = SV
                    Case "ScaleWtUOM"  'Scale Weight UOM
                        ' A blank scale unit falls back to "LBS"; this value is also the default
                        ' for the per-user scale unit selected near the end.
                        GSCALEWTUOM = IIf(Trim(SV) = "", "LBS", Trim(SV))
                    Case "AlternateCSMPricing" 'Pricing Algorithim
                        GALTCSMPRICING = IIf(SV = "1", True, False)
                    Case "OrdersByDept" 'Orders Grouped by Department
                        GORDERBYDEPT = IIf(SV = "1", True, False)
                    Case "eDockRecycMode"   'Recycling Mode
                        ' When `GSETRECYCLINGONSTART` is already set, the current recycling mode
                        ' is kept and the database value is ignored. Otherwise "1" turns bulk
                        ' recycling mode on.
                        GEDOCKRECYCLINGMODE = IIf(GSETRECYCLINGONSTART, GEDOCKRECYCLINGMODE, IIf(SV = "1", True, False))
                    Case "EDockPessimisticLocking"  'Pessimistic Locking
                        GPESSLOCKING = IIf(SV = "1", True, False)
                    Case "RestrictBookNoOnShipForm"
                        GRESTRICTBOOKNO = IIf(SV = "1", True, False)
                    Case "WhseLocked"  'Lock warehouse on for shipping ticket
                        GWHSELOCKED = IIf(SV = "1", True, False)
                End Select
            End While

            'Recycling Mode
            f.cboRecyclingMode.cb.Items.Clear()
            f.cboRecyclingMode.cb.Items.Add("PLASTICS/PAPER STOCK (SERIAL)")
            f.cboRecyclingMode.cb.Items.Add("RECYCLING PLANT (BULK)")
            ' A non-empty per-user registry value replaces whatever the system options set, so a
            ' workstation can override the database recycling mode.
            If GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "") <> "" Then GEDOCKRECYCLINGMODE = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "")
            If GSETRECYCLINGONSTART = True Then
                f.chkRecyclingMode.Checked = True
            Else
                f.chkRecyclingMode.Checked = False
            End If
            If GEDOCKRECYCLINGMODE = True Then
                ' Index 1 is "RECYCLING PLANT (BULK)" and index 0 is "PLASTICS/PAPER STOCK
                ' (SERIAL)", which follows the order the two items were added above.
                f.cboRecyclingMode.SelectedIndex = 1
            Else
                f.cboRecyclingMode.SelectedIndex = 0
            End If

            'Get system currency
            dr.NextResult()
            If dr.Read() = True Then
                SYSCURRENCY = dr(0)
                GDOCLOSING = CnvBit(dr(1))
            Else
                SYSCURRENCY = ""
            End If
            ' A missing row or an empty currency both end up as "USD".
            If SYSCURRENCY = "" Then SYSCURRENCY = "USD"

            'Close the connection
            dr = Nothing
            ' The connection must be closed here because the later queries call `cn.Open()` again,
            ' and opening a `SqlConnection` that is already open throws.
            cn.Close()

            'Get security group
            If GADMIN = False Then
                ' `gDEPT` is reused: it now holds the tab-separated security group fields instead
                ' of the department. Administrators get an empty string, which sends them to the
                ' unrestricted branches below.
                gDEPT = GetUserDefaultSecurityGroup()
            Else
                gDEPT = ""
            End If

            'Configure form depending the security group
            If gDEPT <> "" And GEDOCKRECYCLINGMODE = True Then
                'Configure the form with on the recycling mode
                'Restrict the use of Receiving
                If GetField(gDEPT, 1, vbTab).ToString = "1" Then
                    ' Field 1 decides whether the department combo is locked. It overrides the
                    ' lock flag read from the default department above.
                    f.cboPRDept.Enabled = False
                    GLOCKDEFDEPT = True
                Else
                    f.cboPRDept.Enabled = True
                    GLOCKDEFDEPT = False
                End If

                ' In recycling mode, field 3 controls both the plant receiving buttons and the
                ' Receiving button, so the two checks below always agree.
                If GetField(gDEPT, 3, vbTab).ToString = "1" Then
                    f.cmdPRAdd.Enabled = True
                    f.cmdPRClear.Enabled = True
                    f.cmdPRBalance.Enabled = True
                    f.cmdPRItemDelete.Enabled = True
                Else
                    f.cmdPRAdd.Enabled = False
                    f.cmdPRClear.Enabled = False
                    f.cmdPRBalance.Enabled = False
                    f.cmdPRItemDelete.Enabled = False
                End If

                If GetField(gDEPT, 3, vbTab).ToString = "1" Then
                    f.cmdReceiving.Enabled = True
                    GCANUSERECEIVING = True
                Else
                    f.cmdReceiving.Enabled = False
                    GCANUSERECEIVING = False
                End If

                If GetField(gDEPT, 4, vbTab).ToString = "1" Then
                    f.cmdShipping.Enabled = True
                    GCANUSESHIPPING = True
                Else
                    f.cmdShipping.Enabled = False
                    GCANUSESHIPPING = False
                End If

                ' When field 5 cannot be read, the catch locks the warehouse rather than leaving
                ' it open.
                Try
                    If GetField(gDEPT, 5, vbTab).ToString = "1" Then
                        GWHSELOCKED = True
                    Else
                        GWHSELOCKED = False
                    End If
                Catch ex As Exception
                    GWHSELOCKED = True   'Fix for latest upgrade of security groups
                End Try
            ElseIf gDEPT <> "" And GEDOCKRECYCLINGMODE = False Then
                'Configure the form with on the recycling mode
                'Restrict the use of Receiving
                Try
                    ' Outside recycling mode each field is read in its own Try. A failed read
                    ' locks the department and the warehouse, but enables Receiving and Shipping.
                    If GetField(gDEPT, 1, vbTab).ToString = "1" Then
                        GLOCKDEFDEPT = True
                    Else
                        GLOCKDEFDEPT = False
                    End If
                Catch ex As Exception
                    GLOCKDEFDEPT = True   'Fix for latest upgrade of security groups
                End Try

                Try
                    If GetField(gDEPT, 3, vbTab).ToString = "1" Then
                        f.cmdReceiving.Enabled = True
                        GCANUSERECEIVING = True
                    Else
                        f.cmdReceiving.Enabled = False
                        GCANUSERECEIVING = False
                    End If
                Catch ex As Exception
                    f.cmdReceiving.Enabled = True   'Fix for latest upgrade of security groups
                    GCANUSERECEIVING = True
                End Try

                Try
                    If GetField(gDEPT, 4, vbTab).ToString = "1" Then
                        f.cmdShipping.Enabled = True
                        GCANUSESHIPPING = True
                    Else
                        f.cmdShipping.Enabled = False
                        GCANUSESHIPPING = False
                    End If
                Catch ex As Exception
                    f.cmdShipping.Enabled = True  'Fix for latest upgrade of security groups
                    GCANUSESHIPPING = True
                End Try

                Try
                    If GetField(gDEPT, 5, vbTab).ToString = "1" Then
                        GWHSELOCKED = True
                    Else
                        GWHSELOCKED = False
                    End If
                Catch ex As Exception
                    GWHSELOCKED = True   'Fix for latest upgrade of security groups
                End Try
            End If

            ' With no security group (including every administrator) both Receiving and Shipping
            ' are allowed. In recycling mode the plant receiving buttons and the department combo
            ' are also enabled.
            If gDEPT = "" And GEDOCKRECYCLINGMODE = False Then
                'Configure the form with no security and no recycling
                'Enable the use of Receiving
                GCANUSERECEIVING = True
                f.cmdShipping.Enabled = True
                f.cmdReceiving.Enabled = True
                GCANUSESHIPPING = True
                GLOCKDEFDEPT = False
            ElseIf gDEPT = "" And GEDOCKRECYCLINGMODE = True Then
                'Configure the form with no security and with recycling
                f.cboPRDept.Enabled = True
                GLOCKDEFDEPT = False
                GCANUSERECEIVING = True
                GCANUSESHIPPING = True
                f.cmdPRAdd.Enabled = True
                f.cmdPRClear.Enabled = True
                f.cmdPRBalance.Enabled = True
                f.cmdPRItemDelete.Enabled = True
                f.cmdReceiving.Enabled = True
                f.cmdShipping.Enabled = True
            End If


            'Refresh arrays
            Refresh_Arrays(f)

            'Get number of label copies to print *************************************************************************
            GLABELCOPIES = GetSetting("eDock", "Settings", "LabelCopies", 1)
            ' `GetSetting` returns a string even though its default is the number 1, and it is
            ' assigned straight to the text box.
            f.txtLabelCopies.Text = GLABELCOPIES

            'Get auto apply rcv weight
            GAUTOAPPLYRCVWEIGHT = GetSetting("eDock", "Settings", "AutoApplyRcvWt", CStr(False))
            f.chkAutoApplyRcvWt.Checked = GAUTOAPPLYRCVWEIGHT

            'Get server name and password
            f.txtConnServer.Text = GetSetting("eDock", "Connection", "ServerNm", "")
            f.txtConnDB.Text = GetSetting("eDock", "Connection", "DatabaseNm", "")
            ' The stored password is decrypted with a fixed key. When it decrypts to one fixed
            ' literal, the password box is left empty; otherwise the decrypted text is shown.
            If DeCrypt(GetSetting("eDock", "Connection", "Password", ""), "ENCRYPTION_KEY_PLACEHOLDER") = "hello" Then
                f.txtConnPassword.Text = ""
            Else
                f.txtConnPassword.Text = DeCrypt(GetSetting("eDock", "Connection", "Password", ""), "ENCRYPTION_KEY_PLACEHOLDER")
            End If
            ' The form's connection properties copy the text boxes after they are filled, so both
            ' hold the same server, database and password.
            f.ServerName = f.txtConnServer.Text
            f.DatabaseName = f.txtConnDB.Text
            f.DBPassword = f.txtConnPassword.Text

            'Get Load/Save options
            GCREATEWKSTAB = GetSetting("eDock", "Settings", "CreateWks", CStr(False))
            f.chkCreateWks.Checked = GCREATEWKSTAB
            GCHECKTAB = GetSetting("eDock", "Settings", "CheckTab", CStr(False))
            f.chkCheckTab.Checked = GCHECKTAB

            'Disable Open/Save
            If GRESTRICTBOOKNO Then
                ' When the system option restricts booking numbers, the booking field and its
                ' label are disabled.
                f.txtPSBooking.Enabled = False
                f.Label153.Enabled = False
            End If

            'Get flag to indicate search item#
            GSEARCHITEMNO = GetSetting("eDock", "Settings", "SearchItemNo", CStr(True))
            f.chkSearchItemNo.Checked = GSEARCHITEMNO

            'Setup shipping columns
            f.lvwShipItems.Columns.Clear()

            'Item
            f.lvwShipItems.Items.Clear()
            Dim column As Telerik.WinControls.UI.ListViewDetailColumn

            ' The first column is either the item number (80 wide) or the serial number (110
            ' wide). The labels that head the list move right by that 30-pixel difference, for
            ' example 107 becomes 137 and 790 becomes 820.
            If GSEARCHITEMNO = True Then
                column = New Telerik.WinControls.UI.ListViewDetailColumn("Item No")
                column.Width = 80
                f.lvwShipItems.Columns.Add(column)
                f.Label21.Text = "Item No"
                f.Label26.Left = 107
                f.Label44.Left = 273
                f.Label45.Left = 413
                f.Label65.Left = 470
                f.Label71.Left = 562
                f.lblShippingNetWt.Left = 646
                f.Label195.Left = 790
            Else
                column = New Telerik.WinControls.UI.ListViewDetailColumn("Serial No")
                column.Width = 110
                f.lvwShipItems.Columns.Add(column)
                f.Label21.Text = "Serial No"
                f.Label26.Left = 137
                f.Label44.Left = 303
                f.Label45.Left = 443
                f.Label65.Left = 500
                f.Label71.Left = 592
                f.lblShippingNetWt.Left = 676
                f.Label195.Left = 820
            End If
            column = New Telerik.WinControls.UI.ListViewDetailColumn("Product")
            column.Width = 170
            f.lvwShipItems.Columns.Add(column)

            column = New Telerik.WinControls.UI.ListViewDetailColumn("Packaging")
            column.Width = 140
            f.lvwShipItems.Columns.Add(column)

            column = New Telerik.WinControls.UI.ListViewDetailColumn("Units")
            column.Width = 55
            f.lvwShipItems.Columns.Add(column)

            column = New Telerik.WinControls.UI.ListViewDetailColumn("WH-Loc")
            column.Width = 90
            f.lvwShipItems.Columns.Add(column)

            column = New Telerik.WinControls.UI.ListViewDetailColumn("WH-Bin")
            column.Width = 90
            f.lvwShipItems.Columns.Add(column)

            column = New Telerik.WinControls.UI.ListViewDetailColumn("Net Weight")
            column.Width = 135
            f.lvwShipItems.Columns.Add(column)

            ' The Comments column is 30 narrower in serial mode, so the total stays the same:
            ' 80+330 = 110+300 = 410.
            If GSEARCHITEMNO = True Then
                column = New Telerik.WinControls.UI.ListViewDetailColumn("Comments")
                column.Width = 330
                f.lvwShipItems.Columns.Add(column)
            Else
                column = New Telerik.WinControls.UI.ListViewDetailColumn("Comments")
                column.Width = 300
                f.lvwShipItems.Columns.Add(column)
            End If
            ' Headers are hidden, so the form's own labels, positioned above, act as the column
            ' titles.
            f.lvwShipItems.ShowColumnHeaders = False

            'Get scale weight
            m.lblStatus.Text = "Launching eDock..."
            m.Refresh()
            ' `Scale_Fill` and `ScaleUOM_Fill` fill the truck scale and unit combos; the per-user
            ' selections are applied to them further down.
            Scale_Fill(f)

            'Get scale weight UOM
            ScaleUOM_Fill(f)

            'Check if the documents database exists
            GUSEIMAGEDATABASE = False
            ' `sys.databases` lists the databases on the server. A row for the documents database
            ' means it exists, and only then is image storage turned on.
            strsql = "SELECT 1 FROM sys.databases WHERE name = 'valnefen_documents'"   'SQL String
            cmd = New SqlCommand(strsql, cn) 'Create a new instance of the SQL Stored Procedure
            cn.Open()                       'Open connection to the database
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                GUSEIMAGEDATABASE = True
            End If
            cn.Close()                      'Close the connection
            dr = Nothing                    'Close the Data Reader

            'Get warehouses
            Setup_Warehouses()
            InitForm(f)

            'Get printers
            m.lblStatus.Text = "Checking Printers..."
            m.Refresh()
            f.cboSTPrinterList.cb.Items.Clear()
            f.cboRPrinterList.cb.Items.Clear()
            f.cboReportPrinterList.cb.Items.Clear()
            f.cboPrintFormat.cb.Items.Clear()
            f.cboLabelFormat.cb.Items.Clear()
            f.cboPrintFormat.cb.Items.Add("Letter")
            f.cboPrintFormat.cb.Items.Add("Receipt")
            f.cboLabelFormat.cb.Items.Add("Inbound Label")
            f.cboLabelFormat.cb.Items.Add("Alt. Label")

            ' The stored index picks 0 for "Letter" or 1 for "Receipt", and the global keeps the
            ' chosen text rather than the index.
            f.cboPrintFormat.SelectedIndex = GetSetting("eDock", "Settings", "PrintFormat", 0)
            GPRINTFORMAT = f.cboPrintFormat.SelectedItem.ToString

            f.cboLabelFormat.SelectedIndex = GetSetting("eDock", "Settings", "LabelFormat", 0)
            GLABELFORMAT = f.cboLabelFormat.SelectedItem.ToString

            If PrinterSettings.InstalledPrinters.Count > 0 Then

                ' The same installed printers fill all three combos, so a saved index refers to
                ' the same printer position in each of them.
                For Each strPrinter As String In PrinterSettings.InstalledPrinters
                    f.cboSTPrinterList.cb.Items.Add(strPrinter)
                    f.cboRPrinterList.cb.Items.Add(strPrinter)
                    f.cboReportPrinterList.cb.Items.Add(strPrinter)
                Next

            Else
                ' With no printers, each combo gets a single placeholder item, which the checks
                ' below treat as "no printer".
                f.cboSTPrinterList.cb.Items.Add("No printers found")
                f.cboRPrinterList.cb.Items.Add("No printers found")
                f.cboReportPrinterList.cb.Items.Add("No printers found")
            End If

            ' A stored -1 is reset to 0. The numeric and the string comparisons cover both ways
            ' the value may compare, so a later read returns a usable index.
            If GetSetting("eDock", "Settings", "STPrinter", 0) = -1 Then
                SaveSetting("eDock", "Settings", "STPrinter", 0)
            End If
            If GetSetting("eDock", "Settings", "STPrinter", 0) = "-1" Then
                SaveSetting("eDock", "Settings", "STPrinter", "0")
            End If
            Try
                ' If applying the stored index raises an exception, for example because fewer
                ' printers are installed now, the first entry is selected instead.
                f.cboSTPrinterList.SelectedIndex = GetSetting("eDock", "Settings", "STPrinter", 0)
            Catch ex As Exception
                f.cboSTPrinterList.SelectedIndex = 0
            End Try

            If GetSetting("eDock", "Settings", "RPrinter", 0) = -1 Then
                SaveSetting("eDock", "Settings", "RPrinter", 0)
            End If
            If GetSetting("eDock", "Settings", "RPrinter", 0) = "-1" Then
                SaveSetting("eDock", "Settings", "RPrinter", "0")
            End If
            If GetSetting("eDock", "Settings", "ReportPrinter", 0) = "-1" Then
                SaveSetting("eDock", "Settings", "ReportPrinter", "0")
            End If
            Try
                f.cboReportPrinterList.SelectedIndex = GetSetting("eDock", "Settings", "ReportPrinter", 0)
            Catch ex As Exception
                f.cboReportPrinterList.SelectedIndex = 0
            End Try
            Try
                f.cboRPrinterList.SelectedIndex = GetSetting("eDock", "Settings", "RPrinter", 0)
            Catch ex As Exception
                f.cboRPrinterList.SelectedIndex = 0
            End Try

            f.cboSTPrinterList.Enabled = False
            ' Each combo stays disabled and its global printer name stays unset while the
            ' placeholder is selected; a real printer name enables it.
            If f.cboSTPrinterList.cb.SelectedItem.ToString() <> "No printers found" Then
                f.cboSTPrinterList.Enabled = True
                GSTPRINTER = f.cboSTPrinterList.SelectedItem.ToString
            End If

            f.cboRPrinterList.SelectedIndex = GetSetting("eDock", "Settings", "RPrinter", 0)
            f.cboReportPrinterList.SelectedIndex = GetSetting("eDock", "Settings", "ReportPrinter", 0)
            f.cboRPrinterList.Enabled = False
            If f.cboRPrinterList.cb.SelectedItem.ToString() <> "No printers found" Then
                f.cboRPrinterList.Enabled = True
                GRPRINTER = f.cboRPrinterList.SelectedItem.ToString
            End If

            f.cboReportPrinterList.Enabled = False
            If f.cboReportPrinterList.cb.SelectedItem.ToString() <> "No printers found" Then
                f.cboReportPrinterList.Enabled = True
                GREPORTPRINTER = f.cboReportPrinterList.SelectedItem.ToString
            End If

            'Get Webcam
            m.lblStatus.Text = "Checking Webcam..."
            m.Refresh()
            GWEBCAM = GetSetting("eDock", "Settings", "Webcam", CStr(False))
            ' AForge lists the DirectShow video input devices, and their names fill the webcam
            ' combo in the same order, so a combo index is also an index into `videoDevices`.
            videoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)
            f.cboWebcamList.cb.Items.Clear()
            If videoDevices.Count > 0 Then
                For Each Device As FilterInfo In videoDevices
                    f.cboWebcamList.cb.Items.Add(Device.Name)
                Next
            Else
                f.cboWebcamList.cb.Items.Add("No devices found")
            End If
            ' A stored -1 is reset to 0 in the same way as the printer indexes, and the Try below
            ' falls back to the first entry.
            If GetSetting("eDock", "Settings", "WebcamIndex", 0) = -1 Then
                SaveSetting("eDock", "Settings", "WebcamIndex", 0)
            End If
            If GetSetting("eDock", "Settings", "WebcamIndex", 0) = "-1" Then
                SaveSetting("eDock", "Settings", "WebcamIndex", "0")
            End If
            Try
                f.cboWebcamList.SelectedIndex = GetSetting("eDock", "Settings", "WebcamIndex", 0)
            Catch ex As Exception
                f.cboWebcamList.SelectedIndex = 0
            End Try
            f.cboWebcamList.Enabled = False
            f.chkWebcam.Checked = GWEBCAM
            ' A capture device is created only when the webcam option is on and a real device is
            ' selected. It is built from the moniker string at the selected index, and its
            ' capabilities are kept for later use.
            If GWEBCAM = True And f.cboWebcamList.cb.SelectedItem.ToString <> "No devices found" Then
                f.cboWebcamList.Enabled = True
                videoDevice = New VideoCaptureDevice(videoDevices(f.cboWebcamList.SelectedIndex).MonikerString)
                videoCapabilities = videoDevice.VideoCapabilities
            End If

            'Get the require serial flag
            GREQUIRESERIAL = GetSetting("eDock", "Settings", "RequireSerial", CStr(False))
            f.chkRequireSerial.Checked = GREQUIRESERIAL

            'Get post date option
            GUPDATEPOSTDATE = GetSetting("eDock", "Settings", "PostDate", CStr(False))
            f.chkPostDate.Checked = GUPDATEPOSTDATE

            'Get warehouse group settings
            GWAREHOUSEGROUPENABLED = GetSetting("eDock", "Settings", "WarehouseGroupEnabled", CStr(False))
            f.chkWhseGrp.Checked = GWAREHOUSEGROUPENABLED
            f.cboWhseGrp.Enabled = GWAREHOUSEGROUPENABLED
            GWAREHOUSEGROUP = GetSetting("eDock", "Settings", "WarehouseGroup", "ALL")
            ' The stored warehouse group, default "ALL", is located in the group combo and
            ' selected there. The combo can only be changed while the warehouse group option is
            ' checked.
            f.cboWhseGrp.SelectedIndex = Find_ComboField(f.cboWhseGrp, GetSetting("eDock", "Settings", "WarehouseGroup", GWAREHOUSEGROUP), 1)

            'Get Lock options
            If GPESSLOCKING = True Then
                ' Pessimistic locking shows the lock controls. The button that clears all locks
                ' appears only for one specific user name; otherwise the text box reads
                ' "OPTIMISTIC".
                f.cmdClearLocks.Visible = True
                f.imgLock.Visible = True
                f.imgLock1.Visible = True
                If GUSERNM = "valneFen Admin" Then
                    f.cmdClearAllLocks.Visible = True
                End If
            Else
                f.txtPessimistic.Text = "OPTIMISTIC"
            End If

            'Get scale and Truck ID
            f.cboTruckScale.SelectedIndex = Find_ComboField(f.cboTruckScale, GetSetting("eDock", "Settings", "TruckScaleID", 0), 2)  'Truck Scale ID - On
            f.cboScaleUOM.SelectedIndex = Find_ComboField(f.cboScaleUOM, GetSetting("eDock", "Settings", "ScaleUOM", GSCALEWTUOM), 1)   'Truck Scale ID - On

            ' Each of these four queries returns the literal 'Yes' when `CompanyInfo` has a row
            ' with that company name. When there is no row, `ExecuteScalar` gives Nothing, and
            ' comparing a string to Nothing in VB is also true for "", so the value becomes "No".
            strsql = "SELECT top(1) 'Yes' FROM CompanyInfo WHERE CompanyNm = 'INTERNATIONAL PAPER COMPANY'"
            cmd = New SqlCommand(strsql, cn)
            cn.Open()
            Dim s As String
            s = CnvText(cmd.ExecuteScalar)
            cn.Close()
            If s = Nothing Then s = "No"

            If s = "Yes" Then
                ' These company flags are only ever set to True here; a flag that is already True
                ' stays True even when its row is absent.
                GISIP = True
            End If
            cmd = Nothing

            strsql = "SELECT top(1) 'Yes' FROM CompanyInfo WHERE CompanyNm = 'RE-POLY'"
            cmd = New SqlCommand(strsql, cn)
            cn.Open()
            s = CnvText(cmd.ExecuteScalar)
            cn.Close()
            If s = Nothing Then s = "No"

            If s = "Yes" Then
                GISREPOLY = True
            End If
            cmd = Nothing

            strsql = "SELECT top(1) 'Yes' FROM CompanyInfo WHERE CompanyNm = 'Potential Industries Hay Division'"
            cmd = New SqlCommand(strsql, cn)
            cn.Open()
            s = CnvText(cmd.ExecuteScalar)
            cn.Close()
            If s = Nothing Then s = "No"

            If s = "Yes" Then
                GISPOTENTIAL = True
            End If
            cmd = Nothing

            strsql = "SELECT top(1) 'Yes' FROM CompanyInfo WHERE CompanyNm = 'BRIVABEX INC'"
            cmd = New SqlCommand(strsql, cn)
            cn.Open()
            s = CnvText(cmd.ExecuteScalar)
            cn.Close()
            If s = Nothing Then s = "No"

            If s = "Yes" Then
                GISNORKOL = True
            End If
            cmd = Nothing

            ' Only when the first company flag is set are the password box and its label shown,
            ' and the connection test button is moved down from 225 to 286 to make room for them.
            If GISIP Then
                f.txtConnPassword.Visible = True
                f.lblPassword.Visible = True
                f.cmdConnTest.Top = 286
            Else
                f.txtConnPassword.Visible = False
                f.lblPassword.Visible = False
                f.cmdConnTest.Top = 225
            End If

            'Display which panels are visible
            f.PanelHeader.Visible = True
            f.PanelOpen.Visible = True
            f.PanelLogin.Visible = False
            f.Refresh()

            ' The status form is closed only on success. When an exception occurs, it stays inside
            ' the login panel.
            m.Cursor = Cursors.Default
            m.Close()
            Cursor.Current = Cursors.Default

            'Allow record saving
            f.Show()

            'Set the format to allow save unchecked
            FormatSave(f.cmdSave, True)
            ' This flag is set only when no step threw. An exception leaves it unset and the form
            ' is not shown by this method.
            GDONELOADING = True
        Catch exp As Exception
            Cursor.Current = Cursors.Default
            ' Any failure after the status form appears is handed to `ErrorHandler`. The VB `Err`
            ' object reports the description and number of the exception caught here.
            ErrorHandler("General", "Setup", Err.Description, Err.Number, Nothing)
        End Try
    End Sub

#End Region

End Module
