' Builds and drives the main eDock window: the constructor reads per-user settings saved with
' GetSetting to choose the startup mode, the window style, the item list column layouts and the
' option check boxes, then loads connection info and ends the process if that fails. Only the
' login panel is visible until cmdOK_Click logs the user on through General.Logon. After logon,
' any crash-recovery data left in the registry is either restored into a receiving ticket or
' cleared. Closing saves the window state and lets General.ValidateLogout cancel the close.
' Resizing re-centres the login fields and lines up the item panels around their scroll bars.
Option Explicit On
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Themes.Windows8
Imports AForge
Imports AForge.Video
Imports AForge.Video.DirectShow
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub frmMain_ContextMenuChanged(sender As Object, e As System.EventArgs) Handles Me.ContextMenuChanged


    End Sub

    Private Sub frmMain_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        ' Pairs with the FormCollectionClass.Forms.Add call in the constructor, so the shared
        ' collection drops this form once it is disposed.
        FormCollectionClass.Forms.Remove(Me)


    End Sub
#Region " Form Declarations "
    Dim pItemChanged As Boolean = False
    Dim pItemChkChanged As Boolean = False   ' signal change in check boxes and update from them versus event 
    Dim isUserUpdate As Boolean = True ' suppress events if Updating the receiving label field
    Public scanMode As Boolean = False
    Public arrShipRemove As New List(Of String)
    Public PlantWksDeleteList As New Collections.Generic.List(Of String)
    Public PlantBinDeleteList As New Collections.Generic.List(Of String)
    ''' <summary>
    ''' These selected/unselected colour pairs are public, so code outside this class can read or
    ''' change them at run time.
    ''' </summary>
    Public TextColorUnselected As System.Drawing.Color = Color.Black
    Public TextColorSelected As System.Drawing.Color = Color.White
    Public BackgroundColorUnselected As System.Drawing.Color = Color.White
    Public BackgroundColorSelected As System.Drawing.Color = Color.DimGray
#End Region

