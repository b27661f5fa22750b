Public Class GridTests
    Inherits TestBase
    Implements IClassFixture(Of OrderServiceFixture)

    ''' <summary>
    ''' Runs before each test, so a test that changes ApiKey does not carry the wrong key into the
    ''' next one.
    ''' </summary>
    Public Sub New(fixture As OrderServiceFixture)
        My.Settings.ApiUrl = fixture.BaseAddress
        My.Settings.ApiKey = OrderServiceFixture.Key
    End Sub

    Private Shared Function ColumnOrder(fMain As frmMain) As String()
        ' Only visible columns count, and they are taken by display position, which need not match
        ' the order in which the columns were added.
        Return fMain.dgOrders.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToArray()
    End Function

    Private Shared Function OrderNumbers(fMain As frmMain) As String()
        ' The first cell holds the order number in both modes, as both the purchase and the sales
        ' arrays compared with it show.
        Return fMain.dgOrders.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    Private Shared ReadOnly m_arrPurchaseColumns As String() = {"PurchaseOrderNo", "VendorCode", "VendorName", "ItemCode", "ItemNo", "LocationCode", "Description", "PurchaseLineUOM", "ReceivalDate", "PrintQuantity"}
    Private Shared ReadOnly m_arrSalesColumns As String() = {"SalesOrderNumber", "CustomerCode", "CustomerName", "Description", "SalesLineUOM", "LotNumber", "ExternalDocumentNumber", "VariantCode", "OrderQuantity", "PrintQuantity"}

    <Fact>
    Public Sub SyncThenRefreshShowsPurchaseOrdersInColumnOrder()
        Using fMain = ShowSyncedMain()
            Assert.Equal(m_arrPurchaseColumns, ColumnOrder(fMain))
            Assert.Equal("PO1001", fMain.dgOrders.Rows(0).Cells("PurchaseOrderNo").Value)
        End Using
    End Sub

    <Fact>
    Public Sub SyncWithAWrongKeyShowsTheErrorAndKeepsTheLocalOrders()
        ' The first, good sync fills the local database; the second, with a wrong key, fails with
        ' 401, yet the grid still shows those 7 rows.
        ShowSyncedMain().Close()
        My.Settings.ApiKey = "wrong"
        Using fMain = ShowSyncedMain("The remote server returned an error: (401) Unauthorized.")
            Assert.Equal(7, fMain.dgOrders.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SearchByTogglesBetweenPurchaseAndSales()
        Using fMain = ShowSyncedMain()
            fMain.butSearchType.PerformClick()
            Assert.Equal("Search By: Sales", fMain.butSearchType.Text)
            Assert.Equal(m_arrSalesColumns, ColumnOrder(fMain))
            ' The grid has one row per sales line, so each order number repeats once for each of
            ' its lines.
            Assert.Equal({"SO2001", "SO2001", "SO2001", "SO2002", "SO2002", "SO2003", "SO2003"}, OrderNumbers(fMain))
            fMain.butSearchType.PerformClick()
            Assert.Equal("Search By: Purchase", fMain.butSearchType.Text)
            Assert.Equal(m_arrPurchaseColumns, ColumnOrder(fMain))
        End Using
    End Sub

    <Fact>
    Public Sub SearchFiltersByPartOfTheNumberAndBlankShowsAll()
        Using fMain = ShowSyncedMain()
            ' "o1002" finds PO1002, so the search matches part of the number in any case.
            fMain.txtSearch.Text = "o1002"
            fMain.butSearch.PerformClick()
            Assert.Equal({"PO1002", "PO1002"}, OrderNumbers(fMain))
            Assert.Equal(m_arrPurchaseColumns, ColumnOrder(fMain))

            fMain.butSearchType.PerformClick()
            ' OnKeyUp is protected on Control, so the next call uses reflection to raise the key
            ' event on the search box directly.
            fMain.txtSearch.Text = "so2003"
            ' Enter in the search box searches as the button does.
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fMain.txtSearch, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal({"SO2003", "SO2003"}, OrderNumbers(fMain))
            Assert.Equal(m_arrSalesColumns, ColumnOrder(fMain))

            ' A lone space counts as a blank search and brings back all 7 rows.
            fMain.txtSearch.Text = " "
            fMain.butSearch.PerformClick()
            Assert.Equal(7, fMain.dgOrders.Rows.Count)

            ' A search with no match after the grid scrolled sideways to PrintQuantity still paints.
            fMain.dgOrders.Height = 120
            ' With the grid only 120 pixels high, fewer than all 10 columns fit, so making
            ' PrintQuantity current scrolls the grid sideways; both waits pump messages until the
            ' layout has caught up.
            Assert.True(PumpUntil(Function() fMain.dgOrders.DisplayedColumnCount(False) < 10))
            fMain.dgOrders.CurrentCell = fMain.dgOrders.Rows(1).Cells("PrintQuantity")
            Assert.True(PumpUntil(Function() fMain.dgOrders.HorizontalScrollingOffset > 0))
            fMain.txtSearch.Text = "zzz"
            fMain.butSearch.PerformClick()
            Assert.Equal(0, fMain.dgOrders.Rows.Count)
            ' Drawing to a bitmap forces a paint of the grid, now empty and still scrolled; the
            ' test fails only if that paint throws.
            fMain.dgOrders.DrawToBitmap(New Drawing.Bitmap(200, 120), fMain.dgOrders.ClientRectangle)
        End Using
    End Sub

    <Fact>
    Public Sub OnlyPrintQuantityIsEditableAndAnEditReachesTheOrder()
        Using fMain = ShowSyncedMain()
            ' PrintQuantity must be the only column that is not read-only.
            Assert.Equal({"PrintQuantity"}, fMain.dgOrders.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) Not c.ReadOnly).Select(Function(c) c.Name))
            fMain.dgOrders.CurrentCell = fMain.dgOrders.Rows(1).Cells("PrintQuantity")
            ' The edit goes through the grid's editing control, and EndEdit commits the typed "9"
            ' through the binding into the PurchaseOrder behind row 1.
            Assert.True(fMain.dgOrders.BeginEdit(True))
            fMain.dgOrders.EditingControl.Text = "9"
            Assert.True(fMain.dgOrders.EndEdit())
            Assert.Equal(9, CType(fMain.dgOrders.Rows(1).DataBoundItem, PurchaseOrder).PrintQuantity)
        End Using
    End Sub
End Class
