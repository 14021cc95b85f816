' Paints a standard checkbox glyph over the base rendering, scaled to the control height and
' centred vertically at the left edge.
Imports System.Drawing
Imports System.Windows.Forms.VisualStyles.CheckBoxState
Imports System.Windows.Forms.VisualStyles

Public Class CheckBoxXP
    Inherits CheckBox
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim size As Integer = Me.Height * 0.75

        ' A height of 24 gives size 18 and top 12 - 9 = 3.
        Dim rect As New Rectangle(New Point(0, Me.Height / 2 - size / 2), New Drawing.Size(size, size))

        ControlPaint.DrawCheckBox(e.Graphics, rect, IIf(Me.Checked = True, ButtonState.Checked, ButtonState.Normal))

    End Sub

End Class
