''' <summary>
''' Start-up choice of the mode, in the order of frmMain's cboRecyclingMode: index 0 serial, 1 bulk.
''' OK sets GEDOCKRECYCLINGMODE and stores the index as General.SaveMode does, so SetUp keeps the
''' choice; closing the window keeps the mode last stored.
''' </summary>
Public Class frmSetRecyclingMode

    Public Sub New()
        InitializeComponent()
        Tag = MsgBoxResult.Cancel
        cboRecyclingMode.SelectedIndex = IIf(GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "0") = "1", 1, 0)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        GEDOCKRECYCLINGMODE = (cboRecyclingMode.SelectedIndex = 1)
        SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", CStr(cboRecyclingMode.SelectedIndex))
        Tag = MsgBoxResult.Ok
        Hide()
    End Sub
End Class
