' Stand-in for AForge.NET's VideoSourcePlayer control (AForge.Controls). The real library can't be
' had here; this is a plain working replacement written from eDock's calls: a Control that shows
' the frames of its VideoCaptureDevice and hands out a copy of the one shown.
Imports System.Drawing
Imports System.Windows.Forms
Imports AForge.Video.DirectShow

Namespace AForge.Controls

    Public Class VideoSourcePlayer
        Inherits Control

        Private source As VideoCaptureDevice
        Private current As Bitmap
        Private ReadOnly frameLock As New Object

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.FromArgb(64, 64, 64)
        End Sub

        Public Property BorderColor As Color = Color.Black

        Public Property VideoSource As VideoCaptureDevice
            Get
                Return source
            End Get
            Set(value As VideoCaptureDevice)
                If source IsNot Nothing Then RemoveHandler source.NewFrame, AddressOf OnNewFrame
                source = value
                If source IsNot Nothing Then AddHandler source.NewFrame, AddressOf OnNewFrame
                SyncLock frameLock
                    If current IsNot Nothing Then current.Dispose()
                    current = Nothing
                End SyncLock
                Invalidate()
            End Set
        End Property

        Public Sub Start()
            If source IsNot Nothing Then source.Start()
        End Sub

        Public Sub SignalToStop()
            If source IsNot Nothing Then source.SignalToStop()
        End Sub

        Public Sub WaitForStop()
            If source IsNot Nothing Then source.WaitForStop()
        End Sub

        ''' <summary>A copy of the frame now shown, or Nothing before the first one.</summary>
        Public Function GetCurrentVideoFrame() As Bitmap
            SyncLock frameLock
                If current Is Nothing Then Return Nothing
                Return New Bitmap(current)
            End SyncLock
        End Function

        Private Sub OnNewFrame(sender As Object, frame As Bitmap)
            SyncLock frameLock
                If current IsNot Nothing Then current.Dispose()
                current = New Bitmap(frame)
            End SyncLock
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf Invalidate))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = ClientRectangle
            SyncLock frameLock
                If current IsNot Nothing Then e.Graphics.DrawImage(current, r.X + 1, r.Y + 1, r.Width - 2, r.Height - 2)
            End SyncLock
            Using p As New Pen(BorderColor)
                e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub

    End Class

End Namespace
