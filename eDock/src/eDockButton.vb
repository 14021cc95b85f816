''' <summary>
''' Flat, borderless Gainsboro button, 94 by 34, whose text color follows the mouse. The text is
''' white while the pointer is over the black hover background, black on press over dark gray and
''' after the pointer leaves, and white again on click.
''' </summary>
Public Class eDockButton
    Inherits Button

    Private Sub eDockButton_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.ForeColor = Color.White
        ' Refresh repaints at once, so the click's white text shows without waiting for the next
        ' paint.
        Me.Refresh()
    End Sub

    Private Sub MouseDownE(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        Me.ForeColor = Color.Black
    End Sub

    Private Sub MouseEnterE(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Me.ForeColor = Color.White
    End Sub

    Private Sub MouseLeaveE(sender As Object, e As EventArgs) Handles Me.MouseLeave
        Me.ForeColor = Color.Black
    End Sub


    Public Sub New()
        Me.UseVisualStyleBackColor = False
        Me.Width = 94
        Me.Height = 34
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        Me.FlatAppearance.MouseDownBackColor = Color.DarkGray
        Me.FlatAppearance.MouseOverBackColor = Color.Black
        Me.Font = New Drawing.Font("Segoe UI Light", 8.5, FontStyle.Bold, GraphicsUnit.Point)
        Me.BackColor = Color.Gainsboro
        Me.TextAlign = ContentAlignment.MiddleCenter
    End Sub

End Class
