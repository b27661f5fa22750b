Public Class PrintTests
    Inherits TestBase
    Implements IClassFixture(Of OrderServiceFixture)

    Private ReadOnly m_strCSVFile As String
    Private ReadOnly m_strPrintedFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "printed.txt")

    Public Sub New(fixture As OrderServiceFixture)
        My.Settings.ApiUrl = fixture.BaseAddress
        My.Settings.ApiKey = OrderServiceFixture.Key
        My.Settings.CSVPath = Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "labels")
        My.Settings.ExLabelFilePath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LabelProgram.exe")
        My.Settings.LabelFormat = "/labels/box.etl"
        My.Settings.PrinterName = "Label2"
        m_strCSVFile = Path.Combine(My.Settings.CSVPath, "data.csv")
        ' Without this delete, output from an earlier test could satisfy the line count that
        ' SearchAndPrint waits for.
        File.Delete(m_strPrintedFile)
    End Sub

    Private Function SearchAndPrint(fMain As frmMain, strSearch As String, intPrintedLines As Integer) As String()
        fMain.txtSearch.Text = strSearch
        fMain.butSearch.PerformClick()
        fMain.butPrint.PerformClick()
        ' The label program runs in its own process, so the test pumps messages until printed.txt
        ' holds exactly the expected number of lines, for up to 10 seconds.
        Assert.True(PumpUntil(Function() File.Exists(m_strPrintedFile) AndAlso File.ReadAllLines(m_strPrintedFile).Length = intPrintedLines))
        Return File.ReadAllLines(m_strPrintedFile)
    End Function

    <Fact>
    Public Sub PrintWritesEachShownRowPrintQuantityTimesAndStartsTheLabelProgram()
        Using fMain = ShowSyncedMain()
            fMain.txtSearch.Text = "PO1001"
            fMain.butSearch.PerformClick()
            Dim lstShown = fMain.dgOrders.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, PurchaseOrder)).ToList()
            lstShown(0).PrintQuantity = 2
            lstShown(1).PrintQuantity = 0
            lstShown(2).PrintQuantity = 1
            ' Seven lines are the 4 header lines plus 2 + 0 + 1 labels; a row whose print quantity
            ' is 0 yields no label.
            Dim arrPrinted = SearchAndPrint(fMain, "PO1001", 7)

            Dim arrCSV = File.ReadAllLines(m_strCSVFile)
            ' One header line plus three data rows: the first row twice and the third once, with
            ' no row for the second.
            Assert.Equal(4, arrCSV.Length)
            Assert.StartsWith("ETag,PurchaseOrderNo,", arrCSV(0))
            Assert.Equal(arrCSV(1), arrCSV(2))
            Assert.Contains(",""Pine 2x4, 2.4 m"",", arrCSV(1))
            ' Copies reads 1, while the repetition comes from the repeated CSV rows.
            Assert.Equal({"Printer: Label2", "Label format: /labels/box.etl", "Copies: 1", "Print: yes"}, arrPrinted.Take(4))
            Assert.Contains("; Description=Pine 2x4, 2.4 m;", arrPrinted(4))
            Assert.Equal(arrPrinted(4), arrPrinted(5))
            Assert.Contains("; Description=Plywood 12 mm;", arrPrinted(6))
        End Using
    End Sub

    <Fact>
    Public Sub PrintInSalesModeWritesTheShownSalesOrders()
        Using fMain = ShowSyncedMain()
            fMain.butSearchType.PerformClick()
            ' Both lines of SO2003 have a print quantity of 4.
            Dim arrPrinted = SearchAndPrint(fMain, "SO2003", 12)
            ' Nine CSV lines are a header plus 4 + 4 rows, and the 12 printed lines are those 8
            ' labels after the 4 header lines.
            Assert.Equal(9, File.ReadAllLines(m_strCSVFile).Length)
            Assert.All(arrPrinted.Skip(4), Sub(strLabel) Assert.Contains("SalesOrderNumber=SO2003;", strLabel))
            ' The last label still carries the lot of its document.
            Assert.Contains("; LotNumber=LOT-C02;", arrPrinted(11))
        End Using
    End Sub

    <Fact>
    Public Sub PrintWithNoOrdersShownLeavesAnEmptyCsvAndStartsNothing()
        Using fMain = ShowSyncedMain()
            ' A stale file shows whether Print rewrites the CSV even when no row is shown.
            File.WriteAllText(m_strCSVFile, "old")
            fMain.txtSearch.Text = "PO9999"
            fMain.butSearch.PerformClick()
            fMain.butPrint.PerformClick()
            Assert.Equal("", File.ReadAllText(m_strCSVFile))
            ' The three-second wait must time out, because with no rows shown the label program is
            ' not started.
            Assert.False(PumpUntil(Function() File.Exists(m_strPrintedFile), 3))
        End Using
    End Sub
End Class
