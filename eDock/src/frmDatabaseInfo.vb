''' <summary>
''' Asks for the database server, password and database. Tag carries the result: Cancel, also when
''' the window is closed, unless OK was pressed.
''' </summary>
Public Class frmDatabaseInfo

    Public Sub New()
        InitializeComponent()
        Tag = MsgBoxResult.Cancel
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Tag = MsgBoxResult.Ok
        Hide()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Tag = MsgBoxResult.Cancel
        Hide()
    End Sub
End Class
