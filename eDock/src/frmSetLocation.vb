' Applies a trimmed warehouse location and bin from this dialog to the items listed on the owning
' main form. For shipping tickets every shipment item gets them; otherwise receiving items get
' them, limited to the checked items when at least one is checked. Each change is written to a
' visible column and into tab-separated fields of the item's Tag. A saved flag on the main form is
' then cleared and its save button re-formatted, so the edit shows as unsaved. ParentForm and
' TicketType must be set before the Create button is clicked.
Imports Telerik.WinControls.UI

Public Class frmSetLocation
    Public Property ParentForm As frmMain
    Public Property TicketType As String

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tag starts as Cancel, so a caller reading it after the dialog closes sees Cancel unless
    ''' something changes it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Tag = MsgBoxResult.Cancel

    End Sub

    Private Sub cmdCreate_Click(sender As Object, e As EventArgs) Handles cmdCreate.Click
        ' Any TicketType other than "SHIPPING", including Nothing, takes the receiving path.
        If TicketType = "SHIPPING" Then
            Dim item As ListViewDataItem
            For Each item In Me.ParentForm.lvwShipItems.Items
                item(4) = Trim(txtWhseLoc.Text)
                item(5) = Trim(txtWhseBin.Text)
                ' Shipping items keep location and bin in Tag fields 5 and 6, separate from the
                ' displayed columns 4 and 5 set above.
                item.Tag = PublicFunctions.ReplaceField(item.Tag, 5, Trim(txtWhseLoc.Text), vbTab)
                item.Tag = PublicFunctions.ReplaceField(item.Tag, 6, Trim(txtWhseBin.Text), vbTab)
                ' Clearing SavedShip and calling FormatSave with False marks the shipment as
                ' having unsaved changes.
                If ParentForm.SavedShip Then
                    'Reset button
                    ParentForm.SavedShip = False
                    FormatSave(ParentForm.cmdShipSave, False)
                End If
                Me.Close()
                Me.ParentForm.lvwShipItems.Refresh()
            Next
        Else
            ' This first pass only decides the scope: if no receiving item is checked, the
            ' location is applied to every item instead.
            Dim bAllUnChecked As Boolean = True
            Dim item As ListViewDataItem
            For Each item In Me.ParentForm.lvwItems.Items
                If item.CheckState = Telerik.WinControls.Enumerations.ToggleState.On Then
                    bAllUnChecked = False
                End If
            Next
            If bAllUnChecked = False Then
                For Each item In Me.ParentForm.lvwItems.Items
                    If item.CheckState = Telerik.WinControls.Enumerations.ToggleState.On Then
                        ' Receiving items store location and bin in Tag fields 7 and 8.
                        item.Tag = PublicFunctions.ReplaceField(item.Tag, 7, Trim(txtWhseLoc.Text), vbTab)
                        item.Tag = PublicFunctions.ReplaceField(item.Tag, 8, Trim(txtWhseBin.Text), vbTab)
                        ' The displayed location column moves by one when GUSEROLLNORECEIVING is
                        ' set, for example column 5 instead of 4; the bin gets no visible column
                        ' here.
                        item(IIf(GUSEROLLNORECEIVING, 5, 4)) = Trim(txtWhseLoc.Text)

                        If ParentForm.SavedReceive Then
                            ParentForm.SavedReceive = False
                            FormatSave(ParentForm.cmdSave, False)

                        End If
                    End If
                Next
            Else
                ' With nothing checked, the same updates as above are made to every item.
                For Each item In Me.ParentForm.lvwItems.Items
                    item.Tag = PublicFunctions.ReplaceField(item.Tag, 7, Trim(txtWhseLoc.Text), vbTab)
                    item.Tag = PublicFunctions.ReplaceField(item.Tag, 8, Trim(txtWhseBin.Text), vbTab)
                    item(IIf(GUSEROLLNORECEIVING, 5, 4)) = Trim(txtWhseLoc.Text)

                    If ParentForm.SavedReceive Then
                        ParentForm.SavedReceive = False
                        FormatSave(ParentForm.cmdSave, False)

                    End If
                Next
            End If

            Me.Close()
            Me.ParentForm.lvwItems.Refresh()
        End If

        Me.Close()


    End Sub

End Class
