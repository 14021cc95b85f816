Imports Xunit

' Ticket photos: the photo window (frmPictureHomevb) as frmMain's image buttons open it,
' on the stand-in camera (stubs/AForge) switched on in Settings, against the SQL Server stand-in.
' Seed tickets 1903 (receiving) and 1904 (shipping); every test leaves them without photos and puts
' the webcam settings back.
Public Class PhotoTests
    Private Const RcvTicket As String = "1903"
    Private Const ShipTicket As String = "1904"

    ' Settings: chkWebcam on (it saves Webcam and WebcamIndex in the registry); the old values are
    ' put back by Restore.
    Private Function WebcamOn(f As frmMain) As String()
        Dim old() As String = {GetSetting("eDock", "Settings", "Webcam", ""), GetSetting("eDock", "Settings", "WebcamIndex", "")}
        f.chkWebcam.Checked = True
        Assert.True(GWEBCAM)
        Return old
    End Function

    Private Sub Restore(f As frmMain, old() As String, ParamArray tickets() As String)
        For Each t As String In tickets
            For Each docID As String In Photos(t)
                DeleteImage(docID)
            Next
        Next
        Dim names() As String = {"Webcam", "WebcamIndex"}
        For i As Integer = 0 To 1
            If old(i) = "" Then
                Try
                    DeleteSetting("eDock", "Settings", names(i))
                Catch
                End Try
            Else
                SaveSetting("eDock", "Settings", names(i), old(i))
            End If
        Next
        GWEBCAM = False
        f.Dispose()
    End Sub

    ' The document keys GetTicketImages lists for a ticket (row 1 of its array).
    Private Function Photos(ticket As String, Optional files As List(Of String) = Nothing) As List(Of String)
        Dim list(1, 0) As String
        GetTicketImages(CInt(ticket), list)
        Dim keys As New List(Of String)
        If list(0, 0) = "" Then Return keys
        For i As Integer = 0 To list.GetUpperBound(1)
            keys.Add(list(1, i))
            If files IsNot Nothing Then files.Add(list(0, i))
        Next
        Return keys
    End Function

    Private Sub WaitFor(cond As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        Do Until cond() OrElse Now > until
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(cond(), "timed out")
    End Sub

    Private Function HasFrame(p As AForge.Controls.VideoSourcePlayer) As Boolean
        Dim b As Drawing.Bitmap = p.GetCurrentVideoFrame()
        If b Is Nothing Then Return False
        b.Dispose()
        Return True
    End Function

    ' As cmdImages / cmdShipImages / cmdPRItemImages / cmdPSItemImages do: the ticket in ID or ShipID,
    ' the window opened with the button's mode.
    Private Function OpenWindow(f As frmMain, mode As String, ticket As String) As frmPictureHomevb
        If mode = "R" Or mode = "PR" Then f.ID = ticket Else f.ShipID = ticket
        Dim w As New frmPictureHomevb(f, mode)
        w.Show()
        Windows.Forms.Application.DoEvents()
        Return w
    End Function

    ' TAKE PHOTO, CAPTURE, SAVE in the window.
    Private Sub TakeAndSave(w As frmPictureHomevb)
        w.cmdTakePhoto.PerformClick()
        WaitFor(Function() HasFrame(w.picItemCapture))
        w.cmdPicCapture.PerformClick()
        Assert.True(w.cmdPicCapSave.Enabled)
        w.cmdPicCapSave.PerformClick()
        Windows.Forms.Application.DoEvents()
    End Sub

    ' A frame of the stand-in camera saved with WebcamSave, as cmdPicCapSave does.
    Private Sub SavePhoto(ticket As String, refType As String)
        Dim player As New AForge.Controls.VideoSourcePlayer
        Dim pb As New Windows.Forms.PictureBox
        Assert.True(General.WebcamConnect(player))
        WaitFor(Function() HasFrame(player))
        pb.Image = player.GetCurrentVideoFrame()
        WebcamSave(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "eDockImgQ.jpg"), ticket, pb, player, refType)
        WebcamDisconnect(player)
        pb.Image.Dispose()
    End Sub

    ' A photo taken in the window of a receiving ticket is stored gzip-compressed and comes
    ' back through BlobToFile byte for byte as the stamped JPEG WebcamSave wrote; the list shows it.
    <Fact>
    Public Sub PhotoTakenInTheWindowIsStoredAndReadBackByteForByte()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim old() As String = WebcamOn(f)
        Dim w As frmPictureHomevb = Nothing
        Try
            w = OpenWindow(f, "R", RcvTicket)
            Assert.Equal(0, w.ListView1.Items.Count)
            TakeAndSave(w)
            Assert.Equal(1, w.ListView1.Items.Count)
            Assert.True(w.ListView1.Items(0).Selected)
            Assert.True(w.pbEnlarge.Visible)

            Dim files As New List(Of String)
            Dim keys As List(Of String) = Photos(RcvTicket, files)
            Assert.Single(keys)
            Dim saved() As Byte = IO.File.ReadAllBytes(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "eDockImgQ.jpg"))
            Assert.Equal(saved, IO.File.ReadAllBytes(files(0)))

            Dim sql As String = If(GUSEIMAGEDATABASE, "SELECT Blob_Image, Blob_Size, RefType FROM valneFen_Documents.dbo.DocumentImage WHERE DocID = @DocID",
                                   "SELECT Blob_Image, Blob_Size, RefType FROM DocumentImage WHERE DocID = @DocID")
            Dim cmd As New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@DocID", CInt(keys(0)))
            cn.Open()
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            Assert.True(dr.Read)
            Dim blob() As Byte = dr("Blob_Image")
            Assert.Equal(New Byte() {&H1F, &H8B}, blob.Take(2).ToArray)
            Assert.Equal(saved.Length, CInt(dr("Blob_Size")))
            Assert.Equal("D", dr("RefType").ToString)
            dr.Close()
            cn.Close()
        Finally
            If w IsNot Nothing Then w.Dispose()
            Restore(f, old, RcvTicket)
        End Try
    End Sub

    ' The window lists a ticket's two photos as thumbnails and none for another ticket; a
    ' click on one enlarges it.
    <Fact>
    Public Sub WindowListsTheTicketsPhotosAndEnlargesOne()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim old() As String = WebcamOn(f)
        Dim w As frmPictureHomevb = Nothing, w2 As frmPictureHomevb = Nothing
        Try
            SavePhoto(RcvTicket, "D")
            SavePhoto(RcvTicket, "D")
            w = OpenWindow(f, "R", RcvTicket)
            Assert.Equal(RcvTicket, w.txtTicketNo.Text)
            Assert.Equal(2, w.ListView1.Items.Count)
            Assert.Equal(2, w.ImageList1.Images.Count)
            Assert.False(w.cmdDelete.Enabled)
            w.ListView1.Items(1).Selected = True
            Windows.Forms.Application.DoEvents()
            Assert.NotNull(w.pbEnlarge.Image)
            Assert.True(w.pbEnlarge.Visible)
            Assert.True(w.cmdDelete.Enabled)

            w2 = OpenWindow(f, "S", ShipTicket)
            Assert.Equal(ShipTicket, w2.txtTicketNo.Text)
            Assert.Equal(0, w2.ListView1.Items.Count)
        Finally
            If w IsNot Nothing Then w.Dispose()
            If w2 IsNot Nothing Then w2.Dispose()
            Restore(f, old, RcvTicket)
        End Try
    End Sub

    ' DELETE removes the selected photo; the list and the ticket keep the other.
    <Fact>
    Public Sub DeleteRemovesTheSelectedPhoto()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim old() As String = WebcamOn(f)
        Dim w As frmPictureHomevb = Nothing
        Try
            SavePhoto(RcvTicket, "D")
            SavePhoto(RcvTicket, "D")
            Dim keys As List(Of String) = Photos(RcvTicket)
            w = OpenWindow(f, "R", RcvTicket)
            w.ListView1.Items(0).Selected = True
            Windows.Forms.Application.DoEvents()
            w.cmdDelete.PerformClick()
            Windows.Forms.Application.DoEvents()
            Assert.Equal(1, w.ListView1.Items.Count)
            Assert.Equal({keys(1)}, Photos(RcvTicket).ToArray)
        Finally
            If w IsNot Nothing Then w.Dispose()
            Restore(f, old, RcvTicket)
        End Try
    End Sub

    ' Shipping, plant receiving and plant shipping windows (mode and reference as their
    ' buttons pass them) take, list and delete their own photos: receiving kinds as RefType D under
    ' ID, shipping kinds as W under ShipID.
    <Fact>
    Public Sub EachTicketKindTakesListsAndDeletesItsPhotos()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim old() As String = WebcamOn(f)
        Try
            For Each kind In {({"S", ShipTicket, "W"}), ({"PR", RcvTicket, "D"}), ({"PS", ShipTicket, "W"})}
                Dim w As frmPictureHomevb = OpenWindow(f, kind(0), kind(1))
                Try
                    Assert.Equal(0, w.ListView1.Items.Count)
                    TakeAndSave(w)
                    Assert.Equal(1, w.ListView1.Items.Count)
                    Dim keys As List(Of String) = Photos(kind(1))
                    Assert.Single(keys)
                    Dim cmd As New SqlClient.SqlCommand(If(GUSEIMAGEDATABASE, "SELECT RefType FROM valneFen_Documents.dbo.DocumentImage WHERE DocID = @DocID",
                                                          "SELECT RefType FROM DocumentImage WHERE DocID = @DocID"), cn)
                    cmd.Parameters.AddWithValue("@DocID", CInt(keys(0)))
                    cn.Open()
                    Assert.Equal(kind(2), cmd.ExecuteScalar().ToString)
                    cn.Close()
                    w.cmdDelete.PerformClick()
                    Windows.Forms.Application.DoEvents()
                    Assert.Equal(0, w.ListView1.Items.Count)
                    Assert.Empty(Photos(kind(1)))
                Finally
                    w.Dispose()
                End Try
            Next
        Finally
            Restore(f, old, RcvTicket, ShipTicket)
        End Try
    End Sub

    ' The rules the photos rest on: a stored blob that is not gzip comes back as it was stored
    ' (GZipStreamReader's error path), from BlobToFile and from a ticket's list; with the webcam
    ' switched off in Settings WebcamSave stores nothing; ticket 0 lists nothing.
    <Fact>
    Public Sub PlainBlobComesBackAsStoredAndNothingIsSavedWithTheWebcamOff()
        Dim f As frmMain = TestSession.LoggedOnMain()
        Dim old() As String = WebcamOn(f)
        Dim tmp As String = IO.Path.GetTempFileName
        Try
            Dim plain() As Byte = System.Text.Encoding.ASCII.GetBytes("not gzip: a plain stored picture")
            BlobToFile(plain, plain.Length, tmp)
            Assert.Equal(plain, IO.File.ReadAllBytes(tmp))

            Dim png() As Byte
            Using bmp As New Drawing.Bitmap(8, 8), ms As New IO.MemoryStream
                bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
                png = ms.ToArray
            End Using
            Dim cmd As New SqlClient.SqlCommand("q_GetNextSystemIDXP", cn) With {.CommandType = CommandType.StoredProcedure}
            cmd.Parameters.AddWithValue("@TableNm", "DocID")
            cmd.Parameters.Add("@ReturnID", SqlDbType.Int).Direction = ParameterDirection.Output
            cn.Open()
            cmd.ExecuteNonQuery()
            Dim docID As Integer = CInt(cmd.Parameters("@ReturnID").Value)
            cmd = New SqlClient.SqlCommand("q_eDock_InsertDocFromFile", cn) With {.CommandType = CommandType.StoredProcedure}
            For Each p In {({"@DocID", docID}), ({"@RefID", RcvTicket}), ({"@RefType", "D"}), ({"@CreatedDt", Now}), ({"@CreatedBy", GUSERID}),
                           ({"@Desc1", "plain"}), ({"@FileExt", "png"}), ({"@IsCompressed", "0"}), ({"@Blob_Image", png}), ({"@Blob_Size", png.Length}), ({"@UserID", GUSERID})}
                cmd.Parameters.AddWithValue(p(0), p(1))
            Next
            cmd.ExecuteNonQuery()
            cn.Close()
            Dim files As New List(Of String)
            Assert.Equal({CStr(docID)}, Photos(RcvTicket, files).ToArray)
            Assert.Equal(png, IO.File.ReadAllBytes(files(0)))

            f.chkWebcam.Checked = False
            Assert.False(GWEBCAM)
            Dim pb As New Windows.Forms.PictureBox With {.Image = New Drawing.Bitmap(8, 8)}
            WebcamSave(tmp, ShipTicket, pb, New AForge.Controls.VideoSourcePlayer, "W")
            Assert.Empty(Photos(ShipTicket))
            Assert.Empty(Photos("0"))
        Finally
            IO.File.Delete(tmp)
            Restore(f, old, RcvTicket, ShipTicket)
        End Try
    End Sub
End Class
