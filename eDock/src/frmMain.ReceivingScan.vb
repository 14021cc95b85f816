' Manages the receiving screen's item list and its options on the main form. Checked rows flip a
' confirmed flag kept in field 24 of each row's tab-separated Tag. The confirmed quantity and unit
' labels are then rebuilt from those tags before Receiving.Save stores the record. Switching the
' serial display rebuilds the list's columns and header labels, stores the choice and reloads the
' record through Receiving.Properties while GCANUPDATEUI is off. The other handlers toggle scan
' mode, which locks the header fields, or store checkbox options with SaveSetting; Dispose
' releases the designer components before the base form.
Imports System.ComponentModel
Imports eDock.General
Imports eDock.PublicFunctions
Imports eDock.Receiving
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.ErrObject
Imports Microsoft.VisualBasic.Interaction
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

' ReSharper disable once CheckNamespace
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Receiving Form"

#Region "Receiving Events..."
    ''' <summary>
    ''' Two passes: the first toggles the flag on each checked row and clears its check, and the
    ''' second totals every confirmed row, checked or not. For example, two checked rows whose flags
    ''' are "0" and "1" become "1" and "0" and swap images.
    ''' </summary>
    Private Sub CmdRcvCheckItems_Click(sender As Object, e As EventArgs) Handles cmdRcvCheckItems.Click
        Try
            Dim selected As Boolean = False

            For Row As Integer = 0 To lvwItems.Items.Count - 1
                If lvwItems.Items(Row).CheckState = ToggleState.On Then
                    selected = True
                    ' A flag of "0" becomes "1" and shows image 1; any other value, including a
                    ' blank field, becomes "0" and shows image 0.
                    If GetField(lvwItems.Items(Row).Tag, 24, vbTab) = "0" Then
                        lvwItems.Items(Row).Image = ImageList2.Images(1)
                        lvwItems.Items(Row).Tag = UpdateTag(lvwItems.Items(Row).Tag, 24, "1")
                    Else
                        lvwItems.Items(Row).Image = ImageList2.Images(0)
                        lvwItems.Items(Row).Tag = UpdateTag(lvwItems.Items(Row).Tag, 24, "0")
                    End If
                    ' Unchecking here means a second click with nothing re-checked takes the
                    ' no-selection path below.
                    lvwItems.Items(Row).CheckState = ToggleState.Off
                End If
            Next Row

            'Nothing to process
            If Not selected Then
                ' Returning here skips the recount and Receiving.Save, so nothing is stored when
                ' no row was checked.
                MsgBox("Check a box to change an item.", vbOKOnly + vbInformation, "eDock")
                Exit Sub
            End If


            'Lets count everything back up and see if our overall numbers have changed
            Dim tQty As Double = 0
            Dim tCnt As Double = 0
            ' Only rows flagged "1" count: field 9 adds to the quantity and field 5 to the unit
            ' count. Confirmed rows with field 9 of 1500 and 2500 and field 5 of 1 each give tQty
            ' 4000 and tCnt 2. A non-numeric field makes CDbl throw, which goes to the handler
            ' below before the save.
            For Row As Integer = 0 To lvwItems.Items.Count - 1
                'Do It
                If GetField(lvwItems.Items(Row).Tag, 24, vbTab) = "1" Then
                    'This roll has been confirmed, so add it
                    tQty = tQty + CDbl(GetField(lvwItems.Items(Row).Tag, 9, vbTab))
                    tCnt = tCnt + CDbl(GetField(lvwItems.Items(Row).Tag, 5, vbTab))
                End If
            Next

            'Format our display of confirmed quantity
            If tQty <> 0 Then
                ' The unit name comes from field 10 of the first row alone and is used for the
                ' whole total, so 4000 shows as "4,000 " followed by that name. Row 0 exists here
                ' because some row was checked.
                lblConfirmed.Text = CStr((Format(tQty, "#,##0") & " ") + CnvUOM_Name(GetField(lvwItems.Items(0).Tag, 10, vbTab)))
            Else
                lblConfirmed.Text = CStr(0)
            End If


            'Display our unit counter
            If tCnt <= 0 Then
                ' Zero or a negative count shows "0", exactly 1 shows "1-Unit", and any other
                ' count shows the number with "-Units", e.g. 2 gives "2-Units" and 1.5 gives
                ' "1.5-Units".
                lblUnits.Text = "0"
            Else
                If (tCnt) = 1 Then
                    lblUnits.Text = "1" & "-" & "Unit"
                Else
                    lblUnits.Text = tCnt.ToString & "-" & "Units"
                End If
            End If


            ' The save runs after the tags and labels change, so the stored record carries the new
            ' flags.
            Receiving.Save(Me)


        Catch ex As Exception
            ' Any exception ends up here, including a failed conversion or a failed save, and is
            ' reported with severity 1.
            ErrorHandler("CmdRcvCheckItems_Click", "Item Checked", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until GDONELOADING is set, so changing the checkbox during start-up does not
    ''' rebuild the list. Otherwise it clears the columns and rows and rebuilds them with or without
    ''' Serial#. It moves the header labels, saves GUSEROLLNORECEIVING, and then reloads the record
    ''' with ID.
    ''' </summary>
    Private Sub ChkDisplaySerial_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisplaySerial.CheckedChanged
        If GDONELOADING Then
            lvwItems.Columns.Clear()
            lvwItems.Items.Clear()
            Dim C As ListViewDetailColumn
            If chkDisplaySerial.Checked Then
                GUSEROLLNORECEIVING = True
                C = New ListViewDetailColumn("Item#")
                C.Width = 110
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Grade/Product")
                C.Width = 200
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Packaging")
                C.Width = 100
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Specifications")
                C.Width = 310
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Serial#")
                C.Width = 110
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Whse-Location")
                C.Width = 110
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Weight")
                C.Width = 105
                lvwItems.Columns.Add(C)
                ' The label positions are set by hand to sit over the columns above. Change them
                ' together with the column widths.
                lblRcvItem.Left = 77
                lblRcvGrade.Left = 160
                lblRcvPackaging.Left = 357
                lblRcvSpecs.Left = 457
                lblRcvRollNo.Left = 765
                lblRcvWhseLoc.Left = 874
                lblReceivingWt.Left = 984
                lblRcvRollNo.Visible = True
                SaveSetting("eDock", "Settings", "DisplaySerial", GUSEROLLNORECEIVING)
                Try
                    ' GCANUPDATEUI stays False while Properties refills the list and the settings
                    ' button click runs. It is set back to True in the Catch as well, so a failure
                    ' does not leave UI updates off.
                    GCANUPDATEUI = False
                    Receiving.Properties(Me, ID.ToString())
                    cmdSettings.PerformClick()
                    GCANUPDATEUI = True
                Catch ex As Exception
                    GCANUPDATEUI = True
                    ErrorHandler("ChkDisplaySerial_CheckedChanged", "Receiving Display Serial", ex.Message, 1, ex)
                    Try
                        ' After the error is reported, the program exits if the list holds rows
                        ' and ID gives text. Shutdown runs first, then End stops the process at
                        ' once, and no later code in the handler runs.
                        If lvwItems.Items.Count > 0 And ID.ToString() <> Nothing Then
                            MsgBox("Error resetting Receiving, program will now shut down.", vbInformation + vbOKOnly, "eDock")

                            Shutdown()

                            'Ok, time to croak
                            End

                        End If
                    Catch ex2 As Exception
                        ErrorHandler("ChkDisplaySerial_CheckedChanged", "Receiving Display Serial", ex2.Message, 1, ex2)
                    End Try

                End Try
            Else
                ' Same steps as the serial branch without the Serial# column. The Specifications
                ' column and the three before it are wider, and the serial header label is hidden.
                GUSEROLLNORECEIVING = False
                C = New ListViewDetailColumn("Item#")
                C.Width = 110
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Grade/Product")
                C.Width = 280
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Packaging")
                C.Width = 120
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Specifications")
                C.Width = 330
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Whse-Location")
                C.Width = 100
                lvwItems.Columns.Add(C)
                C = New ListViewDetailColumn("Weight")
                C.Width = 105
                lvwItems.Columns.Add(C)
                lblRcvItem.Left = 77
                lblRcvGrade.Left = 157
                lblRcvPackaging.Left = 437
                lblRcvSpecs.Left = 557
                lblRcvWhseLoc.Left = 887
                lblReceivingWt.Left = 984
                lblRcvRollNo.Visible = False
                SaveSetting("eDock", "Settings", "DisplaySerial", GUSEROLLNORECEIVING)
                Try
                    GCANUPDATEUI = False
                    Receiving.Properties(Me, ID.ToString())
                    cmdSettings.PerformClick()
                    GCANUPDATEUI = True
                Catch ex As Exception
                    GCANUPDATEUI = True
                    ErrorHandler("ChkDisplaySerial_CheckedChanged", "Receiving Display Serial", ex.Message, 1, ex)
                    Try
                        If lvwItems.Items.Count > 0 And ID.ToString() <> Nothing Then
                            MsgBox("Error resetting Receiving, program will now shut down.", vbInformation + vbOKOnly, "eDock")

                            Shutdown()

                            'Ok, time to croak
                            End

                        End If
                    Catch ex2 As Exception
                        ErrorHandler("ChkDisplaySerial_CheckedChanged", "Receiving Display Serial", ex2.Message, 1, ex2)
                    End Try

                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each click flips scanMode. When scan mode is on, the button turns red and the header fields
    ''' are disabled, so they take no input while scanning. Turning it off restores the colours and
    ''' enables the fields again.
    ''' </summary>
    Private Sub CmdScanMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdScanMode.Click
        If scanMode = False Then
            scanMode = True
            ' The scanner's keys need a control with the keyboard; under Mono a click does not give it.
            cmdScanMode.Focus()
            cmdScanMode.BackColor = Color.Red
            cmdScanMode.ForeColor = SystemColors.ButtonHighlight
            cboStatus.Enabled = False
            txtReceiveDt.Enabled = False
            cboCarrier.Enabled = False
            txtEquipNo.Enabled = False
            txtBOL.Enabled = False
            txtComments.Enabled = False
            txtGross.Enabled = False
            txtTare.Enabled = False
        Else
            scanMode = False
            cmdScanMode.BackColor = Color.Gainsboro
            cmdScanMode.ForeColor = SystemColors.ControlText
            cboStatus.Enabled = True
            txtReceiveDt.Enabled = True
            cboCarrier.Enabled = True
            txtEquipNo.Enabled = True
            txtBOL.Enabled = True
            txtComments.Enabled = True
            txtGross.Enabled = True
            txtTare.Enabled = True
        End If
    End Sub

    Private Sub chk2ndScan_Clicked(ByVal sender As Object, ByVal e As EventArgs) Handles chk2ndScan.CheckedChanged
        Try
            ' The global follows the checkbox and is stored as the string "True" or "False".
            GSECONDSCAN = chk2ndScan.Checked
            SaveSetting("eDock", "Settings", "2ndScan", CStr(GSECONDSCAN))
        Catch ex As Exception
            ErrorHandler("chk2ndScan_Clicked", "Receiving Clear Button Enabled", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub chkDisableClear_Clicked(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisableClear.CheckedChanged
        Try
            ' The button is enabled unless the checkbox is checked, so the stored value is the
            ' same as the checkbox state.
            cmdClearList.Enabled = True
            If chkDisableClear.Checked Then
                cmdClearList.Enabled = False
            End If
            ' DisableClear holds the checkbox, as the start-up reads it: "True" disables the button.
            SaveSetting("eDock", "Settings", "DisableClear", CStr(Not cmdClearList.Enabled))
        Catch ex As Exception
            ErrorHandler("chkDisableClear_Clicked", "Receiving Clear Button Enabled", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub chkScanToPrinter_Clicked(ByVal sender As Object, ByVal e As EventArgs) Handles chkScanToPrinter.CheckedChanged
        Try
            ' GSCANTOPRINTER ends up equal to the checkbox state and is stored as "True" or
            ' "False".
            GSCANTOPRINTER = False
            If chkScanToPrinter.Checked Then
                GSCANTOPRINTER = True
            End If
            SaveSetting("eDock", "Settings", "ScanToPrinter", CStr(GSCANTOPRINTER))
        Catch ex As Exception
            ErrorHandler("chkScanToPrinter_Clicked", "Receiving Scan To Printer", ex.Message, 1, ex)
        End Try

    End Sub

    Private Sub CboRPrinterList_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub CmdScanMode_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub lvwItems_SelectedItemChanged(sender As Object, e As EventArgs)
    End Sub

#End Region

    Private Sub cmdBreak_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBreak.Click
        ' The whole form is passed to PrintBreakDown, which reads what it needs from the form.
        PrintBreakDown(Me)
    End Sub

    Private Sub txtShipUnits_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipUnits.TextChanged

    End Sub

#End Region

    ''' <summary>
    ''' Follows the designer pattern. components is disposed only when disposing is True and it
    ''' exists. The Finally makes MyBase.Dispose run even if that call throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
