' Holds shared helpers for the main form: leaving plant receiving or shipping screens when the
' user switches tabs, checking warehouse group membership in the database, replacing one field in
' a tab-separated tag string, and reading or changing the Windows default printer. CheckNewTab
' offers to save pending receiving or shipping work, releases the record lock and resets the
' screen before the new tab is used. WarehouseInGroup opens and closes the shared connection cn
' itself, so callers must not have it open already.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls
Imports System.Linq
Imports Telerik.WinControls.UI.Docking
Partial Module General

    ''' <summary>
    ''' Acts only in recycling mode. The receiving panel is checked first, and shipping only when
    ''' receiving is hidden. The warehouse group check at the end runs in every mode.
    ''' </summary>
    Public Sub CheckNewTab(ByVal f As frmMain)

        'Close open Plant screens
        If GEDOCKRECYCLINGMODE Then
            If f.PanelPlantRcv.Visible Then

                ' The prompt treats a save button showing image 13 as unsaved changes. Choosing No
                ' sets a different image and clears the saved restore values in the registry, so
                ' the abandoned receipt is not brought back later.
                If f.cmdPRSave.ImageIndex = 13 Then
                    If MsgBox("You are about to leave Receiving without saving changes. Would you like to save?", vbQuestion + vbYesNo, "Plant Receiving") = vbYes Then
                        'save to database
                        PlantReceiving.Save(f, False)
                    Else
                        f.cmdPRSave.ImageIndex = 12
                        'do not save when not saved
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")

                        'Indicate that original save has not been done for Cancel, Lock orphaned receipt
                        f.SavedReceive = True
                    End If
                End If

                'remove lock
                If GPESSLOCKING Then
                    ' The lock on the last receipt is released and the panel is reset only when
                    ' locking is enabled. Without locking, the receiving fields keep their values.
                    ReleaseLock(GLASTRECEIVING)

                    'Clear variables and reset paneplantrcv
                    f.SuspendLayout()

                    f.PanelPlantRcv.Enabled = True

                    f.PlantWksDeleteList.Clear()
                    f.PlantBinDeleteList.Clear()
                    f.TimeStampReceive = 0
                    f.RouteType = ""

                    f.txtPRDispatchNo.Text = ""
                    f.FreightChg = 0
                    f.PRNotes = ""
                    f.cmdPRNote.ImageIndex = 22

                    f.ScaleTicketNotes = ""
                    f.InvoiceDt = ""

                    f.IsManualContract = False
                    f.OldGrossWt = 0
                    f.OldTareWt = 0

                    GRESTOREHEADER(1) = "T"

                    f.lblPRTareWt.Text = "0 " & GSCALEWTUOM
                    f.lblPRGrossWt.Text = "0 " & GSCALEWTUOM
                    f.lblPRNetWt.Text = "0 " & GSCALEWTUOM
                    f.lblPRDiffNetWt.Text = "0 " & GSCALEWTUOM
                    f.lblPRTicketAdjustment.Text = "0 " & GSCALEWTUOM

                    f.cboPRStatus.SelectedIndex = Find_ComboItem(f.cboStatus, "OPEN")

                    f.txtPRReceiveDt.Value = Now.Date

                    f.cboPRAccount.SelectedIndex = -1

                    ' Falls back to the first department when no default department is configured.
                    If GDEFDEPT.Trim <> "" Then
                        f.cboPRDept.SelectedValue = GDEFDEPT
                    Else
                        f.cboPRDept.SelectedIndex = 0
                    End If
                    f.cboPRLocation.SelectedIndex = -1
                    ' The location list is unbound after its selection is cleared, so it stays
                    ' empty until a new account fills it again.
                    f.cboPRLocation.DataSource = Nothing
                    f.cboPRTradeType.SelectedIndex = -1

                    'Clear Equipment Type for now
                    f.cboPREquipType.SelectedIndex = 0

                    f.cboPRCarrier.SelectedIndex = -1
                    f.cboPRDriver.SelectedIndex = 0

                    f.txtPRTare.Text = 0
                    f.txtPRGross.Text = 0
                    f.txtPRNet.Text = 0
                    f.lblPROrder.Text = ""

                    f.GrossDtRcv = Nothing
                    f.TareDtRcv = Nothing

                    f.txtPRRefNo.Text = ""

                    f.TicketType = "1"
                    f.lblPRDispatch.Text = "Dispatch #"

                    f.cboPRLocation.Visible = True
                    f.lblPRLocation.Visible = True
                    f.PanelPRLabels.Visible = True
                    f.PanelPRRouteLabels.Visible = False

                    ' Headers are reset and the receipt identifiers are cleared before the weights
                    ' are recalculated, so the totals come from an empty item list.
                    PlantReceiving.SetReceiveHeaders(f, False)
                    f.BuySellNo = ""
                    f.cboPRTruckNo.Text = ""
                    f.lblPRTicketNo.Text = ""

                    f.lvwPRItems.Items.Clear()

                    f.txtPRTruckNo.Text = ""

                    f.ClosedPeriod = False

                    f.SupplierPaid = False
                    f.FreightPaid = False

                    'calc weights after clearing location
                    PlantReceiving.RecalcWt(f)

                    f.ResumeLayout()

                    ' After the image is reset, HasChanged reevaluates the save button against the
                    ' cleared form.
                    f.cmdPRSave.ImageIndex = 14

                    PlantReceiving.HasChanged(f)
                End If
            ElseIf f.PanelPlantShip.Visible Then

                If f.cmdPSSave.ImageIndex = 13 Then
                    If MsgBox("You are about to leave Shipping without saving changes. Would you like to save?", vbQuestion + vbYesNo, "Plant Shipping") = vbYes Then
                        'save to database
                        PlantShipping.Save(f)
                    Else
                        ' Uses the same unsaved-changes test as receiving. Here, though, the full
                        ' reset is delegated to PlantShipping.Clear, and it runs only under
                        ' locking.
                        f.cmdPSSave.ImageIndex = 14
                        'do not save when not saved
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreHeader", "")
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Valnefen\eDock", "RestoreItemList", "")

                        'Indicate that original save has not been done for Cancel, Lock orphaned receipt
                        f.SavedShip = True
                    End If
                End If

                'remove lock
                If GPESSLOCKING Then
                    ReleaseLock(GLASTSHIPPING)
                    PlantShipping.Clear(f)
                End If
            End If
        End If

        If GCHANGEDWAREHOUSEGROUP Then
            ' A restart is needed only after loading has finished, when the selected group differs
            ' from the active one and is not "ALL". Answering No leaves the current group in use.
            If GWAREHOUSEGROUP <> f.cboWhseGrp.cb.SelectedItem And GDONELOADING = True And f.cboWhseGrp.cb.SelectedItem <> "ALL" Then
                If MsgBox("A restart is required to use new Warehouse Group settings, restart now?", vbQuestion + vbYesNo, "Connection") = vbNo Then
                    Exit Sub
                End If
                ' Shutdown runs first, and then End stops the whole process. No code after this
                ' point runs.
                Shutdown()
                End
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True when at least one address row exists for the given warehouse type under the
    ''' '(INV)' counterparty in the current warehouse group. Any database error also returns False,
    ''' so a failure looks the same as "not in group".
    ''' </summary>
    Function WarehouseInGroup(ByRef WarehouseNm As String) As Boolean
        Dim opened As Boolean = False
        Try
            Dim sSql As String = "SELECT 1 FROM Address WITH(NOLOCK) LEFT JOIN Counterparty ON Address.CpId = Counterparty.CpID WHERE WarehouseGroup=@WarehouseGroup AND [Address].CpID = '(INV)' AND  Address.Type = @WarehouseNm"
            Dim loadsescmd As SqlCommand = New SqlCommand(sSql, cn)
            ' A Nothing string is sent as DBNull. An equality test against NULL matches no row, so
            ' the result is False.
            loadsescmd.Parameters.AddWithValue("@WarehouseGroup", If(CObj(GWAREHOUSEGROUP), DBNull.Value))
            loadsescmd.Parameters.AddWithValue("@WarehouseNm", If(CObj(WarehouseNm), DBNull.Value))
            cn.Open()
            opened = True

            Dim dr_ses As SqlDataReader = loadsescmd.ExecuteReader
            If Not dr_ses.Read Then
                dr_ses.Close()
                dr_ses = Nothing
                cn.Close()
                Return False
            End If
            dr_ses.Close()
            dr_ses = Nothing

            cn.Close()
            Return True

        Catch ex As Exception
            ' The opened flag stops Close from running when the exception happened before the
            ' connection was opened.
            If opened Then cn.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces one field of a tab-separated string, using a 1-based Position. For example,
    ''' "a&lt;tab&gt;b&lt;tab&gt;c" with Position 2 and "X" gives "a&lt;tab&gt;X&lt;tab&gt;c".
    ''' </summary>
    Public Function UpdateTag(ByRef Tag As String, ByVal Position As Integer, ByRef NewData As String)
        Try
            Dim s() As String = Split(Tag, Chr(9))
            Dim NewTag As String = ""
            ' A Position below 1 or past the last field throws here. The Catch then returns the
            ' original Tag unchanged.
            s(Position - 1) = NewData
            For Each t As String In s
                NewTag = NewTag & t & Chr(9)
            Next
            ' Every field is followed by a tab while the string is rebuilt, so the final extra tab
            ' is removed here.
            NewTag = NewTag.Remove(NewTag.Count - 1, 1)
            Return NewTag
        Catch
            Return Tag
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the requested printer becomes the default and is reported as valid.
    ''' Otherwise it tries to restore the previous default and returns False.
    ''' </summary>
    Public Function SetDefaultPrinter(ByVal strPrinterName As String) As Boolean

        ' Set the default printer.

        Dim oPrintDoc As System.Drawing.Printing.PrintDocument
        Dim strOldPrinter As String


        oPrintDoc = New Drawing.Printing.PrintDocument

        ' A new PrintDocument starts on the current default printer, so this records the default
        ' that is in effect before the change.
        strOldPrinter = oPrintDoc.PrinterSettings.PrinterName

        Dim WshNetwork

        ' WScript.Network is a late-bound COM object, so its method calls are resolved at run
        ' time.
        WshNetwork = CreateObject("WScript.Network")

        Try
            WshNetwork.SetDefaultPrinter(strPrinterName)

            ' Test whether the PrinterName is Valid, if not Use StrOldPrinter

            oPrintDoc.PrinterSettings.PrinterName = strPrinterName

            ' IsValid checks that the name refers to an installed printer. A name that was
            ' accepted but is unusable therefore still triggers a rollback.
            If (oPrintDoc.PrinterSettings.IsValid) Then
                Return True
            Else
                WshNetwork.SetDefaultPrinter(strOldPrinter)
                Return False
            End If

        Catch ex As Exception

            ' The same restore runs when the COM call throws, for example when the printer name is
            ' unknown.
            WshNetwork.SetDefaultPrinter(strOldPrinter)

            Return False
        Finally

            ' Releasing the references in Finally happens on every return path.
            WshNetwork = Nothing

            oPrintDoc = Nothing

        End Try

    End Function


    Public Function GetDefaultPrinter() As String

        Dim oPrintDoc As System.Drawing.Printing.PrintDocument

        oPrintDoc = New Drawing.Printing.PrintDocument

        ' Reads the printer name that a fresh PrintDocument picks up from the system default.
        GetDefaultPrinter = oPrintDoc.PrinterSettings.PrinterName

    End Function

End Module
