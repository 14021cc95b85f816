' Stand-in for AForge.NET's DirectShow video capture (AForge.Video.DirectShow). The real library
' can't be had here (DirectShow is Windows only); this is a plain working replacement written from
' eDock's calls: one stand-in camera whose frames are generated pictures (name and time).
Imports System.Drawing
Imports System.Threading

Namespace AForge.Video.DirectShow

    Public Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As New Guid("860BB310-5D01-11D0-BD3B-00A0C911CE86")
    End Class

    Public Class FilterInfo
        Public Property Name As String
        Public Property MonikerString As String
    End Class

    ''' <summary>The devices of a category; here one stand-in camera for video input.</summary>
    Public Class FilterInfoCollection
        Inherits List(Of FilterInfo)

        Public Sub New(category As Guid)
            If category = FilterCategory.VideoInputDevice Then
                Add(New FilterInfo With {.Name = "Stand-in Camera", .MonikerString = "@device:stand-in:camera0"})
            End If
        End Sub
    End Class

    Public Class VideoCapabilities
        Public Property FrameSize As Size
    End Class

    ''' <summary>A camera whose capture thread raises a generated frame about ten times a second.</summary>
    Public Class VideoCaptureDevice
        Private ReadOnly name As String
        Private worker As Thread
        Private stopping As Boolean
        Friend Event NewFrame(sender As Object, frame As Bitmap)

        Public Sub New(deviceMoniker As String)
            name = deviceMoniker
            For Each d As FilterInfo In New FilterInfoCollection(FilterCategory.VideoInputDevice)
                If d.MonikerString = deviceMoniker Then name = d.Name
            Next
            VideoCapabilities = {New VideoCapabilities With {.FrameSize = New Size(640, 480)}}
            VideoResolution = VideoCapabilities(0)
        End Sub

        Public ReadOnly Property VideoCapabilities As VideoCapabilities()
        Public Property VideoResolution As VideoCapabilities

        Friend Sub Start()
            If worker IsNot Nothing AndAlso worker.IsAlive Then Exit Sub
            stopping = False
            worker = New Thread(AddressOf Run) With {.IsBackground = True}
            worker.Start()
        End Sub

        Friend Sub SignalToStop()
            stopping = True
        End Sub

        Friend Sub WaitForStop()
            If worker IsNot Nothing Then worker.Join()
            worker = Nothing
        End Sub

        Private Sub Run()
            Dim n As Integer = 0
            Do Until stopping
                Dim sz As Size = VideoResolution.FrameSize
                Dim bmp As New Bitmap(sz.Width, sz.Height)
                Using g As Graphics = Graphics.FromImage(bmp), f As New Font("Arial", sz.Height \ 16)
                    g.Clear(Color.FromArgb(40, 60 + n Mod 40, 90))
                    g.DrawString(name, f, Brushes.White, 10, 10)
                    g.DrawString(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.f"), f, Brushes.Yellow, 10, 20 + f.Height)
                End Using
                RaiseEvent NewFrame(Me, bmp)
                bmp.Dispose()
                n += 1
                Thread.Sleep(100)
            Loop
        End Sub
    End Class

End Namespace
