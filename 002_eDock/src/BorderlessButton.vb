Public Class BorderlessButton

    Inherits Button

    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
        ' Runs after the base paint so the back-colour outline covers the drawn border.
        pevent.Graphics.DrawRectangle(New Pen(Me.BackColor, 1.0F), Me.ClientRectangle)
    End Sub
End Class
