''' <summary>
''' After base painting, strokes a one-pixel back-colour rectangle around the client edge to hide
''' the border; the minus one keeps the right and bottom lines inside the area.
''' </summary>
Public Class BorderlessButton

    Inherits Button

    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
        Using outline As New Pen(Me.BackColor, 1.0F)
            pevent.Graphics.DrawRectangle(outline, Me.ClientRectangle.X, Me.ClientRectangle.Y, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)
        End Using
    End Sub
End Class
