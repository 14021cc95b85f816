Option Explicit On

Imports System.Windows.Forms


Public Class frmScanner

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Tag is set to Ok only here; Cancel disposes the form instead of hiding it. DialogResult
        ' ends the dialog hidden (Hide alone leaves the other forms disabled under Mono).
        Tag = MsgBoxResult.Ok
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

End Class
