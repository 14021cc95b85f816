' Shows the photos attached to one ticket as a thumbnail list, enlarges the selected photo, and
' lets the user capture, save or delete webcam photos. The constructor sizes the form, then calls
' GetImages, which fills imageFileLocations through GetTicketImages, using f.ID or f.ShipID
' according to mode, and rebuilds ImageList1 and ListView1 from it. The same index i links a list
' item, its ImageList image and its column in imageFileLocations. SetMode switches the visible
' controls between enlarged-image view and live webcam view.
Imports System.IO

Public Class frmPictureHomevb
    Private f As frmMain
    Private mode As String
    ''' <summary>
    ''' Two-row table, one column per photo: row 0 holds the file path that is loaded, and row 1
    ''' holds the value handed to DeleteImage. An empty path in (0, 0) means there are no photos.
    ''' </summary>
    Private imageFileLocations(1, 0) As String
    ''' <summary>
    ''' f is kept so that later calls can read the current ID and ShipID and the webcam settings
    ''' controls from it.
    ''' </summary>
    Sub New(ByRef f As frmMain, ByRef mode As String)

        Me.f = f
        Me.mode = mode
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim ch As New ColumnHeader
        ' A single untitled column; GetImages sets its width to 175 so each thumbnail row fills
        ' it.
        ch.Text = ""
        ch.Name = "col1"
        Me.ListView1.Columns.Add(ch)

        ' Unchecked gives a fixed-size window whose state is restored from the saved setting, with
        ' a default of 0 (Normal). Checked gives a borderless, maximised form.
        If f.chkWindowMode.Checked = False Then  ' maximised
            Me.WindowState = CInt(GetSetting("eDock", "Window", "Maximized", 0))
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Width = 1167
            Me.Height = 761

        Else  ' WINDOW MODE
            Me.WindowState = FormWindowState.Maximized
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        End If

        ' width 196
        ' min width 179

        Me.ListView1.Width = 196

        ' The column must already be added, because GetImages sets Columns.Item(0).Width.
        Call GetImages()

        AddHandler cmdDelete.Click, AddressOf cmdDelete_Click
    End Sub

    Sub GetImages()
        Try
            ' The enlarged image is disposed first, because Image.FromFile keeps its file locked
            ' until the image is disposed.
            If pbEnlarge.Image IsNot Nothing Then
                pbEnlarge.Image.Dispose()
                pbEnlarge.Visible = False
            End If
            ' Resets the table to a single empty column, so if GetTicketImages adds nothing, (0,
            ' 0) stays "" and the loop below is skipped.
            ReDim imageFileLocations(1, 0)
            imageFileLocations(0, 0) = ""
            imageFileLocations(1, 0) = ""

            ListView1.Items.Clear()
            ImageList1.Images.Clear()
            ' PR and R read f.ID, and PS and S read f.ShipID. Any other mode loads nothing.
            If mode = "PR" Then
                GetTicketImages(CInt(f.ID), imageFileLocations)
                txtTicketNo.Text = f.ID
            ElseIf mode = "PS" Then
                GetTicketImages(CInt(f.ShipID), imageFileLocations)
                txtTicketNo.Text = f.ShipID
            ElseIf mode = "R" Then
                GetTicketImages(CInt(f.ID), imageFileLocations)
                txtTicketNo.Text = f.ID
            ElseIf mode = "S" Then
                GetTicketImages(CInt(f.ShipID), imageFileLocations)
                txtTicketNo.Text = f.ShipID
            End If

            If imageFileLocations(0, 0) <> "" Then
                Dim i As Integer = 0
                Dim val As String
                Dim itm As ListViewItem
                Dim y As Integer
                For Each val In imageFileLocations
                    ' For Each on a 2-D array visits every cell of both rows, so the loop stops
                    ' after half of them. For example, 3 photos give Length 6, and the loop exits
                    ' when i reaches 3.
                    If i >= imageFileLocations.Length / 2 Then Exit For

                    itm = New ListViewItem("")
                    itm.ImageIndex = i
                    ' Copying into a new Bitmap lets the Using block dispose the original and
                    ' release the file.
                    Using img As Image = Image.FromFile(imageFileLocations(0, i))
                        ImageList1.Images.Add(New Bitmap(img))
                    End Using
                    Me.ListView1.Items.Add(itm)
                    Me.ListView1.Items.Item(i).Text = ""
                    ' Each row is taken as 175 px high, so y estimates the full list height. With
                    ' 4 items, y is 700.
                    y = (ListView1.Items.Count * 175)

                    ' When the rows overflow the list while it is narrow (179), the list is
                    ' widened by 17 px so that the vertical scrollbar does not cover the
                    ' thumbnails.
                    If y > ListView1.Height And ListView1.Width = 179 Then
                        ' adjust width
                        ListView1.Size = New Size(ListView1.Width + 17, ListView1.Height)
                    End If
                    i = i + 1
                Next
                y = (ListView1.Items.Count * 175)
                ' Once every row fits, the list shrinks back from 196 to 179.
                If y < ListView1.Height And ListView1.Width = 196 Then
                    ' adjust width
                    ListView1.Size = New Size(ListView1.Width - 17, ListView1.Height)
                End If

            End If
            Me.ListView1.Columns.Item(0).Width = 175
            Me.ListView1.SmallImageList = ImageList1
        Catch ex As Exception
            ErrorHandler("frmPictureHome", "GetImages", Err.Description, Err.Number, Nothing)
        End Try
    End Sub

    Public Function WebcamConnect(ByVal p As AForge.Controls.VideoSourcePlayer) As Boolean
        WebcamConnect = False

        Try
            ' Shows a message and returns False when webcam support is off or no device was
            ' listed.
            If GWEBCAM = False Or f.cboWebcamList.cb.SelectedItem.ToString = "No devices found" Then
                MsgBox("Webcam capability not enabled." & vbCrLf & vbCrLf & "Check settings.", vbInformation, "Camera")
                Exit Function
            End If


            ' Uses the first reported capability as the resolution. The function returns True only
            ' when a device exists and playback has started.
            If Not videoDevice Is Nothing Then
                If Not videoCapabilities Is Nothing Then
                    If videoCapabilities.Length > 0 Then
                        videoDevice.VideoResolution = videoCapabilities(0)
                    End If

                End If
                p.VideoSource = videoDevice
                p.Start()
                WebcamConnect = True
            End If

        Catch ex As Exception
            ErrorHandler("frmPictureHome", "WebcamConnect", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    Private Sub cmdTakePhoto_Click(sender As Object, e As EventArgs) Handles cmdTakePhoto.Click
        If GWEBCAM = False Or f.cboWebcamList.cb.SelectedItem.ToString = "No devices found" Then
            MsgBox("Webcam capability not enabled." & vbCrLf & vbCrLf & "Check settings.", vbInformation, "Camera")
        Else
            ' This calls General.WebcamConnect, not this form's method.
            General.WebcamConnect(Me.picItemCapture)
            If GWEBCAM = True Then
                SetMode("WEBCAM")
            End If
        End If
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        WebcamDisconnect(Me.picItemCapture)
        Me.Hide()
    End Sub

    Private Sub SelectItem(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If ListView1.SelectedIndices.Count > 0 Then
                cmdDelete.Enabled = True
                Dim oldImage As Image = pbEnlarge.Image
                ' The selected index is used directly as a column in imageFileLocations, which
                ' holds because GetImages adds the items in table order. The old image is disposed
                ' only after it has been replaced.
                pbEnlarge.Image = Image.FromFile(Me.imageFileLocations(0, CInt(Me.ListView1.SelectedIndices(0).ToString)).ToString)
                If oldImage IsNot Nothing Then oldImage.Dispose()
                pbEnlarge.SizeMode = PictureBoxSizeMode.Zoom
                SetMode("IMAGE")
            Else
                cmdDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorHandler("frmPictureHome", "Image Selected", Err.Description, Err.Number, Nothing)
        End Try
    End Sub

    Private Sub cmdPicCapture_Click(sender As Object, e As EventArgs) Handles cmdPicCapture.Click
        Dim bitmap As System.Drawing.Bitmap
        ' The current frame becomes the enlarged image. Save stays disabled until a frame has been
        ' captured this way.
        bitmap = Me.picItemCapture.GetCurrentVideoFrame
        Me.pbEnlarge.SizeMode = PictureBoxSizeMode.Zoom
        pbEnlarge.Image = bitmap
        Me.picItemCapture.Visible = False
        Me.pbEnlarge.Visible = True
        Me.cmdTakePhoto.Visible = True
        Me.cmdPicCapture.Visible = False
        Me.cmdPicCapSave.Enabled = True
    End Sub

    Private Sub cmdPicCapSave_Click(sender As Object, e As EventArgs) Handles cmdPicCapSave.Click
        ' Saves to a fixed file name in the application data folder. CreateDirectory makes sure
        ' the folder exists before the path is built.
        Dim filePath As String = Path.Combine(Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)).FullName, "eDockImgQ.jpg")
        If mode = "PR" Or mode = "R" Then
            ' Receiving modes pass "D" with f.ID, and shipping modes pass "W" with f.ShipID.
            WebcamSave(filePath, f.ID, Me.pbEnlarge, Me.picItemCapture, "D")
        ElseIf mode = "PS" Or mode = "S" Then
            WebcamSave(filePath, f.ShipID, Me.pbEnlarge, Me.picItemCapture, "W")
        End If

        WebcamDisconnect(Me.picItemCapture)
        Me.cmdDelete.Enabled = True
        ' Reloads the list, then focuses and selects the last item, which also loads it into
        ' pbEnlarge through SelectItem.
        Call GetImages()
        Me.ListView1.Focus()
        Me.ListView1.Items.Item(ListView1.Items.Count - 1).Focused = True
        Me.ListView1.FocusedItem = ListView1.Items.Item(ListView1.Items.Count - 1)
        Me.ListView1.Items.Item(ListView1.Items.Count - 1).Selected = True

    End Sub

    ''' <summary>
    ''' Deletes the selected photo from the database, then shows the list again.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        ' Row 1 of the selected photo's column identifies it for DeleteImage.
        DeleteImage(imageFileLocations(1, ListView1.SelectedIndices(0)))
        GetImages()
    End Sub

    ''' <summary>
    ''' Leaves capture without saving: the enlarged view returns and Save is disabled again.
    ''' </summary>
    Private Sub cmdPicCapClear_Click(sender As Object, e As EventArgs) Handles cmdPicCapClear.Click
        Me.pbEnlarge.Visible = True
        Me.picItemCapture.Visible = False
        Me.cmdPicCapSave.Enabled = False
        Me.cmdPicCapture.Visible = False
        Me.cmdTakePhoto.Visible = True
    End Sub

    ''' <summary>
    ''' Any value other than IMAGE or WEBCAM changes nothing.
    ''' </summary>
    Private Sub SetMode(ByVal newMode As String)

        If newMode = "IMAGE" Then ' image
            Me.cmdTakePhoto.Visible = True
            Me.cmdDelete.Visible = True
            Me.pbEnlarge.Visible = True
            Me.cmdPicCapture.Visible = False
            Me.cmdPicCapClear.Visible = False
            Me.cmdPicCapSave.Visible = False
            Me.picItemCapture.Visible = False
        ElseIf newMode = "WEBCAM" Then   ' webcam
            Me.cmdTakePhoto.Visible = False
            Me.cmdDelete.Visible = False
            Me.cmdDelete.Enabled = False
            Me.pbEnlarge.Visible = False
            Me.cmdPicCapture.Visible = True
            Me.cmdPicCapClear.Visible = True
            Me.cmdPicCapSave.Visible = True
            Me.picItemCapture.Visible = True
            Me.cmdPicCapSave.Enabled = False
        End If
    End Sub

    Public Sub ListViewItemAdded() Handles ListView1.SizeChanged

        ' This is just a pain to scroll right so adjust controls to make it
        ' much easier for user.
        Dim x As Integer = (ListView1.Items.Count * 175)

        ' Uses the same 175-px-per-row rule as GetImages. Resizing raises SizeChanged again, but
        ' at the new width neither branch matches, so the handler does not loop.
        If x > ListView1.Height And ListView1.Width = 179 Then
            ' adjust width
            ListView1.Size = New Size(ListView1.Width + 17, ListView1.Height)
        ElseIf x < ListView1.Height And ListView1.Width = 196 Then
            ListView1.Size = New Size(ListView1.Width - 17, ListView1.Height)
        End If

    End Sub
End Class
