' Groups the shared helpers for webcam capture, document storage, record locking and ticket
' images. A capture goes from the AForge player (WebcamConnect, WebcamDisconnect) into a
' PictureBox. WebcamSave then stamps the capture, writes it as a JPEG, reads it back through
' FileToBlob, compresses it and inserts it inside one transaction. GetTicketImages and GetImage
' run the reverse path through BlobToFile into temp files. The lock helpers call stored procedures
' under the object name BUYSELL or SCALETICKET for the current GUSERID. Every database routine
' uses the module connection cn and closes it before a normal return.
Partial Module General

    Public Sub WebcamFormOpen(ByRef f As frmMain, ByRef mode As String)
        ' The form gets the main form and mode, and Show opens it modelessly, so this returns at
        ' once without waiting for the form to close.
        Dim frm As New frmPictureHomevb(f, mode)
        frm.Show()
    End Sub

    Public Sub WebcamDisconnect(ByVal c As AForge.Controls.VideoSourcePlayer)
        Try
            ' With no source attached there is nothing to stop, so repeated calls are harmless.
            If Not c.VideoSource Is Nothing Then
                c.SignalToStop() ' Disconnect the camera
                ' WaitForStop blocks until the capture thread has ended. Clearing VideoSource only
                ' after that lets a later WebcamConnect attach a device to this player again.
                c.WaitForStop()
                c.VideoSource = Nothing
            End If
        Catch ex As Exception
            ErrorHandler("General", "WebcamDisconnect", Err.Description, Err.Number, Nothing)
        End Try

    End Sub

    Public Sub WebcamSave(ByVal saveas As String, ByVal BuySellNo As String, ByRef p As System.Windows.Forms.PictureBox, ByRef v As AForge.Controls.VideoSourcePlayer, ByVal RefType As String)
        Dim myTrans As SqlClient.SqlTransaction
        Dim TransactionOpen As Boolean = False
        ' With webcam support off (GWEBCAM false), nothing is drawn, written or stored.
        If Not GWEBCAM Then Exit Sub
        Try
            If String.IsNullOrEmpty(saveas) Then Exit Sub
            If IsNothing(p.Image) Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            ' The blank-path and missing-image checks above come before any drawing, so no file is
            ' written and no database row is created in those cases.
            p.SizeMode = PictureBoxSizeMode.Zoom

            ' Save image to file
            Dim bitmap As Image = p.Image
            ' The Graphics is built on p.Image itself, not on a copy, so the timestamp is drawn
            ' into the image the PictureBox shows as well as into the file.
            Dim gr As Graphics = Graphics.FromImage(bitmap)
            Dim font As Font = New Font("Arial", 20, FontStyle.Bold)
            Dim brush As SolidBrush = New SolidBrush(Color.Red)
            Dim str As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Dim strWidth As SizeF = gr.MeasureString(str, font)
            ' The timestamp's lower-right corner sits 10 pixels in from the image's lower-right
            ' corner. For example, on a 640x480 image with text measuring 250x31, the text is
            ' drawn at (380, 439).
            Dim point As PointF = New PointF(bitmap.Width - strWidth.Width - 10, bitmap.Height - strWidth.Height - 10)
            gr.DrawString(str, font, brush, point)
            gr.Dispose()
            font.Dispose()
            brush.Dispose()
            ' The bytes are always JPEG, whatever extension saveas carries. That extension is
            ' still stored later as @FileExt.
            bitmap.Save(saveas, Imaging.ImageFormat.Jpeg)
            Dim picPath As String = saveas
            Dim b() As Byte
            Dim gBytes As Long
            Dim c As New GZipFile.GZipStreamWriter
            Dim lSystemID As Int32
            ' FileToBlob returns Nothing only when reading fails. An empty file yields a
            ' zero-length array and carries on to the insert.
            b = FileToBlob(picPath, gBytes)
            If b Is Nothing Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Dim iLen As Integer = b.Length
            'Save the document...
            cn.Open()
            TransactionOpen = True
            ' TransactionOpen is set before BeginTransaction, and the Catch block uses it to
            ' decide whether to roll back. This keeps the ID request and the insert together, so
            ' the second step failing undoes both.
            myTrans = cn.BeginTransaction

            Using cmd As New SqlClient.SqlCommand("q_GetNextSystemIDXP", cn, myTrans)
                cmd.CommandText = "q_GetNextSystemIDXP"               '  Stored procedure name
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@TableNm", "DocID")
                ' The procedure hands back the next identifier for the DocID table through this
                ' output parameter. That value becomes the new row's @DocID.
                cmd.Parameters.Add("@ReturnID", SqlDbType.Int).Direction = ParameterDirection.Output
                If cn.State <> ConnectionState.Open Then cn.Open()
                cmd.ExecuteNonQuery()  '  This runs the stored proc
                lSystemID = CnvNum(cmd.Parameters("@ReturnID").Value)
            End Using
            ' Get file extension
            Dim fileExt As String = System.IO.Path.GetExtension(saveas).Replace(".", "")
            ' Dir returns only the file name of the path just saved. For example, BuySellNo " 123
            ' " with saveas "C:\x\cam1.jpg" gives the description "~123_cam1.jpg".
            Dim fileName As String = FileSystem.Dir(saveas)
            Dim fileDesc As String = "~" & Trim(BuySellNo) & "_" & fileName
            Using cmd As New SqlClient.SqlCommand("q_eDock_InsertDocFromFile", cn, myTrans)
                cmd.CommandType = CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@DocID", lSystemID)
                cmd.Parameters.AddWithValue("@RefID", BuySellNo)
                cmd.Parameters.AddWithValue("@RefType", RefType)
                cmd.Parameters.AddWithValue("@DocName", DBNull.Value)
                cmd.Parameters.AddWithValue("@DocType", DBNull.Value)
                cmd.Parameters.AddWithValue("@CreatedDt", Now())
                cmd.Parameters.AddWithValue("@CreatedBy", GUSERID)
                cmd.Parameters.AddWithValue("@Desc1", fileDesc)
                cmd.Parameters.AddWithValue("@FileExt", fileExt)
                ' The blob is stored GZip-compressed, while @Blob_Size keeps the uncompressed
                ' length iLen. BlobToFile is later given that size to rebuild the file.
                cmd.Parameters.AddWithValue("@IsCompressed", "1")
                cmd.Parameters.AddWithValue("@Blob_Image", c.WriteBytes(b))
                cmd.Parameters.AddWithValue("@Blob_Size", iLen)
                cmd.Parameters.AddWithValue("@IncludeOnReport", DBNull.Value)
                cmd.Parameters.AddWithValue("@UserID", GUSERID)
                If cn.State <> ConnectionState.Open Then cn.Open()
                cmd.ExecuteNonQuery()
            End Using
            ' Commit comes only after both commands succeed. After it, TransactionOpen is cleared
            ' so the Catch block no longer tries to roll back.
            myTrans.Commit()
            TransactionOpen = False
            cn.Close()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' An error anywhere before Commit rolls back the ID request and the insert together.
            ' It then resets the cursor and reports through ErrorHandler.
            If TransactionOpen Then myTrans.Rollback()
            Cursor.Current = Cursors.Default
            ErrorHandler("General", "WebcamSave", Err.Description, Err.Number, Nothing)
        End Try
    End Sub

    Public Function WebcamConnect(ByVal c As AForge.Controls.VideoSourcePlayer) As Boolean
        Dim Connected As Boolean = False
        Try
            ' When webcam support is off, the user gets a message and the function returns False
            ' without touching the player.
            If GWEBCAM = False Then
                MsgBox("Webcam capability not enabled." & vbCrLf & vbCrLf & "Check settings.", vbOKOnly + MsgBoxStyle.Information, "Camera")
                GoTo exitfunction
            End If
            If Not videoDevice Is Nothing Then
                ' The device is set to the first capability in videoCapabilities when any exist.
                ' Otherwise it keeps its current resolution.
                If Not videoCapabilities Is Nothing Then
                    If videoCapabilities.Length > 0 Then
                        videoDevice.VideoResolution = videoCapabilities(0)
                    End If
                End If
                ' Connected becomes True only once a device is present and Start returns without
                ' throwing. With no videoDevice, the result is False and no message is shown.
                c.VideoSource = videoDevice
                c.Start()
                Connected = True
            End If
        Catch ex As Exception
            ErrorHandler("General", "WebcamConnect", Err.Description, Err.Number, Nothing)
        End Try
