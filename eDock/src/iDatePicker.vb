' Wraps a DateTimePicker in a bordered panel with a picture-box button, clipping the picker's own
' edges away. Clicking the control, panel or picture box focuses the picker and sends F4 to open
' its calendar. Hover and leave swap the button image between two list entries. Value changes are
' re-raised with this control as sender.
Imports System.ComponentModel

Public Class iDatePicker
#Region "Adding A Value Changed Event"
    Public Event ValueChanged(sender As Object, e As EventArgs)

    Private Sub DateTimePicker_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker.ValueChanged
        ' Passes Me rather than the inner picker, so handlers see the composite control as sender.
        RaiseEvent ValueChanged(Me, e)
    End Sub
#End Region
#Region "Properties"
    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), Bindable(True)>
    Public Property Value() As DateTime
        Get
            Return DateTimePicker.Value
        End Get
        Set(ByVal value As DateTime)
            DateTimePicker.Value = value
        End Set
    End Property

    Public Property dt() As System.Windows.Forms.DateTimePicker
        Get
            Return DateTimePicker
        End Get
        Set(ByVal value As System.Windows.Forms.DateTimePicker)
            DateTimePicker = value
        End Set
    End Property

#End Region

#Region "User Interface"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' For a 100x20 picker this keeps a 94x12 area starting at (4,4), hiding its border; it is
        ' sized once here.
        Dim rgn As New System.Drawing.Region(New Rectangle(4, 4, DateTimePicker.Width - 6, DateTimePicker.Height - 8))
        DateTimePicker.Region = rgn
    End Sub


#Region "Panel"
    Private Sub Panel_Paint(sender As Object, e As PaintEventArgs) Handles Panel.Paint
        ControlPaint.DrawBorder(e.Graphics, Panel.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub
#End Region

    Private Sub PictureBox_Click(sender As Object, e As EventArgs) Handles MyBase.Click, Panel.Click, PictureBox.Click
        ' Index 0 is the resting image, index 1 the hover image.
        PictureBox.Image = imDropDown.Images(0)
        PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
        DateTimePicker.Focus()
        ' F4 drops down the calendar only for the focused control, so focus comes first.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub PictureBox_MouseHover(sender As Object, e As EventArgs) Handles PictureBox.MouseHover
        PictureBox.Image = imDropDown.Images(1)
        PictureBox.SizeMode = PictureBoxSizeMode.CenterImage

    End Sub

    Private Sub PictureBox_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox.MouseLeave
        PictureBox.Image = imDropDown.Images(0)
        PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
    End Sub

#End Region
End Class
