' Lets the user choose the active scale for the main form. The constructor copies the main form's
' floor-scale list into its own combo. It then preselects the floor-scale or truck-scale index,
' depending on GEDOCKRECYCLINGMODE. The Select handler splits the chosen item into an ID and a
' name, stores them in the matching globals and persists them with SaveSetting. It then mirrors
' the choice onto the main form's labels and combos before closing.
Option Explicit On

Imports System.Windows.Forms
Imports System.Math

Public Class FrmScaleSelect

    ''' <summary>
    ''' Main form whose controls are read at construction and updated on selection.
    ''' </summary>
    Dim pf As frmMain

    Public Sub New(ByRef pfa As frmMain)
        InitializeComponent()
        pf = pfa

        Dim cb As Object
        ' Items always come from the floor-scale combo, even in truck mode, so the index copied
        ' below only matches while that list lines up with the truck-scale combos too.
        For Each cb In pf.cboFloorScale.cb.Items
            cboScaleReceivingSelect.cb.Items.Add(cb)
        Next cb

        ' With no scales listed the dialog hides itself without setting a selection.
        If pf.lvwScale.Items.Count < 1 Then
            MsgBox("No scales have been added. To add a scale go to settings.")
            Me.Hide()
        Else
            If GEDOCKRECYCLINGMODE Then
                cboScaleReceivingSelect.SelectedIndex = pf.cboFloorScale.SelectedIndex
            Else
                cboScaleReceivingSelect.SelectedIndex = pf.cboTruckScale.SelectedIndex
            End If
        End If

    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

        If GEDOCKRECYCLINGMODE = True Then
            ' Field 2 of the tab-delimited item text becomes the numeric ID, and field 1 becomes
            ' the display name.
            GFLOORSCALEID = CInt(CnvStgNum(GetField(cboScaleReceivingSelect.Text, 2, vbTab)))
            GFLOORSCALENM = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
            pf.lblItemScale.Text = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
            pf.lblItemScaleS.Text = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
            SaveSetting("eDock", "Settings", "FloorScaleID", GFLOORSCALEID)
            SaveSetting("eDock", "Settings", "FloorScaleNm", GFLOORSCALENM)
            pf.cboFloorScale.SelectedIndex = cboScaleReceivingSelect.SelectedIndex
        Else
            GTRUCKSCALEID = CInt(CnvStgNum(GetField(cboScaleReceivingSelect.Text, 2, vbTab)))
            GTRUCKSCALENM = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
            pf.lblItemScale.Text = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
            pf.lblItemScaleS.Text = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
            SaveSetting("eDock", "Settings", "TruckScaleID", GTRUCKSCALEID)
            SaveSetting("eDock", "Settings", "TruckScaleNm", GTRUCKSCALENM)
            pf.cboTruckScale.SelectedIndex = cboScaleReceivingSelect.SelectedIndex
            pf.cboTruckScaleReceiving.SelectedIndex = cboScaleReceivingSelect.SelectedIndex
        End If

        ' lblScale is updated in both modes, after the mode-specific fields.
        pf.lblScale.Text = Trim(GetField(cboScaleReceivingSelect.Text, 1, vbTab))
        ' Close ends the modal dialog (it stays undisposed); under Mono, Hide left the main form disabled.
        Me.Close()

    End Sub

End Class
