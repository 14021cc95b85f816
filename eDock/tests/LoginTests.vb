Imports Xunit

' Needs the SQL Server stand-in on 127.0.0.1 with the seed data, and a display (.ci/run starts both).
Public Class LoginTests
    <Fact>
    Public Sub SeedUserLogsOnAndSetUpLoadsTheUsersScreen()
        TestSession.SaveConnectionSettings()

        Dim f As New frmMain()
        Assert.True(General.Logon("admin", "admin"))
        Assert.Equal("admin", GUSERID)
        Assert.True(GADMIN)

        General.SetUp(f)
        Assert.Equal("Dock Admin", f.lblUser.Text)
        Assert.Equal("Main Warehouse", f.lblWarehouse.Text)
        Assert.NotEmpty(DSCommonInfo.Tables("Warehouse").Rows)
        Assert.True(f.cboWarehouse.Items.Count > 0)
        f.Dispose()
    End Sub
End Class
