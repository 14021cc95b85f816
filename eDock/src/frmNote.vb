''' <summary>
''' Edits a ticket's note. Tag carries the result: Cancel, also when the window is closed, unless
''' OK was pressed.
''' </summary>
Public Class frmNote

    Public Sub New()
        InitializeComponent()
        Tag = MsgBoxResult.Cancel
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Tag = MsgBoxResult.Ok
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Tag = MsgBoxResult.Cancel
        DialogResult = DialogResult.Cancel
    End Sub
End Class
