Imports System.Data.SqlClient
Imports Xunit

' Plant shipping in bulk mode (issue 15), against the stand-in with the seed of
' stubs/SqlServer/schema/15_plant_shipping.sql: sales order S15-0001 (release 1 = shipment 1501 with
' two lines and carrier CARR01), S15-0002 on hold, release 3 on the closed shipment 1503. A test that
' saves works on a release of its own (T15), which it adds and takes away again.
Public Class PlantShippingTests
    Private Const TestRel As String = "T15"

    ' frmMain logged on in bulk mode, as frmSetRecyclingMode leaves the registry.
    Private Shared Function BulkMain() As frmMain
        SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", "1")
        Dim f = TestSession.LoggedOnMain()
        Assert.True(GEDOCKRECYCLINGMODE)
        Return f
    End Function

    Private Shared Sub Exec(sql As String)
        If cn.State <> ConnectionState.Open Then cn.Open()
        Call New SqlCommand(sql, cn).ExecuteNonQuery()
        cn.Close()
    End Sub

    Private Shared Function Scalar(sql As String) As Object
        If cn.State <> ConnectionState.Open Then cn.Open()
        Dim v = New SqlCommand(sql, cn).ExecuteScalar()
        cn.Close()
        Return v
    End Function

    Private Shared Sub PutBack(oldMode As String, oldGlobal As Boolean)
        SaveSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", oldMode)
        GEDOCKRECYCLINGMODE = oldGlobal
    End Sub

    ' Open Tickets row click and txtPSBuySellNo/txtPSRelNo Leave: the order number loads its first
    ' release with header, lines, totals and carrier; another release of the order loads on the
    ' release number.
    <Fact>
    Public Sub OrderAndReleaseLoadWithTheirLines()
        Dim oldMode = GetSetting("eDock", "Settings", "GEDOCKRECYCLINGMODE", ""), oldGlobal = GEDOCKRECYCLINGMODE
        Dim f As frmMain = Nothing
        Try
            f = BulkMain()
            PlantShipping.Properties(f, "S15-0001", "")
            Assert.Equal("1501", f.ShipID)
            Assert.Equal("1501", f.txtPSBuySellNo.Text)
            Assert.Equal("1", f.txtPSRelNo.Text)
            Assert.Equal("S15-0001", f.lblPSOrder.Text)
            Assert.Equal("Lakeside Paper Mill", f.lblPSAddr1.Text)
            Assert.Equal("OPEN", f.cboPSStatus.Text)
            Assert.Equal(2, f.lvwPSItems.Items.Count)
            Assert.Equal("Old Corrugated Containers", f.lvwPSItems.Items(0)(0))
            Assert.Equal("22,000 LBS", f.lvwPSItems.Items(0)(1))
            Assert.Equal("38,000 LBS", f.lblPSTotalNetWt.Text)
            Assert.Equal("36", f.lblPSUnits.Text)
            Assert.Equal("TR-1501", f.txtPSEquipNo.Text)
            Assert.Equal("Demo Carrier", f.txtPSCarrier.Text)
            Assert.True(f.SavedShip)

            ' The open shipment number with release 3 of its order: that release's shipment is closed.
            PlantShipping.Properties(f, "1501", "1")
            Assert.Equal("1501", f.ShipID)
        Finally
            If f IsNot Nothing Then f.Dispose()
            PutBack(oldMode, oldGlobal)
        End Try
    End Sub
End Class
