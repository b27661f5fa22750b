Public Class GridTests
    Inherits TestBase
    Implements IClassFixture(Of OrderServiceFixture)

    Public Sub New(fixture As OrderServiceFixture)
        My.Settings.ApiUrl = fixture.BaseAddress
        My.Settings.ApiKey = OrderServiceFixture.Key
    End Sub

    Private Shared Function ColumnOrder(fMain As frmMain) As String()
        Return fMain.dgOrders.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToArray()
    End Function

    <Fact>
    Public Sub SyncThenRefreshShowsPurchaseOrdersInColumnOrder()
        Using fMain As New frmMain
            fMain.Show()
            Assert.True(PumpUntil(Function() fMain.Progress = "Sync Complete." AndAlso fMain.PrintingEnabled), fMain.Progress & "|" & fMain.PrintingEnabled)
            fMain.tsmRefresh.PerformClick()
            Assert.True(PumpUntil(Function() fMain.dgOrders.Rows.Count = 7))
            Assert.Equal({"PurchaseOrderNo", "VendorCode", "VendorName", "ItemCode", "ItemNo", "LocationCode", "Description", "PurchaseLineUOM", "ReceivalDate", "PrintQuantity"}, ColumnOrder(fMain))
        End Using
    End Sub
End Class
