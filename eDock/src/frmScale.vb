''' <summary>
''' Adds or edits a scale connection. cboScaleMode "IP" shows the network fields, any other mode
''' the serial ones. Tag carries the result: Cancel, also when the window is closed, unless OK was
''' pressed. ScaleID is the edited scale's record, set by the caller.
''' </summary>
Public Class frmScale
    Public ScaleID As Integer

    Public Sub New()
        InitializeComponent()
        Tag = MsgBoxResult.Cancel
        cboScaleMode.SelectedIndex = 0
    End Sub

    Private Sub cboScaleMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboScaleMode.SelectedIndexChanged
        grpIP.Visible = (cboScaleMode.Text = "IP")
        grpSerial.Visible = Not grpIP.Visible
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Tag = MsgBoxResult.Ok
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Tag = MsgBoxResult.Cancel
        Close()
    End Sub
End Class
