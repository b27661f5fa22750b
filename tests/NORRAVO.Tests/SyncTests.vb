Public Class SyncTests
    Inherits TestBase
    Implements IClassFixture(Of OrderServiceFixture)

    Public Sub New(fixture As OrderServiceFixture)
        My.Settings.ApiUrl = fixture.BaseAddress
        My.Settings.ApiKey = OrderServiceFixture.Key
    End Sub

    <Fact>
    Public Async Function PurchaseOrdersAreLinesInnerJoinedToHeadersWithNullsAsEmpty() As Task
        Dim lstOrders = Await RestApi.GetPurchaseOrders()
        ' PO1003 has no lines, so it gives no order.
        Assert.Equal({"PO1001", "PO1001", "PO1001", "PO1002", "PO1002", "PO1004", "PO1004"}, lstOrders.Select(Function(o) o.PurchaseOrderNo))
        Dim poFirst = lstOrders(0)
        Assert.Equal({"W/""P-1001-10000""", "V100", "Harbour Timber Supplies", "10000", "TIM-2X4", "MAIN", "Pine 2x4, 2.4 m", "EA"},
                     {poFirst.ETag, poFirst.VendorCode, poFirst.VendorName, poFirst.ItemCode, poFirst.ItemNo, poFirst.LocationCode, poFirst.Description, poFirst.PurchaseLineUOM})
        Assert.Equal(New Date(2026, 12, 28), poFirst.ReceivalDate)
        Assert.Equal(12, poFirst.PrintQuantity)
        ' Fields that are null in the service data come back as empty strings, not Nothing, on
        ' both lines and headers.
        Assert.Equal("", lstOrders(4).Description)
        Assert.Equal("", lstOrders(4).LocationCode)
        Assert.Equal("", lstOrders(5).VendorName)
    End Function

    <Fact>
    Public Async Function SalesOrdersTakeTheFirstLotOfTheirDocument() As Task
        Dim lstOrders = Await RestApi.GetSalesOrders()
        Assert.Equal(7, lstOrders.Count)
        ' Each sales line takes the first lot of its document; SO2002 has no lot, so its lines get
        ' an empty one.
        Assert.Equal({"LOT-A17", "LOT-A17", "LOT-A17", "", "", "LOT-C02", "LOT-C02"}, lstOrders.Select(Function(o) o.LotNumber))
        Dim soLine = lstOrders(1)
        Assert.Equal({"SO2001", "C10", "Bayside Builders", "Decking screws", "BOX", "BB-7781", "", "2"},
                     {soLine.SalesOrderNumber, soLine.CustomerCode, soLine.CustomerName, soLine.Description, soLine.SalesLineUOM, soLine.ExternalDocumentNumber, soLine.VariantCode, soLine.OrderQuantity})
        Assert.Equal(2, soLine.PrintQuantity)
        ' Null description, unit and external number also come back as empty strings.
        Assert.Equal({"", "", ""}, {lstOrders(4).Description, lstOrders(4).SalesLineUOM, lstOrders(4).ExternalDocumentNumber})
    End Function

    <Fact>
    Public Async Function SalesLinesBeyondTheServicesPageSizeAreAllFetched() As Task
        Dim strDataFile = Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "many-lines.json")
        File.WriteAllText(strDataFile, "{""salesDocuments"": [{""number"": ""SO9""}], ""Reservation_Entries"": [], ""salesDocumentLines"": [" &
                          String.Join(",", Enumerable.Range(1, 250).Select(Function(i) "{""@odata.etag"": ""L" & i & """, ""documentNumber"": ""SO9""}")) & "]}")
        ' A second service serves this file on its own port, and disposing it stops only that
        ' listener; the next test's constructor points ApiUrl back at the class fixture.
        Using osMany As New OrderServiceFixture(strDataFile)
            My.Settings.ApiUrl = osMany.BaseAddress
            Assert.Equal(250, (Await RestApi.GetSalesOrders()).Count)
        End Using
    End Function

    <Fact>
    Public Async Function TopAndSkipReachTheServer() As Task
        ' Top 2 after skipping 1 gives the second and third lines of the data, which holds only if
        ' both query options reached the server.
        Dim dLines = Await RestApi.GetSalesDocumentLines(2, 1)
        Assert.Equal({"W/""S-2001-20000""", "W/""S-2001-30000"""}, dLines.Items.Select(Function(i) i.ODataETag))
    End Function

    <Fact>
    Public Async Function WrongKeySurfacesAs401() As Task
        My.Settings.ApiKey = "wrong"
        Dim exWeb = Await Assert.ThrowsAsync(Of Net.WebException)(Function() RestApi.GetPurchaseOrders())
        ' The status is read from the WebException's response, so the client's failure surfaces as
        ' that exception with its HTTP status.
        Assert.Equal(Net.HttpStatusCode.Unauthorized, CType(exWeb.Response, Net.HttpWebResponse).StatusCode)
    End Function
End Class
