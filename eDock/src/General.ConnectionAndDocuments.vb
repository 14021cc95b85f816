' Shared helpers for the main form and the database it uses: status and save-button state,
' list-view sorting, logout checks, connection and mode settings, document attachments, ClickOnce
' updates and layout tweaks. Most routines take the frmMain instance and read or change its
' controls directly. Document routines share the module-level connection cn, opening and closing
' it around their commands. AttachDocument writes an image row and then a WksDocument row whose
' RefFile holds the new DocID; DeleteDocument looks up that DocID first so it can remove both
' rows. A successful TestConnection calls SaveConnection, which can end the process so new
' settings load on restart.
Imports eDock.Declarations
Imports System.Media
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Module General
    ''' <summary>
    ''' Sets a lead/transfer to STARTED if its status is OPEN or SCALED.
    ''' </summary>
    Sub SetStatusStarted(ByVal f As frmMain)
        ' The shipping panel is checked first, so if both panels are visible only the shipping
        ' status changes. Any status other than OPEN or SCALED is left as is.
        If f.PanelShipping.Visible = True Then
            If f.cboShipStatus.SelectedValue = "OPEN" Or f.cboShipStatus.SelectedValue = "SCALED" Then f.cboShipStatus.SelectedValue = "STARTED"
        ElseIf f.PanelReceiving.Visible = True Then
            If f.cboStatus.SelectedValue = "OPEN" Or f.cboStatus.SelectedValue = "SCALED" Then f.cboStatus.SelectedValue = "STARTED"
        End If
    End Sub
    ''' <summary>
    ''' Sets a lead/transfer to SCALED if its status is OPEN.
    ''' </summary>
    Sub SetStatusScaled(ByVal f As frmMain)
        ' Unlike SetStatusStarted this compares the displayed Text, not SelectedValue, so only a
        ' combo showing exactly "OPEN" moves to SCALED; a SCALED record can later move on to
        ' STARTED.
        If f.PanelShipping.Visible = True Then
            If f.cboShipStatus.Text = "OPEN" Then f.cboShipStatus.SelectedValue = "SCALED"
        ElseIf f.PanelReceiving.Visible = True Then
            If f.cboStatus.Text = "OPEN" Then f.cboStatus.SelectedValue = "SCALED"
        End If
    End Sub
    ''' <summary>
    ''' Sets the save button text/tag to update or save mode
    ''' </summary>
    Sub SetSaveStatus(ByVal f As frmMain, ByVal mode As String)
        ' The Tag always takes the mode, even when it is neither EDIT nor NEW, in which case the
        ' button text stays as it was.
        f.cmdItemSaveClose.Tag = mode
        If mode = "EDIT" Then
            f.cmdItemSaveClose.Text = "Save"
        ElseIf mode = "NEW" Then
            ' The doubled ampersand shows one literal "&" instead of marking a mnemonic key.
            f.cmdItemSaveClose.Text = "Save && New"
        End If
    End Sub
    ''' <summary>
    ''' m_SortingColumn is ByRef so the caller keeps the current sort column between clicks; the
    ''' header text itself holds the direction as a "&gt; " or "&lt; " prefix.
    ''' </summary>
    Sub SortCols(ByRef lvwItems As ListViewXP, ByRef m_SortingColumn As ColumnHeader, e As ColumnClickEventArgs)
        Try
            ' Get the new sorting column.
            Dim new_sorting_column As ColumnHeader = lvwItems.Columns(e.Column)

            ' Figure out the new sorting order.
            Dim sort_order As System.Windows.Forms.SortOrder
            ' Example: first click on "Date" gives ascending and "> Date"; a second click finds
            ' the "> " prefix and flips to descending, "< Date"; clicking "Qty" then restores
            ' "Date" and shows "> Qty".
            If (m_SortingColumn Is Nothing) Then
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            Else
                ' See if this is the same column.
                If (new_sorting_column.Equals(m_SortingColumn)) Then
                    ' Same column. Switch the sort order.
                    If (m_SortingColumn.Text.StartsWith("> ")) Then
                        ' A header already starting with "> " was sorted ascending, so this click
                        ' reverses it.
                        sort_order = SortOrder.Descending
                    Else
                        sort_order = SortOrder.Ascending
                    End If
                Else
                    ' New column. Sort ascending.
                    sort_order = SortOrder.Ascending
                End If

                ' Remove the old sort indicator.
                m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
            End If

            ' Display the new sort order.
            m_SortingColumn = new_sorting_column
            ' The prefix added here is what the Substring(2) above strips on the next click, so
            ' every sorted header must carry exactly two prefix characters.
            If (sort_order = SortOrder.Ascending) Then
                m_SortingColumn.Text = "> " + m_SortingColumn.Text
            Else
                m_SortingColumn.Text = "< " + m_SortingColumn.Text
            End If

            ' Create a comparer.
            lvwItems.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

            ' Sort.
            lvwItems.Sort()
        Catch ex As Exception
            ' Any failure, such as a column index outside the list's columns, goes to the shared
            ' error handler rather than the caller.
            ErrorHandler("General", "SortCols", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after every prompt is accepted and cleanup has run; any No answer leaves
    ''' the function early with False and nothing shut down.
    ''' </summary>
    Public Function ValidateLogout(ByVal f As frmMain, Optional ByVal bAppClosing As Boolean = True) As Boolean
        Dim result As Boolean = False

        ' The confirmation prompt appears only when the caller passes bAppClosing as False.
        If Not bAppClosing Then
            Select Case MsgBox("Confirm:" & vbCrLf & "Do you want to " & IIf(bAppClosing, "exit", "logout") & " from eDock?", vbYesNo + vbInformation, "eDock")
                Case MsgBoxResult.No : Exit Function
            End Select
        End If

        ' The unsaved-change prompts appear only while a user is logged in, one for receiving and
        ' one for shipping.
        If Not f.SavedReceive And GLOGGEDIN Then
            If MsgBox("Exit without saving receiving changes?", vbQuestion + vbYesNo, "Checking") = MsgBoxResult.No Then Exit Function
        End If

        If Not f.SavedShip And GLOGGEDIN Then
            If MsgBox("Exit without saving shipping changes?", vbQuestion + vbYesNo, "Checking") = MsgBoxResult.No Then Exit Function
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Video capture references are cleared before Shutdown and the license connection is
        ' closed.
        videoDevices = Nothing
        videoDevice = Nothing
        videoCapabilities = Nothing

        Shutdown()
        cnLicense.Close()

        result = True

        Return result
    End Function
    ''' <summary>
    ''' The connection string uses the server and database boxes with a fixed user ID; a blank
    ''' password box falls back to a built-in default so the test matches what SaveConnection
    ''' stores.
    ''' </summary>
    Sub TestConnection(ByVal f As frmMain)
        Try
            Dim connString As String = "Data Source=" & f.txtConnServer.Text & ";Initial Catalog=" & f.txtConnDB.Text & ";User ID=valnefenuser;Password=" & IIf(f.txtConnPassword.Text = "", "DEFAULT_DB_PASSWORD_PLACEHOLDER", f.txtConnPassword.Text) & _
            ";Persist Security Info=True"
            Dim cn As New SqlClient.SqlConnection(connString)
            Dim msg As String
            ' Both exception branches show the message plus any inner exception and exit, so
            ' settings are saved only after a successful open.
            Try
                cn.Open()
            Catch ex As SqlException
                msg = ex.Message
                If ex.InnerException IsNot Nothing Then msg += vbCrLf & vbCrLf & ex.InnerException.ToString()
                MsgBox("Connection test failed!" & vbCrLf & msg, vbCritical, "Connection") : Exit Sub
            Catch ex As Exception
                msg = ex.Message
                If ex.InnerException IsNot Nothing Then msg += vbCrLf & vbCrLf & ex.InnerException.ToString()
                MsgBox("Connection test failed!" & vbCrLf & msg, vbCritical, "Connection") : Exit Sub
            End Try
            cn.Close()
            MsgBox("Connection test successful!", vbInformation, "Connection")

            ' Saving only follows a successful test; SaveConnection may then end the application.
            SaveConnection(f)
        Catch ex As Exception
            ErrorHandler("General", "TestConnection", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Values are written to the per-user settings store under the eDock/Connection section; the
    ''' password is passed through EnCrypt, and a blank box stores the same default used by
    ''' TestConnection.
    ''' </summary>
    Sub SaveConnection(ByVal f As frmMain)
        Try
            SaveSetting("eDock", "Connection", "ServerNm", f.txtConnServer.Text)
            SaveSetting("eDock", "Connection", "DatabaseNm", f.txtConnDB.Text)
            If f.txtConnPassword.Text = "" Then
                SaveSetting("eDock", "Connection", "Password", EnCrypt("DEFAULT_DB_PASSWORD_PLACEHOLDER", "ENCRYPTION_KEY_PLACEHOLDER"))
            Else
                SaveSetting("eDock", "Connection", "Password", EnCrypt(f.txtConnPassword.Text, "ENCRYPTION_KEY_PLACEHOLDER"))
            End If

            ' Declining the restart keeps the new values saved but unused until the next start;
            ' accepting runs Shutdown and then End, which stops the process at once.
            If MsgBox("A restart is required to use new connection settings, restart now?", vbYesNo + vbQuestion, "Connection") = MsgBoxResult.No Then Exit Sub
            Shutdown()
            End
        Catch ex As Exception
            ErrorHandler("General", "SaveConnection", ex.Message, 1, ex)
        End Try
    End Sub
    Sub SaveMode(ByVal f As frmMain)
        Try
            ' The combo's SelectedIndex is stored as text, so the stored value depends on the item
            ' order of cboRecyclingMode.
            SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", CStr(f.cboRecyclingMode.SelectedIndex))

            If MsgBox("A restart is required to use new recycling mode settings, restart now?", vbYesNo + vbQuestion, "Connection") = MsgBoxResult.No Then Exit Sub
            Shutdown()
            End
        Catch ex As Exception
            ErrorHandler("General", "SaveMode", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Removes an attachment in two steps: the image row in DocumentImage, from the separate
    ''' documents database when GUSEIMAGEDATABASE is set, then its WksDocument link row.
    ''' </summary>
    Sub DeleteDocument(ByVal WksNo As String, ByVal DocNm As String, ByVal DocType As String)
        Try

            Dim sSQL As String, sSelectSQL As String, iRes As Integer, DocID As Integer
            If GUSEIMAGEDATABASE Then
                ' Rows must match RefID and DocName exactly, while Desc1 only has to contain the
                ' converted worksheet number anywhere in it.
                sSelectSQL = "SELECT DocID FROM valneFen_Documents.dbo.DocumentImage WHERE RefID = @RefID AND DocName = @DocName" & _
                " AND Desc1 like '%' + @WksNo + '%'"
                sSQL = "DELETE FROM valneFen_Documents.dbo.DocumentImage WHERE RefID = @RefID AND DocName = @DocName" & _
                " AND Desc1 like '%' + @WksNo + '%'"
            Else
                sSelectSQL = "SELECT DocID FROM DocumentImage WHERE RefID = @RefID AND DocName = @DocName" & _
                " AND Desc1 like '%' + @WksNo + '%'"
                sSQL = "DELETE FROM DocumentImage WHERE RefID = @RefID AND DocName = @DocName" & _
                " AND Desc1 like '%' + @WksNo + '%'"
            End If

            Dim cmd As New SqlClient.SqlCommand(sSelectSQL, cn)
            ' A Nothing worksheet number or document name is sent as an empty string, not as NULL.
            cmd.Parameters.AddWithValue("@RefID", If(WksNo, ""))
            cmd.Parameters.AddWithValue("@DocName", If(DocNm, ""))
            cmd.Parameters.AddWithValue("@WksNo", CStr(CnvStgNum(WksNo)))
            cn.Open()
            ' The DocID is read before the delete because once the image row is gone the link in
            ' WksDocument can no longer be found; if no row matches, DocID stays 0.
            DocID = cmd.ExecuteScalar

            cmd = New SqlClient.SqlCommand(sSQL, cn)
            cmd.Parameters.AddWithValue("@RefID", If(WksNo, ""))
            cmd.Parameters.AddWithValue("@DocName", If(DocNm, ""))
            cmd.Parameters.AddWithValue("@WksNo", CStr(CnvStgNum(WksNo)))
            iRes = cmd.ExecuteNonQuery

            ' With DocID 0 nothing was found, so the WksDocument delete is skipped.
            If DocID <> 0 Then
                sSQL = "DELETE FROM WksDocument WHERE BuySellNo = @BuySellNo AND ISNULL(RefFile,0) = " & DocID
                cmd = New SqlClient.SqlCommand(sSQL, cn)
                cmd.Parameters.AddWithValue("@BuySellNo", If(WksNo, ""))
                iRes = cmd.ExecuteNonQuery
            End If

            cn.Close()
        Catch ex As Exception
            ErrorHandler("General", "DeleteDocument", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A blank or "0" worksheet number, an empty path, or a file FileToBlob cannot read ends the
    ''' routine before any database work.
    ''' </summary>
    Sub AttachDocument(ByVal WksNo As String, ByVal FilePath As String, Optional ByVal DocNm As String = Nothing, Optional ByVal DocType As String = Nothing)
        Try
            ''Get the next doc ID

            If String.IsNullOrWhiteSpace(WksNo) OrElse WksNo = "0" Then Exit Sub
            If String.IsNullOrEmpty(FilePath) Then Exit Sub

            Dim FileName As String = FilePath

            Dim sSQL As String, iRes As Integer
            Dim FileSize As Long = 0
            Dim DocImage As Byte() = FileToBlob(FileName, FileSize)
            If DocImage Is Nothing Then Exit Sub

            Dim DocLen As Integer = DocImage.Length

            Dim gzip As New GZipFile.GZipStreamWriter

            Dim cmd As New SqlClient.SqlCommand
            With cmd
                .Connection = cn
                ' The stored procedure hands back the next DocID through the @ReturnID output
                ' parameter, read after execution.
                .CommandText = "q_GetNextSystemIDXP"
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@TableNm", "DocID")
                .Parameters.Add("@ReturnID", SqlDbType.Int).Direction = ParameterDirection.Output
                If cn.State <> ConnectionState.Open Then cn.Open()
                .ExecuteNonQuery()
            End With

            Dim DocID As Long = CnvNum(cmd.Parameters("@ReturnID").Value)
            cmd.Dispose() : cmd = Nothing

            Dim Exp As String = IO.Path.GetExtension(FilePath).Replace(".", "")
            ' FileSystem.Dir returns only the file name part of the path, used as Desc1 for the
            ' image row.
            Dim DocName As String = FileSystem.Dir(FilePath) : Dim RefNum As String = Trim(WksNo)
            Dim DocDt As Date = Now, User As String = GUSERID, Desc1 As String = DocName
            Dim RefType As String = "W"


            cmd = New SqlClient.SqlCommand
            With cmd
                .CommandText = "q_InsertDocFromFile"
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .Parameters.AddWithValue("@DocID", DocID)
                .Parameters.AddWithValue("@RefID", WksNo)
                ' RefType is always "W" here, so the DBNull branch is never taken.
                .Parameters.AddWithValue("@RefType", IIf(String.IsNullOrWhiteSpace(RefType), DBNull.Value, RefType))
                .Parameters.AddWithValue("@DocName", DocNm)
                .Parameters.AddWithValue("@DocType", DBNull.Value)
                .Parameters.AddWithValue("@CreatedDt", Now)
                .Parameters.AddWithValue("@CreatedBy", GUSERID)
                .Parameters.AddWithValue("@Desc1", Desc1)
                .Parameters.AddWithValue("@FileExt", Exp)
                ' The blob is stored as the bytes returned by gzip.WriteBytes with the compressed
                ' flag set, while @Blob_Size carries the length of the original bytes read from
                ' the file.
                .Parameters.AddWithValue("@IsCompressed", "1")
                .Parameters.AddWithValue("@Blob_Image", gzip.WriteBytes(DocImage))
                .Parameters.AddWithValue("@Blob_Size", DocLen)
                .Parameters.AddWithValue("@IncludeOnReport", DBNull.Value)
                If cn.State <> ConnectionState.Open Then cn.Open()
                .ExecuteNonQuery()
            End With

            cmd = Nothing

            ' The WksDocument row links back to the image through RefFile = DocID, the same link
            ' DeleteDocument follows; the creation date is inserted as the text form of Now.
            sSQL = "INSERT INTO WksDocument (DocType,BuySellNo,CreationDt,UserID,RefFile,Field01) VALUES ('G',@BuySellNo,'" & Now & _
            "',@UserID," & DocID & ",@Field01)"
            cmd = New SqlClient.SqlCommand(sSQL, cn)
            cmd.Parameters.AddWithValue("@BuySellNo", WksNo)
            cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))
            cmd.Parameters.AddWithValue("@Field01", If(DocNm, ""))
            iRes = cmd.ExecuteNonQuery
            cn.Close()

        Catch ex As Exception
            ErrorHandler("General", "AttachDocument", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only for a ClickOnce network deployment; a local install just shows a message.
    ''' </summary>
    Sub InstallUpdateSyncWithInfo()
        Dim info As System.Deployment.Application.UpdateCheckInfo = Nothing

        If (System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed) Then
            Dim ad As System.Deployment.Application.ApplicationDeployment = System.Deployment.Application.ApplicationDeployment.CurrentDeployment

            Try
                ' Download failures and non-ClickOnce errors each show a message and return before
                ' any update.
                info = ad.CheckForDetailedUpdate()

            Catch dde As System.Deployment.Application.DeploymentDownloadException
                ' The new deployment manifest is, most likely, not accessible.
                MessageBox.Show("The new version of the application cannot be downloaded at this time. " & vbLf & vbLf & "Please check your network connection, or try again later. Error: " & dde.Message)
                Return
            Catch ioe As InvalidOperationException
                MessageBox.Show("This application cannot be updated. It is likely not a ClickOnce application. Error: " & ioe.Message)
                Return
            End Try

            If (info.UpdateAvailable) Then
                Dim doUpdate As Boolean = True

                ' An optional update waits for OK; a required one only informs the user and always
                ' proceeds.
                If (Not info.IsUpdateRequired) Then
                    Dim dr As DialogResult = MessageBox.Show("An update is available. Would you like to update the application now?", "Update Available", MessageBoxButtons.OKCancel)

                    If Not (DialogResult.OK = dr) Then
                        doUpdate = False
                    End If
                Else
                    ' Display a message that the app MUST reboot. Display the minimum required version.
                    MessageBox.Show("This application has detected a mandatory update from your current " &
                                    "version to version " & info.MinimumRequiredVersion.ToString() &
                                    ". The application will now install the update and restart.",
                                    "Update Available", MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If

                If (doUpdate) Then
                    Try
                        ' The update is installed first and Application.Restart then relaunches
                        ' the application.
                        ad.Update()
                        MessageBox.Show("The application has been upgraded, and will now restart.")
                        Application.Restart()

                    Catch dde As System.Deployment.Application.DeploymentDownloadException
                        MessageBox.Show("Cannot install the latest version of the application. " & vbLf & vbLf & "Please check your network connection, or try again later.")
                        Return
                    End Try
                End If
            Else
                MsgBox("No update available at this time." & vbCrLf & "You are running the current version.", MsgBoxStyle.Information, "Update")
            End If
        Else
            MsgBox("This application is installed locally and cannot be updated via the web.", MsgBoxStyle.Information, "Update")
        End If
    End Sub
    ''' <summary>
    ''' Hides every work panel on the main form so that only the panel shown next is visible.
    ''' </summary>
    Sub HidePanels(ByVal f As frmMain)
        'Planned to call this Sub when exiting a form to hide
        'all panels and then put focus on the next form so that
        'double clicking on the field didn't bring up multiple
        'forms.

        f.PanelLogin.Visible = False
        f.PanelSettings.Visible = False
        f.PanelReceiving.Visible = False
        f.PanelShipping.Visible = False
        f.PanelPlantShip.Visible = False
        f.PanelPlantRcv.Visible = False
        f.PanelOpen.Visible = False
        f.pnlNewWks.Visible = False
        f.pnlCheck.Visible = False
        f.pnlCheck.Visible = False
    End Sub
    ''' <summary>
    ''' All shifts use -= on current positions and sizes, so each call moves the controls again;
    ''' cmdBOL, cmdPackingList and cmdLoadList are set to fixed Left values instead.
    ''' </summary>
    Sub AdjustToResolution(ByVal f As frmMain)
        Try
            ''HACK 1024x768 pixel resolution not big enough for controls
            f.txtSearch.Location = New System.Drawing.Point(752, 30)
            f.PanelSearch.Location = New System.Drawing.Point(953, 31)

            f.Label86.Visible = False
            f.lblShipRep.Visible = False
            f.cmdShipSave.Location = New System.Drawing.Point(885, 7)
            f.cmdShipRefresh.Location = New System.Drawing.Point(937, 7)

            f.Panel3.Location = New System.Drawing.Point(692, 89)

            f.cboShipStatus.Width -= 15
            f.cboShipCarrier.Width -= 85
            f.txtShipEquipNo.Width -= 30
            f.txtShipBOL.Width -= 20

            ' Each label moves by the same amount as the field paired with it below, keeping
            ' labels above their fields, e.g. Label22 and txtShipComments both lose 150.
            f.Label66.Left -= 15
            f.Label67.Left -= 15
            f.Label68.Left -= 100
            f.Label70.Left -= 130
            f.Label22.Left -= 150

            f.txtShipDt.Left -= 15
            f.cboShipCarrier.Left -= 15
            f.txtShipEquipNo.Left -= 100
            f.txtShipBOL.Left -= 130
            f.txtShipComments.Width -= 150

            f.lvwShipItems.Width -= 150
            f.cmdShipTicket.Visible = False
            f.cmdBOL.Left = 754
            f.cmdPackingList.Left = 851
            f.cmdLoadList.Left = 948

            f.Label7.Visible = False : f.txtBuyer.Visible = False
            f.cmdSave.Left -= 150
            f.cmdRefresh.Left -= 150

            f.cboStatus.Width -= 15
            f.cboCarrier.Width -= 85
            f.txtEquipNo.Width -= 30
            f.txtBOL.Width -= 20

            f.Label18.Left -= 15
            f.Label16.Left -= 15
            f.Label15.Left -= 100
            f.Label2.Left -= 130
            f.Label10.Left -= 150

            f.txtReceiveDt.Left -= 15
            f.cboCarrier.Left -= 15
            f.txtEquipNo.Left -= 100
            f.txtBOL.Left -= 130

            f.txtComments.Width -= 150
            ' The receiving side mirrors the shipping side with the same offsets, so both panels
            ' line up after the change.
            f.PanelReceiveScale.Left -= 150

            f.lvwItems.Width -= 150
            f.cmdAdd.Left -= 115
            f.cmdClearList.Left -= 115
            f.cmdAddBulk.Left -= 115

            f.cmdTicket.Left -= 150
            f.cmdLabel.Left -= 150
        Catch ex As Exception
            ErrorHandler("General", "AdjustToResolution", ex.Message, 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal; text itself is
    ''' not changed despite ByRef.
    ''' </summary>
    Public Function ConvertToInlineSQL(ByRef text As String) As String
        ConvertToInlineSQL = text

        Dim count As Integer = 0
        ' count tracks the position in the growing result, so after inserting a quote it advances
        ' one extra place. Example: "a'b" finds the quote at 1, inserts at 2, and gives "a''b".
        For Each c As Char In text
            If c = "'" Then
                ConvertToInlineSQL = ConvertToInlineSQL.Insert(count + 1, "'")
                count = count + 1
            End If
            count = count + 1
        Next
    End Function
End Module
