' Stands in for ComponentOne's WinForms print preview (C1.Win.C1Preview), which can't be had here.
' This is a plain working replacement written from eDock's calls: a control that shows the pages
' of a C1Report or C1PrintDocument. It draws them itself in a scrolling Panel, with the painter
' that also prints them: WinForms' PrintPreviewControl under Mono shows nothing but an error box
' when no printer is installed.
Imports System.Drawing
Imports System.Windows.Forms
Imports C1.C1Preview

Namespace C1.Win.C1Preview

    Public Enum ZoomModeEnum
        ActualSize
        PageWidth
    End Enum

    Public Enum ShowRulersFlags
        None = 0
        Neither = 0
    End Enum

    ''' <summary>The page view: the pages one under another.</summary>
    Public Class C1PreviewPane
        Inherits Panel

        Private Const Gap As Integer = 10
        Private _zoomMode As ZoomModeEnum
        Private Pages As New List(Of DocPage)

        Public Sub New()
            AutoScroll = True
            DoubleBuffered = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Property ZoomMode As ZoomModeEnum
            Get
                Return _zoomMode
            End Get
            Set(value As ZoomModeEnum)
                _zoomMode = value
                UpdateScrollSize()
            End Set
        End Property

        ' No rulers are drawn (eDock always turns them off), so the value is only kept.
        Public Property ShowRulers As ShowRulersFlags

        Friend Sub ShowPages(pages As List(Of DocPage))
            Me.Pages = pages
            UpdateScrollSize()
        End Sub

        ''' <summary>Scrolls page i (from 0) to the top.</summary>
        Friend Sub ShowPage(i As Integer)
            Dim y As Single = 0
            For n As Integer = 0 To Math.Min(i, Pages.Count) - 1
                y += Pages(n).Height * PixelsPerUnit() + Gap
            Next
            AutoScrollPosition = New Point(0, CInt(y))
        End Sub

        ' Screen pixels per hundredth of an inch.
        Private Function PixelsPerUnit() As Single
            If _zoomMode = ZoomModeEnum.PageWidth AndAlso Pages.Count > 0 Then
                Return Math.Max(0.05F, (ClientSize.Width - 2 * Gap) / Pages(0).Width)
            End If
            Using g As Graphics = CreateGraphics()
                Return g.DpiX / 100
            End Using
        End Function

        Private Sub UpdateScrollSize()
            Dim s As Single = PixelsPerUnit(), w As Single = 0, h As Single = Gap
            For Each p As DocPage In Pages
                w = Math.Max(w, p.Width * s)
                h += p.Height * s + Gap
            Next
            AutoScrollMinSize = New Size(If(_zoomMode = ZoomModeEnum.PageWidth, 0, CInt(w) + 2 * Gap), CInt(h))
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollSize()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim s As Single = PixelsPerUnit()
            Dim y As Single = Gap + AutoScrollPosition.Y
            For Each p As DocPage In Pages
                Dim r As New RectangleF(Gap + AutoScrollPosition.X, y, p.Width * s, p.Height * s)
                g.FillRectangle(Brushes.White, r)
                g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                ' Units of a hundredth of an inch at the page's corner.
                Dim state As Drawing2D.GraphicsState = g.Save()
                g.TranslateTransform(r.X, r.Y)
                g.ScaleTransform(s, s)
                g.SetClip(New RectangleF(0, 0, p.Width, p.Height))
                PagePainter.Draw(g, p)
                g.Restore(state)
                y += r.Height + Gap
            Next
        End Sub
    End Class

    Public Class C1PrintPreviewControl
        Inherits UserControl

        Public ReadOnly Property PreviewPane As New C1PreviewPane With {.Dock = DockStyle.Fill}
        ' The navigation panel: a page number box.
        Private ReadOnly NavPanel As New Panel With {.Dock = DockStyle.Left, .Width = 60}
        Private ReadOnly PageBox As New NumericUpDown With {.Dock = DockStyle.Top, .Minimum = 1}
        Private _navigationPanelVisible As Boolean = True

        Public Sub New()
            NavPanel.Controls.Add(PageBox)
            Controls.Add(PreviewPane)
            Controls.Add(NavPanel)
            AddHandler PageBox.ValueChanged, Sub() PreviewPane.ShowPage(CInt(PageBox.Value) - 1)
        End Sub

        Public Property NavigationPanelVisible As Boolean
            Get
                Return _navigationPanelVisible
            End Get
            Set(value As Boolean)
                _navigationPanelVisible = value
                NavPanel.Visible = value
            End Set
        End Property

        ''' <summary>A C1Report or a C1PrintDocument; shown at the next Refresh.</summary>
        Public Property Document As Object

        ''' <summary>Lays the document out now (reading the report's data) and redraws it.</summary>
        Public Overrides Sub Refresh()
            Dim pages As List(Of DocPage) = PagePainter.PagesOf(Document)
            PageBox.Maximum = Math.Max(1, pages.Count)
            PreviewPane.ShowPages(pages)
            MyBase.Refresh()
        End Sub
    End Class

End Namespace