exitfunction:
        Return Connected
    End Function

    Public Function FileToBlob(ByVal FilePath As String, Optional ByRef lBytes As Long = 0) As Byte()
        Dim bBytes() As Byte
        Try
            Dim oFI As New System.IO.FileInfo(FilePath)
            Using oFS As System.IO.FileStream = oFI.OpenRead()
                Dim lBytesRead As Long
                ' lBytes is ByRef, so the caller also receives the file length. WebcamSave passes
                ' gBytes for this.
                lBytes = oFS.Length

                ' ReDim to lBytes - 1 sizes the array to exactly the file length. A zero-byte file
                ' gives an empty array, and the Read is skipped.
                ReDim bBytes(lBytes - 1)
                If lBytes > 0 Then
                    lBytesRead = oFS.Read(bBytes, 0, lBytes)
                    oFS.Close()
                End If
                ' On any exception the function reports it and falls through with no return value,
                ' so the caller receives Nothing.
                Return bBytes
            End Using
        Catch ex As Exception
            ErrorHandler("General", "WebcamConnect", Err.Description, Err.Number, Nothing)
        End Try

    End Function

    'Take a blob and write to a file
    Public Sub BlobToFile(ByVal bytes() As Byte, ByVal size As Integer, ByVal filename As String)
        Try
            ' The reader reverses the GZip compression that WebcamSave applied and writes the
            ' result to filename. size is the uncompressed length stored in Blob_Size.
            Dim w As New GZipFile.GZipStreamReader
            ' Failures are swallowed silently. Callers detect a missing result by checking
            ' FileExists on the target path afterwards.
            w.ReadBytes(bytes, size, filename)
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' The return value is "TrueQ" when the current user may open the BUYSELL record. Otherwise it
    ''' is the LockedBy value of the last row returned, which the caller can show as the holder.
    ''' </summary>
    Public Function CheckLock(ByRef objectID As String) As String
        Dim drL As SqlClient.SqlDataReader
        Dim cmdL As SqlClient.SqlCommand
        Dim LockFlag As Char
        Dim LockedBy As String
        Try
            cmdL = New SqlClient.SqlCommand("q_CheckObjectOpen", cn)
            With cmdL
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@ObjectNm", "BUYSELL")
                .Parameters.AddWithValue("@ObjectID", objectID)
            End With


            If cn.State <> ConnectionState.Open Then cn.Open()
            drL = cmdL.ExecuteReader
            ' A row naming GUSERID as holder grants access at once, whatever rows follow.
            ' Otherwise only the last row's flag and holder are kept after the loop.
            While drL.Read
                LockFlag = CnvText(drL.Item(0))
                LockedBy = CnvText(drL.Item(1))
                If LockedBy = GUSERID Then
                    'it says we have the lock so we probably crashed and are getting back in. Allow access
                    drL = Nothing
                    cn.Close()
                    Return "TrueQ"
                End If
            End While
            drL = Nothing
            cn.Close()
            ' With no rows, LockFlag keeps its default Char and LockedBy stays Nothing, so the
            ' function returns Nothing. It also returns Nothing after an exception.
            If LockFlag = "1" Then 'Do I have a lock record on this object?
                Return "TrueQ"
            End If
            Return LockedBy

        Catch ex As Exception
            ErrorHandler("General", "CheckLock", ex.Message, 1, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works the same as CheckLock but for the SCALETICKET object, with the same "TrueQ" or
    ''' holder-name result.
    ''' </summary>
    Public Function CheckLockRec(ByRef objectID As String) As String
        Dim drL As SqlClient.SqlDataReader
        Dim cmdL As SqlClient.SqlCommand
        Dim LockFlag As Char
        Dim LockedBy As String
        Try
            cmdL = New SqlClient.SqlCommand("q_CheckObjectOpen", cn)
            With cmdL
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@ObjectNm", "SCALETICKET")
                .Parameters.AddWithValue("@ObjectID", objectID)
            End With


            If cn.State <> ConnectionState.Open Then cn.Open()
            drL = cmdL.ExecuteReader
            While drL.Read
                LockFlag = CnvText(drL.Item(0))
                LockedBy = CnvText(drL.Item(1))
                If LockedBy = GUSERID Then
                    'it says we have the lock so we probably crashed and are getting back in. Allow access
                    drL = Nothing
                    cn.Close()
                    Return "TrueQ"
                End If
            End While
            drL = Nothing
            cn.Close()
            If LockFlag = "1" Then 'Do I have a lock record on this object?
                Return "TrueQ"
            End If
            Return LockedBy

        Catch ex As Exception
            ErrorHandler("General", "CheckLock", ex.Message, 1, ex)
        End Try
    End Function


    Public Sub ReleaseLock(ByRef objectID As String)
        Dim drR As SqlClient.SqlDataReader
        Dim cmdR As SqlClient.SqlCommand
        Try
            cmdR = New SqlClient.SqlCommand("q_ReleaseObject", cn)
            With cmdR
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@ObjectNm", "BUYSELL")
                .Parameters.AddWithValue("@ObjectID", objectID)
            End With


            If cn.State <> ConnectionState.Open Then cn.Open()
            ' ExecuteReader is used only to run the procedure, and no rows are read. Closing cn
            ' afterwards ends the reader.
            drR = cmdR.ExecuteReader
            drR = Nothing
            cn.Close()
            ' The SCALETICKET lock with the same objectID is released right after the BUYSELL one.
            ' A single ReleaseLock call therefore clears both.
            ReleaseLockRec(objectID)

        Catch ex As Exception
            ErrorHandler("General", "ReleaseLock", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Releases only the SCALETICKET lock for objectID. ReleaseLock calls it after releasing the
    ''' matching BUYSELL lock.
    ''' </summary>
    Public Sub ReleaseLockRec(ByRef objectID As String)
        Dim drR As SqlClient.SqlDataReader
        Dim cmdR As SqlClient.SqlCommand
        Try
            cmdR = New SqlClient.SqlCommand("q_ReleaseObject", cn)
            With cmdR
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@ObjectNm", "SCALETICKET")
                .Parameters.AddWithValue("@ObjectID", objectID)
            End With


            If cn.State <> ConnectionState.Open Then cn.Open()
            drR = cmdR.ExecuteReader
            drR = Nothing
            cn.Close()

        Catch ex As Exception
            ErrorHandler("General", "ReleaseLock", ex.Message, 1, ex)
        End Try
    End Sub

    Public Sub ReleaseUserLocks()
        Dim drR As SqlClient.SqlDataReader
        Dim cmdR As SqlClient.SqlCommand
        Try
            ' Removes every lock held by GUSERID in one call, whatever object or ID it covers.
            cmdR = New SqlClient.SqlCommand("q_ClearUserLocks", cn)
            With cmdR
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@UserID", GUSERID)
            End With


            If cn.State <> ConnectionState.Open Then cn.Open()
            drR = cmdR.ExecuteReader
            drR = Nothing
            cn.Close()

        Catch ex As Exception
            ErrorHandler("General", "ReleaseLock", ex.Message, 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the procedure to grant the current user a writable BUYSELL lock. The answer is True
    ''' when a returned row names GUSERID, or when the last row's flag is "1".
    ''' </summary>
    Public Function CreateLock(ByRef objectID As String) As Boolean
        Dim drL As SqlClient.SqlDataReader
        Dim cmdL As SqlClient.SqlCommand
        Dim LockFlag As String
        Dim LockedBy As String
        Try
            cmdL = New SqlClient.SqlCommand("q_RequestWritableObject", cn)
            With cmdL
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@ObjectNm", "BUYSELL")
                .Parameters.AddWithValue("@ObjectID", objectID)
                .Parameters.AddWithValue("@UserID", GUSERID)
            End With
            If cn.State <> ConnectionState.Open Then cn.Open()
            drL = cmdL.ExecuteReader
            While drL.Read
                LockFlag = CnvText(drL.Item(0))
                LockedBy = CnvText(drL.Item(1))
                If LockedBy = GUSERID Then
                    'it says we have the lock so we probably crashed and are getting back in. Allow access
                    drL = Nothing
                    cn.Close()
                    Return True
                End If
            End While
            drL = Nothing
            cn.Close()

            ' With no rows LockFlag is Nothing, so the answer is False. An exception also yields
            ' False, the Boolean default, after ErrorHandler has run.
            If LockFlag = "1" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErrorHandler("General", "CheckLock", ex.Message, 1, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same request as CreateLock but for the SCALETICKET object, so one ID can be locked under
    ''' both names.
    ''' </summary>
    Public Function CreateLockRec(ByRef objectID As String) As Boolean
        Dim drL As SqlClient.SqlDataReader
        Dim cmdL As SqlClient.SqlCommand
        Dim LockFlag As String
        Dim LockedBy As String
        Try
            cmdL = New SqlClient.SqlCommand("q_RequestWritableObject", cn)
            With cmdL
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@ObjectNm", "SCALETICKET")
                .Parameters.AddWithValue("@ObjectID", objectID)
                .Parameters.AddWithValue("@UserID", GUSERID)
            End With
            If cn.State <> ConnectionState.Open Then cn.Open()
            drL = cmdL.ExecuteReader
            While drL.Read
                LockFlag = CnvText(drL.Item(0))
                LockedBy = CnvText(drL.Item(1))
                If LockedBy = GUSERID Then
                    'it says we have the lock so we probably crashed and are getting back in. Allow access
                    drL = Nothing
                    cn.Close()
                    Return True
                End If
            End While
            drL = Nothing
            cn.Close()

            If LockFlag = "1" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErrorHandler("General", "CheckLock", ex.Message, 1, ex)
        End Try

    End Function

    Public Sub ClearAllLocks()
        Dim drL As SqlClient.SqlDataReader
        Dim cmdL As SqlClient.SqlCommand
        ' The filter matches only rows whose Object is 'EDOCK'. Lock rows stored under any other
        ' object name are left in place.
        Dim strSQl As String = "DELETE FROM SystemLocking where Object = 'EDOCK'"
        Try
            ' cn.Open is called unconditionally here, so the connection must be closed on entry.
            ' Otherwise Open throws and the delete never runs.
            cn.Open()
            cmdL = New SqlClient.SqlCommand(strSQl, cn)
            drL = cmdL.ExecuteReader
            cn.Close()
            drL = Nothing

        Catch ex As Exception
            ErrorHandler("General", "ClearAllLocks", ex.Message, 1, ex)
        End Try

    End Sub

    Public Sub GetTicketImages(ByVal TicketNo As Integer, ByRef ImageFiles As String(,))
        Dim cmdD As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim counter As Integer
        Dim fileName As String
        Dim filePath As String
        Dim fileExt As String

        Try
            ' A ticket number of 0 returns at once and leaves ImageFiles as the caller passed it.
            ' The same happens when the procedure returns no rows.
            If TicketNo = 0 Then Exit Sub
            cmdD = New SqlClient.SqlCommand("q_eDock_GetDocumentImage", cn)
            With cmdD
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@TicketNo", TicketNo)
            End With

            If cn.State <> ConnectionState.Open Then cn.Open()
            dr = cmdD.ExecuteReader
            counter = 0
            If dr.HasRows Then
                With dr
                    Do While dr.Read
                        fileName = CnvText(dr(11))
                        If fileName = "" Then
                            ' Column 11 holds the stored file name. Without one, a name is built
                            ' from the ticket, column 0 and the extension in column 12. For
                            ' example, ticket 42, column 0 "7" and column 12 "pdf" give
                            ' "<temp>~42_eDockImg7.pdf".
                            filePath = System.IO.Path.GetTempPath & "~" & Trim(CStr(TicketNo)) & "_eDockImg" & Trim(CnvText(dr(0))) & "." & Trim(CnvText(dr(12)))
                        Else
                            filePath = System.IO.Path.GetTempPath & fileName
                        End If
                        ' Each document is written to a temp file before anything else. A failed
                        ' write leaves no file, so the FileExists check below skips that row
                        ' without adding an entry.
                        BlobToFile(dr.Item("Blob_Image"), dr.Item("Blob_Size"), filePath)
                        'end file mgt

                        'Check if this is a file type that is not supported in the viewer
                        fileExt = System.IO.Path.GetExtension(filePath).Replace(".", "")
                        If FileExists(filePath) Then
                            ' PDF, MSG, JPG, JPEG, GIF, PNG, TIF and TIFF are listed here
                            ' (case-insensitive) and are added without a prompt.
                            If fileExt.ToUpper <> "PDF" And fileExt.ToUpper <> "MSG" And fileExt.ToUpper <> "JPG" And fileExt.ToUpper <> "JPEG" And fileExt.ToUpper <> "GIF" And fileExt.ToUpper <> "PNG" And fileExt.ToUpper <> "TIF" And fileExt.ToUpper <> "TIFF" Then
                                ' Files outside the viewer's list prompt first. Answering No stops
                                ' the whole loop, and entries already added stay in ImageFiles.
                                If MsgBox(fileName & " has been opened and the form has not been saved.  Any changes will be lost.  Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then dr.Close() : cn.Close() : Exit Sub
                            End If
                            ' ReDim Preserve may only resize the last dimension, so the file count
                            ' runs along the second index: ImageFiles(0, n) holds the temp path and
                            ' ImageFiles(1, n) the document's first column.
                            ReDim Preserve ImageFiles(1, counter)
                            ' counter advances only when an entry is added, so the second index
                            ' runs from 0 with no gaps. For example, three written files fill
                            ' indexes 0 to 2.
                            ImageFiles(0, counter) = filePath
                            ImageFiles(1, counter) = CnvText(dr(0))
                            counter += 1
                        End If
                    Loop
                    .Close()
                    dr = Nothing
                End With
            End If
            cn.Close()
            dr = Nothing
            cn.Close()
        Catch ex As Exception
            ErrorHandler("General", "GetImage", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Passes refNo to the delete procedure and reads no result. Closing cn afterwards ends the
    ''' reader.
    ''' </summary>
    Public Sub DeleteImage(ByRef refNo As String)
        Dim cmdD As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            cmdD = New SqlClient.SqlCommand("q_eDock_DeleteDocumentImage", cn)
            With cmdD
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@RefNo", refNo)
            End With

            If cn.State <> ConnectionState.Open Then cn.Open()
            dr = cmdD.ExecuteReader

            dr = Nothing

            cn.Close()

        Catch ex As Exception
            ErrorHandler("General", "GetImage", ex.Message, 1, ex)
        End Try

    End Sub

    Public Sub GetImage(ByVal TicketNo As Integer, ByRef p() As PictureBox)
        Dim cmdD As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim counter As Integer
        Dim fileName As String
        Try
            If TicketNo = 0 Then Exit Sub
            cmdD = New SqlClient.SqlCommand("q_eDock_GetDocumentImage", cn)
            With cmdD
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@TicketNo", TicketNo)
            End With

            If cn.State <> ConnectionState.Open Then cn.Open()
            dr = cmdD.ExecuteReader
            ' Filling starts at index 1, so p(0) is never given an image by this routine.
            counter = 1
            If dr.HasRows Then
                With dr
                    Do While dr.Read
                        fileName = CnvText(dr(11))
                        ' The array grows to counter when it is missing or too short. ReDim
                        ' Preserve keeps the existing boxes, and the added element starts as
                        ' Nothing.
                        If p Is Nothing OrElse counter > p.GetUpperBound(0) Then ReDim Preserve p(counter)
                        If Not String.IsNullOrEmpty(fileName) Then
                            ' Rows without a stored file name, or with one lacking a dot, are
                            ' skipped entirely. This routine builds no fallback name, unlike
                            ' GetTicketImages.
                            If fileName.Contains(".") Then
                                ' The temp folder comes from the TEMP environment variable here,
                                ' while GetTicketImages uses Path.GetTempPath.
                                Dim FName As String = Environment.GetEnvironmentVariable("TEMP") & "\" & fileName
                                BlobToFile(dr.Item("Blob_Image"), dr.Item("Blob_Size"), FName)
                                Dim fileExt As String = System.IO.Path.GetExtension(FName).Replace(".", "")
                                If FileExists(FName) Then
                                    If fileExt.ToUpper <> "PDF" And fileExt.ToUpper <> "MSG" And fileExt.ToUpper <> "JPG" And fileExt.ToUpper <> "JPEG" And fileExt.ToUpper <> "GIF" And fileExt.ToUpper <> "PNG" And fileExt.ToUpper <> "TIF" And fileExt.ToUpper <> "TIFF" Then
                                        If MsgBox(fileName & " has been opened and the form has not been saved.  Any changes will be lost.  Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then dr.Close() : cn.Close() : Exit Sub
                                    End If
                                    ' Image.FromFile raises OutOfMemoryException for files GDI+
                                    ' cannot decode, such as PDF or MSG. Those rows are skipped,
                                    ' and because counter advances only after a successful load,
                                    ' the next image reuses the same box.
                                    Try
                                        p(counter).Image = Image.FromFile(FName)
                                        p(counter).SizeMode = PictureBoxSizeMode.Zoom
                                        counter += 1
                                    Catch exImg As OutOfMemoryException
                                    End Try
                                End If
                            End If
                        End If
                    Loop
                    .Close()
                    dr = Nothing
                End With
            End If
            cn.Close()
            dr = Nothing
            cn.Close()
        Catch ex As Exception
            ErrorHandler("General", "GetImage", ex.Message, 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Ends the on-screen keyboard that LaunchOSK or a text box started, if one runs, and forgets
    ''' it, so the next LaunchOSK starts a new one.
    ''' </summary>
    Public Sub CloseOSK()
        Try
            If oskProcess Is Nothing Then Exit Sub
            ' Kill is attempted only while the process still runs, because Kill throws on a
            ' process that has already ended. Close releases the process handle either way.
            If Not oskProcess.HasExited Then oskProcess.Kill()
            oskProcess.Close()
            oskProcess = Nothing
        Catch ex As Exception
            ErrorHandler("General", "CloseOSK", ex.Message, 1, ex)
        End Try
    End Sub

    Public Function GetSystemCurrency() As String
        Dim returnVal As String = ""
        Try
            ' Reads CurrCode from the SYSTEMINFO row with ID '00'. If several rows come back, the
            ' last value read wins.
            Dim strSql As String = "SELECT CurrCode FROM SYSTEMINFO WHERE ID = '00'"
            Dim cmd As SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            cmd = New SqlClient.SqlCommand(strSql, cn)
            ' The connection is opened unconditionally, so cn must be closed on entry. Any error
            ' is reported and the function returns the empty string it started with.
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                returnVal = CnvText(dr.Item(0))
            End While

            dr.Close()
            cn.Close()
            dr = Nothing
        Catch ex As Exception
            ErrorHandler("General", "GetSystemCurrency", Err.Description, Err.Number, Nothing)
        End Try
        Return returnVal
    End Function


End Module