#Region " Form Events "
    '-----------------------------------------------------------------------------------------------------
    Sub New()
        ' A missing setting falls back to "True", so a first run shows the recycling mode dialog.
        ' The dialog runs before InitializeComponent, so none of this form's controls exist yet
        ' while it is open. It is disposed by hand because a form shown with ShowDialog is not
        ' disposed when it closes.
        If GetSetting("eDock", "Settings", "GSETRECYCLINGONSTART", CStr(True)) Then
            GSETRECYCLINGONSTART = True
            Dim RecyclingForm As New frmSetRecyclingMode
            RecyclingForm.ShowDialog()
            RecyclingForm.Dispose()
        Else
            GSETRECYCLINGONSTART = False
        End If

        InitializeComponent()

        ' Sets the theme for the whole application, so every Telerik control uses Windows8 unless
        ' it names its own theme.
        Telerik.WinControls.ThemeResolutionService.ApplicationThemeName = "Windows8"


        'add new form to collection
        FormCollectionClass.Forms.Add(Me)
        ' Puts the globals in a known state first; several of them, such as the print flags and
        ' the OpenSearch filters, are read again from the saved settings further down and
        ' overwritten.
        GLOGGEDIN = False
        FOREIGNEXCHANGE = True
        GHASERROR = False
        GADDINGLOT = False
        GPRINTDIRECTTOPRINTER = False
        GSCANTOPRINTER = False
        GDONELOADING = False
        OpenSearchDate = "TODAY"
        OpenSearchTypeReceiving = False
        OpenSearchTypeShipping = False
        OpenSearchStatusOpen = False  'instantiate variables used to restore last opening search filters
        OpenSearchStatusScaled = False
        OpenSearchStatusStarted = False
        OpenSearchStatusCompleted = False
        OpenSearchStatusGraded = False

        'Hide all the screens
        PanelLogin.Visible = True
        ' Only the login panel stays visible; the other panels are shown later by the login
        ' handler or by General.HidePanels callers.
        PanelSettings.Visible = False
        PanelReceiving.Visible = False

        PanelOpen.Visible = False
        PanelHeader.Visible = False
        PanelRcvItem.Visible = False
        PanelShipping.Visible = False
        PanelPlantRcv.Visible = False
        PanelPlantShip.Visible = False
        PanelPRItem.Visible = False
        PanelPSItem.Visible = False
        pnlNewWks.Visible = False

        pnlCheck.Visible = False

        'check if already running - can't find a better way in 2003
        If PrevInstance() = True Then
            ' If another copy is running, End stops the process at once, so FormClosing and the
            ' rest of this constructor never run.
            Beep()
            MsgBox("eDock has already been started on your workstation.", MsgBoxStyle.Critical, "eDock")
            End
        End If

        'clear labels etc until login
        lblUser.Text = ""
        lblUser.Tag = ""
        lblWarehouse.Text = ""
        lblWarehouse.Tag = ""
        ' Both ticket time stamps start at zero before any ticket is loaded.
        TimeStampReceive = 0
        TimeStampShip = 0
        'set version number
        Dim v As System.Version
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            v = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion
        Else
            v = My.Application.Info.Version
        End If
        Dim strVersion As String = v.Major.ToString & "." & v.Minor & "." & v.Build & "." & v.Revision
        lblVersion.Text = strVersion
        lblProductName.Text = "eDock v" & strVersion
        SavedReceive = False
        ' The Save button starts in its unsaved look; the login handler calls FormatSave again
        ' with True after a successful logon.
        General.FormatSave(cmdSave, False)

        General.FormatTabs(Me, 1)

        lvwItems.Columns.Clear() 'set up ticket item columns
        lvwItems.Items.Clear()

        ' The stored string is converted to Boolean. When DisplaySerial is on, the receiving list
        ' gets seven columns, including Serial#, and narrower Grade/Product, Packaging and
        ' Specifications columns. Otherwise it gets six columns. The lblRcv label positions are
        ' set with each layout because the column headers are hidden below and these labels stand
        ' above the columns, so a width change here needs a matching Left change.
        If GetSetting("eDock", "Settings", "DisplaySerial", CStr(False)) Then
            Dim column As ListViewDetailColumn

            column = New ListViewDetailColumn("Item#")
            column.Width = 110
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Grade/Product")
            column.Width = 200
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Packaging")
            column.Width = 100
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Specifications")
            column.Width = 310
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Serial#")
            column.Width = 120
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Whse-Location")
            column.Width = 110
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Weight")
            column.Width = 105
            lvwItems.Columns.Add(column)

            lblRcvItem.Left = 77
            lblRcvGrade.Left = 160
            lblRcvPackaging.Left = 357
            lblRcvSpecs.Left = 457
            lblRcvRollNo.Left = 765
            lblRcvWhseLoc.Left = 874
            lblReceivingWt.Left = 984
            lblRcvRollNo.Visible = True
        Else
            Dim column As ListViewDetailColumn

            column = New ListViewDetailColumn("Item#")
            column.Width = 110
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Grade/Product")
            column.Width = 280
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Packaging")
            column.Width = 120
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Specifications")
            column.Width = 330
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Whse-Location")
            column.Width = 100
            lvwItems.Columns.Add(column)

            column = New ListViewDetailColumn("Weight")
            column.Width = 105
            lvwItems.Columns.Add(column)

            lblRcvItem.Left = 77
            lblRcvGrade.Left = 157
            lblRcvPackaging.Left = 437
            lblRcvSpecs.Left = 557
            lblRcvWhseLoc.Left = 887
            lblReceivingWt.Left = 984
            lblRcvRollNo.Visible = False
        End If




        ' Headers stay hidden; the labels placed above serve as the visible headings.
        lvwItems.ShowColumnHeaders = False

        ' The same flag picks the first shipping column: "Item No", 80 wide, when it is True, or
        ' "Serial No", 110 wide, when it is False. Either way the list has eight columns, so the
        ' indexes of the later columns do not change.
        GSEARCHITEMNO = GetSetting("eDock", "Settings", "SearchItemNo", CStr(True))
        'set up ticket item columns


        lvwShipItems.Columns.Clear() 'set up ticket item columns
        lvwShipItems.Items.Clear()

        If GSEARCHITEMNO Then
            Dim column As ListViewDetailColumn

            column = New ListViewDetailColumn("Item No")
            column.Width = 80
            lvwShipItems.Columns.Add(column)

        Else
            Dim column As ListViewDetailColumn

            column = New ListViewDetailColumn("Serial No")
            column.Width = 110
            lvwShipItems.Columns.Add(column)

        End If

        Dim column1 As ListViewDetailColumn

        column1 = New ListViewDetailColumn("Product")
        column1.Width = 170
        lvwShipItems.Columns.Add(column1)

        column1 = New ListViewDetailColumn("Packaging")
        column1.Width = 140
        lvwShipItems.Columns.Add(column1)

        column1 = New ListViewDetailColumn("Units")
        column1.Width = 55
        lvwShipItems.Columns.Add(column1)

        column1 = New ListViewDetailColumn("WH-Loc")
        column1.Width = 90
        lvwShipItems.Columns.Add(column1)

        column1 = New ListViewDetailColumn("WH-Bin")
        column1.Width = 90
        lvwShipItems.Columns.Add(column1)

        column1 = New ListViewDetailColumn("Net Weight")
        column1.Width = 135
        lvwShipItems.Columns.Add(column1)

        ' Only the width of Comments depends on the flag, 300 or 330; its position stays last.
        If GSEARCHITEMNO Then
            column1 = New ListViewDetailColumn("Comments")
            column1.Width = 300
            lvwShipItems.Columns.Add(column1)
        Else
            column1 = New ListViewDetailColumn("Comments")
            column1.Width = 330
            lvwShipItems.Columns.Add(column1)
        End If
        lvwShipItems.ShowColumnHeaders = False


        'set up plant receiving item columns
        lvwPRItems.Columns.Clear()
        lvwPRItems.Items.Clear()
        Dim column2 As ListViewDetailColumn

        column2 = New ListViewDetailColumn("Grade")
        column2.Width = 710
        lvwPRItems.Columns.Add(column2)

        column2 = New ListViewDetailColumn("Quantity")
        column2.Width = 110
        lvwPRItems.Columns.Add(column2)

        column2 = New ListViewDetailColumn("Units")
        column2.Width = 150
        lvwPRItems.Columns.Add(column2)

        lvwPRItems.ShowColumnHeaders = False

        'set up plant shipping item columns
        lvwPSItems.Columns.Clear()
        lvwPSItems.Items.Clear()
        Dim column3 As ListViewDetailColumn

        column3 = New ListViewDetailColumn("Grade")
        column3.Width = 710
        lvwPSItems.Columns.Add(column3)

        column3 = New ListViewDetailColumn("Quantity")
        column3.Width = 110
        lvwPSItems.Columns.Add(column3)

        column3 = New ListViewDetailColumn("Units")
        column3.Width = 150
        lvwPSItems.Columns.Add(column3)

        lvwPSItems.ShowColumnHeaders = False

        'set up open ticket columns
        lvwOpen.Columns.Clear()
        Dim column7 As ListViewDetailColumn

        column7 = New ListViewDetailColumn("Wks#")
        column7.Width = 110
        lvwOpen.Columns.Add(column7)

        column7 = New ListViewDetailColumn("Order#")
        column7.Width = 100
        lvwOpen.Columns.Add(column7)

        column7 = New ListViewDetailColumn("Reference")
        column7.Width = 120
        lvwOpen.Columns.Add(column7)


        column7 = New ListViewDetailColumn("Date")
        column7.Width = 110
        lvwOpen.Columns.Add(column7)

        column7 = New ListViewDetailColumn("Account")
        column7.Width = 240
        lvwOpen.Columns.Add(column7)

        column7 = New ListViewDetailColumn("Location")
        column7.Width = 180
        lvwOpen.Columns.Add(column7)

        column7 = New ListViewDetailColumn("Equipment#")
        column7.Width = 130
        lvwOpen.Columns.Add(column7)

        column7 = New ListViewDetailColumn("Images")
        column7.Width = 60
        lvwOpen.Columns.Add(column7)


        ' lvwScale is set up through the standard WinForms ListView calls (Columns.Add with an
        ' alignment, View.Details) rather than as a ListViewDetailColumn list, as a single-select,
        ' full-row grid.
        lvwScale.Columns.Clear()
        lvwScale.Columns.Add("Name", 300, HorizontalAlignment.Left)
        lvwScale.Columns.Add("Type", 80, HorizontalAlignment.Left)
        lvwScale.MultiSelect = False
        lvwScale.GridLines = True
        lvwScale.FullRowSelect = True
        lvwScale.View = View.Details

        '******* default to full screen if registry doesn't exist
        If GetSetting("eDock", "Settings", "FullScreen", CStr(True)) = "False" Then
            WindowState = GetSetting("eDock", "Window", "Maximized", CStr(0))
            FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            MaximizeBox = True
            MinimizeBox = True
            chkWindowMode.Checked = False
            Me.Width = 1167
            Me.Height = 761
        Else
            ' Full screen means maximized with no border and no minimize or maximize box, so the
            ' window cannot be dragged or resized.
            WindowState = FormWindowState.Maximized
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            chkWindowMode.Checked = True
            MaximizeBox = False
            MinimizeBox = False
        End If

        ' The Boolean default False is stored as the string "False", so a missing key reads as
        ' off.
        GPRINTDIRECTTOPRINTER = GetSetting("eDock", "Settings", "PrintToPrinter", False)
        If GPRINTDIRECTTOPRINTER Then chkPrintToPrinter.Checked = True

        GSCANTOPRINTER = GetSetting("eDock", "Settings", "ScanToPrinter", False)
        If GSCANTOPRINTER Then chkScanToPrinter.Checked = True

        ' Turning on DisableClear both ticks its box and disables the clear-list button; the
        ' button stays enabled when the setting is off.
        If GetSetting("eDock", "Settings", "DisableClear", CStr(False)) Then
            chkDisableClear.Checked = True
            cmdClearList.Enabled = False
        End If

        ' Each global flag below is read as a string, converted to Boolean, and mirrored into its
        ' check box so the settings panel shows the saved value.
        GSECONDSCAN = GetSetting("eDock", "Settings", "2ndScan", CStr(False))
        chk2ndScan.Checked = GSECONDSCAN

        GSCALEINTEGRATION = GetSetting("eDock", "Settings", "ScaleIntegration", CStr(False))
        chkScale.Checked = GSCALEINTEGRATION

        GOSK = GetSetting("eDock", "Settings", "OSK", CStr(True))
        chkOSK.Checked = GOSK

        GDIRECTINV = GetSetting("eDock", "Settings", "DirectInventory", CStr(False))
        chkDirectInventory.Checked = GDIRECTINV

        GMASTERTAG = GetSetting("eDock", "Settings", "MasterTag", CStr(False))
        chkMasterTag.Checked = GMASTERTAG

        GLIMITACCOUNTS = GetSetting("eDock", "Settings", "LimitAccounts", CStr(False))
        chkLimitAccounts.Checked = GLIMITACCOUNTS

        ' These restore the last filters used on the open ticket search; by default that is
        ' today's open receiving tickets.
        OpenSearchDate = GetSetting("eDock", "Settings", "OpenSearchDate", "TODAY")

        OpenSearchTypeReceiving = GetSetting("eDock", "Settings", "OpenSearchTypeReceiving", CStr(True))
        OpenSearchTypeShipping = GetSetting("eDock", "Settings", "OpenSearchTypeShipping", CStr(False))
        OpenSearchStatusOpen = GetSetting("eDock", "Settings", "OpenSearchStatusOpen", CStr(True))  'instantiate variables used to restore last opening search filters
        OpenSearchStatusScaled = GetSetting("eDock", "Settings", "OpenSearchStatusScaled", CStr(False))
        OpenSearchStatusStarted = GetSetting("eDock", "Settings", "OpenSearchStatusStarted", CStr(False))
        OpenSearchStatusCompleted = GetSetting("eDock", "Settings", "OpenSearchStatusCompleted", CStr(False))
        OpenSearchStatusGraded = GetSetting("eDock", "Settings", "OpenSearchStatusGraded", CStr(False))

        ' In recycling mode the master tag and direct inventory options are hidden; in any other
        ' mode the PO/SO search button is shown instead.
        If GEDOCKRECYCLINGMODE Then
            chkMasterTag.Visible = False
            chkDirectInventory.Visible = False
        Else
            cmdSearchPOSO.Visible = True
        End If

        ' On failure the status form is closed and End stops the application before the login
        ' panel is ever usable.
        If General.GetConnectionInfo(False) = False Then ' get info for all but the default location
            frmStatus.Close()

            End
        End If

        ' These tab buttons are decided only after the connection info has loaded successfully.
        If GCREATEWKSTAB = True Then cmdStaging.Visible = True Else cmdStaging.Visible = False
        If GCHECKTAB = True Then cmdCheck.Visible = True Else cmdCheck.Visible = False
        'create the dataset for the entire program
        DSCommonInfo = New DataSet

        'set up combo boxes
        General.Setup_Counterparties()
        ' Both tickets start out marked as saved; SavedReceive was False only while the Save
        ' button was being formatted above.
        SavedReceive = True
        SavedShip = True
        IsBoxClick = False
        'set focus to login field
        txtLogin.Focus()
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The wait cursor covers the logon and any recovery prompts, and it is reset at the end
        ' whatever the logon result.
        Me.Cursor = Cursors.WaitCursor
        Dim r As DialogResult
        ' When General.Logon returns False, nothing changes here except resetting the cursor, so
        ' the login panel stays up.
        If General.Logon(txtLogin.Text, txtPassword.Text) = True Then
            GLOGGEDIN = True '.....set logged in flag
            General.CloseOSK() 'close the screen keyboard if open

            ' Sets the user's level through General.SetUp before any ticket panel is shown.
            General.SetUp(Me)  'set the users level
            ' A non-empty RestoreHeader value means a ticket was not saved. It is split on "~",
            ' and the first field names the ticket in the prompt; for example "A~B" asks about
            ' ticket A.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "") <> "" Then 'there is recovery data saved
                Dim vararray() As String
                vararray = Split(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", ""), "~")
                Dim keepasking As Boolean = True

                ' The loop repeats until the user either restores the ticket or confirms the loss.
                ' Answering No to the warning goes back to the first question, so recovery data is
                ' never dropped by one click.
                While keepasking
                    r = MessageBox.Show("A crash was detected, would you like to recover data from Receiving Ticket " & vararray(0).ToString & "?", "Recovery Data Found", MessageBoxButtons.YesNo)
                    If r = Windows.Forms.DialogResult.Yes Then
                        'restore the recovery data
                        keepasking = False
                        ' Rebuilds the receiving ticket from the saved values through
                        ' PlantReceiving.RestoreProperties, switches to tab 2, and hides the other
                        ' panels. DoEvents lets the restored screen paint before the login handler
                        ' continues.
                        PlantReceiving.RestoreProperties(Me, True, True)
                        Me.Text = "EDOCK - RECEIVING"
                        General.FormatTabs(Me, 2)
                        PanelOpen.Visible = False
                        PanelShipping.Visible = False
                        PanelLogin.Visible = False
                        PanelSettings.Visible = False
                        PanelPlantShip.Visible = False
                        pnlCheck.Visible = False
                        Application.DoEvents()

                    Else
                        'keep asking are you sure....
                        r = MessageBox.Show("Warning: unsaved ticket data will be permanently lost.  Continue?", "Recovery Data Found", MessageBoxButtons.YesNo)
                        If r = Windows.Forms.DialogResult.Yes Then
                            'clear recovery data out of registry
                            keepasking = False
                            ' Both recovery values are blanked, so the prompt is not shown again
                            ' at the next login.
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")
                            General.FormatTabs(Me, 1)
                            General.HidePanels(Me)
                            PanelOpen.Visible = True
                        End If
                    End If
                End While
            Else
                ' With no recovery data, the user goes straight to the open ticket panel on tab 1.
                General.FormatTabs(Me, 1)
                General.HidePanels(Me)
                PanelOpen.Visible = True
            End If

            Me.Activate() 'bring form to top
            General.FormatSave(cmdSave, True)
        End If
        Me.Cursor = Cursors.Default
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The state is saved as an integer for the constructor to restore, but a minimized state
        ' is skipped so the window never starts minimized. It is saved before ValidateLogout runs,
        ' so it is stored even if the close is then cancelled.
        If WindowState <> FormWindowState.Minimized Then SaveSetting("eDock", "Window", "Maximized", WindowState)
        'display a confirmation dialog
        If General.ValidateLogout(Me, True) = False Then
            ' Setting Cancel keeps the form open when General.ValidateLogout returns False.
            e.Cancel = True 'cancel the form closing
        End If

    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' F9 reloads the shared lookup arrays through General.Refresh_Arrays.
        If e.KeyCode = Windows.Forms.Keys.F9 Then
            General.Refresh_Arrays(Me)
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Public Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'center the login panel
        Dim p As New Point
        ' Centres the fields across the panel and places them a quarter of the way down. For
        ' example, a 1000 x 800 panel with 400 x 200 fields gives X = 300 and Y = 200 - 100 = 100.
        ' Negative values are clamped to 0 so the fields never start off screen.
        p.X = CInt(PanelLogin.Width / 2 - PanelLoginFields.Width / 2)
        p.Y = CInt(PanelLogin.Height / 4 - PanelLoginFields.Height / 2)
        If p.Y < 0 Then p.Y = 0
        If p.X < 0 Then p.X = 0
        PanelLoginFields.Location = p

        'receiving
        PanelTabColor.Width = Me.Width

        ' When the item panel shows a vertical scroll bar, it is widened from 215 to 232 (17
        ' pixels more) and the detail panel starts after it. Without the bar, the detail panel
        ' starts at 215 and gains 17 pixels of width, but only while the two panels together are
        ' narrower than the form.
        If PanelItemsRcv.VerticalScroll.Visible Then
            PanelItemsRcv.Width = 232
            PanelRcvItemDetail.Left = 232
        Else
            PanelItemsRcv.Width = 215
            PanelRcvItemDetail.Left = 215
            If PanelItemsRcv.Width + PanelRcvItemDetail.Width < Me.Width Then
                PanelRcvItemDetail.Width = PanelRcvItemDetail.Width + 17
            End If
        End If


        ' The button strip follows the detail panel's left edge and width, so it must be set after
        ' the panel.
        PanelRcvItemButtons.Left = PanelRcvItemDetail.Left
        PanelRcvItemButtons.Width = PanelRcvItemDetail.Width

        PanelItemsRcv.Invalidate()


        ' The plant shipping and plant receiving panels use the same 215/232 rule, but they are
        ' adjusted only in recycling mode.
        If GEDOCKRECYCLINGMODE Then
            'plant shipping
            If PanelItemsPS.VerticalScroll.Visible Then
                PanelItemsPS.Width = 232
                PanelPSItemDetail.Left = 232
            Else
                PanelItemsPS.Width = 215
                PanelPSItemDetail.Left = 215
                If PanelItemsPS.Width + PanelPSItemDetail.Width < Me.Width Then
                    PanelPSItemDetail.Width = PanelPSItemDetail.Width + 17
                End If
            End If

            PanelPSItemButtons.Left = PanelPSItemDetail.Left
            PanelPSItemButtons.Width = PanelPSItemDetail.Width

            PanelItemsPS.Invalidate()

            'plant Receiving
            If PanelItemsPR.VerticalScroll.Visible Then
                PanelItemsPR.Width = 232
                PanelPRItemDetail.Left = 232
            Else
                PanelItemsPR.Width = 215
                PanelPRItemDetail.Left = 215
                If PanelItemsPR.Width + PanelPRItemDetail.Width < Me.Width Then
                    PanelPRItemDetail.Width = PanelPRItemDetail.Width + 17
                End If
            End If

            PanelPRItemButtons.Left = PanelPRItemDetail.Left
            PanelPRItemButtons.Width = PanelPRItemDetail.Width

            PanelItemsPR.Invalidate()

            ' On forms taller than 600 the plant button strips sit 121 pixels above the bottom;
            ' for example, a height of 761 puts their Top at 640.
            If Me.Height > 600 Then
                PanelPSItemButtons.Top = Me.Height - 121
                PanelPSItemButtons.Height = 200
            End If

            If Me.Height > 600 Then
                PanelPRItemButtons.Top = Me.Height - 121
                PanelPRItemButtons.Height = 200
            End If
        End If

        Me.Refresh()
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click


        ' Saving is done entirely by Receiving.Save, which is given this form.
        Receiving.Save(Me)

    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub cmdSave_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSave.MouseDown
        ' Image 12 is the pressed look and image 15 the hover look.
        cmdSave.ImageIndex = 12
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub cmdSave_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.MouseEnter
        cmdSave.ImageIndex = 15
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Private Sub cmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.MouseLeave
        ' Leaving the button gives it back the look that matches SavedReceive instead of a fixed
        ' image, so it keeps showing the save state.
        Call General.FormatSave(cmdSave, SavedReceive)
    End Sub

#End Region

End Class
