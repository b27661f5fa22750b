' Main window of an order-label printing tool, which syncs purchase and sales orders from a REST
' service into a local database, lists them in a searchable grid and prints labels. LoadData runs
' at startup and then on a five-minute timer, replacing all stored orders with fresh ones from
' RestApi. LoadRecords reads the stored orders into the two in-memory lists that SearchList
' filters and binds to the grid. Printing writes the bound rows to a CSV file and starts an
' external label program that reads it, using the label format, program path and printer kept in
' My.Settings.
Imports System.IO
Imports System.Security.Permissions
Imports System.Threading

Public Class frmMain

    Private PurchaseOrders As List(Of PurchaseOrder)
    Private SalesOrders As List(Of SalesOrder)
    Private m_eSearchingMethod As SearchType = SearchType.Purchase
    ''' <summary>
    ''' Fixed path of the CSV that Print rewrites on every print and that butPrint_Click passes to
    ''' the label program with /D.
    ''' </summary>
    Private m_strDataSourceCSV As String = Path.Combine(My.Settings.CSVPath, "data.csv")
    ''' <summary>
    ''' Column names in the order SortColumns should display them for purchase orders.
    ''' </summary>
    Private m_arrPurchaseOrderColumns = {"PurchaseOrderNo", "VendorCode", "VendorName", "ItemCode", "ItemNo",
    "LocationCode", "Description", "PurchaseLineUOM", "ReceivalDate", "PrintQuantity"}
    Private m_arrSalesOrderColumns = {"SalesOrderNumber", "CustomerCode", "CustomerName", "Description", "SalesLineUOM",
    "LotNumber", "ExternalDocumentNumber", "VariantCode", "OrderQuantity", "PrintQuantity"}
    ''' <summary>
    ''' The database file lives in the user's local application data folder. It is shared by every
    ''' instance of the form.
    ''' </summary>
    Private Shared m_strDBPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "NORRAVOMobileDB.db3")
    Private Shared m_database As NORRAVODatabase
    Public Shared ReadOnly Property Database As NORRAVODatabase
        Get
            ' Created lazily on first access and then reused, so every caller works on the same
            ' database object.
            If m_database Is Nothing Then m_database = New NORRAVODatabase(m_strDBPath)
            Return m_database
        End Get
    End Property
    Private tmTimer As System.Threading.Timer
    ''' <summary>
    ''' Set while a sync is running, so a timer tick that arrives mid-sync returns at once instead
    ''' of starting a second sync.
    ''' </summary>
    Private m_blnLoadDataBusy As Boolean

    ''' <summary>
    ''' The getter reads only the print button, but the setter switches all three buttons together.
    ''' LoadRecords sets it True only after both order lists have loaded.
    ''' </summary>
    Public Property PrintingEnabled As Boolean
        Get
            Return butPrint.Enabled
        End Get
        Set(value As Boolean)
            butPrint.Enabled = value
            butSearchType.Enabled = value
            butSearch.Enabled = value
        End Set
    End Property
    Public Property SearchingMethod As SearchType
        Get
            Return m_eSearchingMethod
        End Get
        Set(value As SearchType)
            m_eSearchingMethod = value
            ' The button caption shows the enum name, for example "Search By: Sales".
            butSearchType.Text = String.Concat("Search By: ", value.ToString)
        End Set
    End Property

    Public Enum SearchType
        Purchase = 1
        Sales = 2
    End Enum

    Public Property Progress As String
        Get
            Return lblProgress.Text
        End Get
        Set(value As String)
            lblProgress.Text = value
        End Set
    End Property


    ''' <summary>
    ''' This setter and the two that follow write to My.Settings and save it straight away, so a
    ''' change survives a restart.
    ''' </summary>
    Public Property LabelFormat As String
        Get
            Return My.Settings.LabelFormat
        End Get
        Set(value As String)
            My.Settings.LabelFormat = value
            My.Settings.Save()
        End Set
    End Property
    Public Property ExLabelFilePath As String
        Get
            Return My.Settings.ExLabelFilePath
        End Get
        Set(value As String)
            My.Settings.ExLabelFilePath = value
            My.Settings.Save()
        End Set
    End Property
    Public Property PrinterName As String
        Get
            Return My.Settings.PrinterName
        End Get
        Set(value As String)
            My.Settings.PrinterName = value
            My.Settings.Save()
        End Set
    End Property

    Private Sub SetPrinterDefault()
        ' Only fills an empty setting. If more than one printer reports IsDefault, the last one
        ' listed wins.
        If String.IsNullOrEmpty(PrinterName) Then
            For Each p In Printer.GetPrinters
                If p.IsDefault Then PrinterName = p.PrinterName
            Next
        End If
    End Sub

    Private Sub SearchList(strSearch As String)
        ' Under Mono, a grid scrolled sideways fails to paint once a search leaves it with no
        ' columns, so the first cell is made current to scroll it back first.
        If dgOrders.Rows.Count > 0 Then dgOrders.CurrentCell = dgOrders.Rows(0).Cells(0)
        Select Case SearchingMethod
            Case SearchType.Purchase
                ' The filtered result is wrapped in a new BindingSource on each search, so the
                ' grid always shows a fresh list rather than a live view of PurchaseOrders.
                dgOrders.DataSource = New BindingSource(Search(strSearch, NameOf(PurchaseOrder.PurchaseOrderNo), PurchaseOrders), "")
                SortColumns(m_arrPurchaseOrderColumns)
            Case SearchType.Sales
                dgOrders.DataSource = New BindingSource(Search(strSearch, NameOf(SalesOrder.SalesOrderNumber), SalesOrders), "")
                SortColumns(m_arrSalesOrderColumns)
        End Select
    End Sub

    Private Sub SortColumns(arrColumnNames As String())
        ' Each column in turn is moved to the end: under Mono, setting DisplayIndex = x leaves a
        ' column behind an earlier-generated one that already holds x.
        For x = 0 To arrColumnNames.Count
            ' Moving each listed column to the end in array order leaves them in array order. For
            ' example, after moving A, then B, then C, the grid reads …, A, B, C. Columns not
            ' named in the array stay in front.
            If x < dgOrders.Columns.Count Then dgOrders.Columns(arrColumnNames(x)).DisplayIndex = dgOrders.Columns.Count - 1
        Next
    End Sub

    ''' <summary>
    ''' A blank or whitespace search returns the whole list as it is. Otherwise it keeps each item
    ''' whose late-bound CompareProperty returns True for the given property name, preserving the
    ''' original order.
    ''' </summary>
    Private Function Search(strSearch As String, strProp As String, lstValues As IEnumerable(Of Object))

        If String.IsNullOrWhiteSpace(strSearch) Then
            Return lstValues
        Else
            Dim lstResults As New List(Of Object)
            For Each objVal In lstValues
                If objVal.CompareProperty(strSearch, strProp) Then lstResults.Add(objVal)
            Next
            Return lstResults
        End If

    End Function

    Public Sub Print(strExLabelFilePath As String, strArgs As String, lstValues As Object)
        ' Truncates the CSV first, so rows from an earlier print never carry over.
        File.Create(m_strDataSourceCSV).Dispose()
        Dim OutputCSV As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(m_strDataSourceCSV, False)
        ' Each item is written PrintQuantity times. For example, two orders with quantities 3 and
        ' 0 give a header plus three identical rows for the first order. With nothing bound, the
        ' file is left empty and the label program is not started.
        If lstValues.Count > 0 Then
            OutputCSV.WriteLine(lstValues(0).GetHeaders)
            For Each v In lstValues
                Dim intPrint As Integer = v.PrintQuantity
                For i = 1 To intPrint
                    OutputCSV.WriteLine(v.GetValues)
                Next
            Next
            OutputCSV.Close()
            ' Started only after the writer is closed, so the label program reads a complete file.
            Process.Start(strExLabelFilePath, strArgs)
        Else
            OutputCSV.Close()
        End If
    End Sub

    Private Async Sub MainForm_LoadAsync(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A due time of zero makes the timer fire LoadData at once on a thread-pool thread, and it
        ' fires again every five minutes. The direct call below also runs a sync, and the busy
        ' flag lets only one of them proceed.
        tmTimer = New System.Threading.Timer(AddressOf LoadData, Nothing, TimeSpan.Zero, TimeSpan.FromMinutes(5))
        dgOrders.DoubleBuffered(True)
        ' CreateDirectory does nothing when the folder already exists.
        If Not File.Exists(My.Settings.CSVPath) Then Directory.CreateDirectory(My.Settings.CSVPath)
        SetPrinterDefault()
        LoadData()
        Try
            ' Reads whatever the database already holds. The sync started above runs on its own
            ' and does not rebind the grid, so newer data appears after Refresh.
            Await LoadRecords()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Async Function LoadRecords() As Task
        Try
            PurchaseOrders = Await Database.GetPurchaseOrders
            SalesOrders = Await Database.GetSalesOrders
            txtSearch.Text = ""
            ' Clears the search box and rebinds the grid to the full list for the current search
            ' type.
            SearchList("")
            PrintingEnabled = True
        Catch ex As Exception
            Progress = ex.Message
        End Try
    End Function

    Private Async Sub LoadData()
        ' The check and the set are done under one lock, so two callers cannot both see the flag
        ' as False.
        SyncLock Me
            If m_blnLoadDataBusy Then Exit Sub
            m_blnLoadDataBusy = True
        End SyncLock

        ' Invoke marshals the label update to the UI thread, because timer ticks arrive on a pool
        ' thread.
        Invoke(Sub() Progress = "Syncing Orders...")
        Try
            Dim tskPurchaseOrders = RestApi.GetPurchaseOrders
            Dim tskSalesOrders = RestApi.GetSalesOrders
            ' Both downloads run together, and the stored data is deleted only after both have
            ' succeeded. A failure in either leaves the old orders in place.
            Await Task.WhenAll(tskPurchaseOrders, tskSalesOrders)

            Await Database.DeleteAllPurchaseOrders
            Await Database.DeleteAllSalesOrders

            Await Database.InsertAllPurchaseOrders(tskPurchaseOrders.Result)
            Await Database.InsertAllSalesOrders(tskSalesOrders.Result)
            Invoke(Sub() Progress = "Sync Complete.")
        Catch ex As Exception
            Invoke(Sub() Progress = ex.Message)
        Finally
            SyncLock Me
                ' Cleared in Finally, so a failed sync does not block later ticks.
                m_blnLoadDataBusy = False
            End SyncLock
        End Try
    End Sub
    Private Sub butSearch_Click(sender As Object, e As EventArgs) Handles butSearch.Click
        Try
            SearchList(txtSearch.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tsmAbout_Click(sender As Object, e As EventArgs) Handles tsmAbout.Click
        Using f As New frmAbout
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub butPrint_Click(sender As Object, e As EventArgs) Handles butPrint.Click
        Try
            Dim intQuantity As Integer = 1
            ' The copy count is fixed at 1, because repeated labels come from the repeated CSV
            ' rows.
            Dim strArgs As String = "/F=""" & LabelFormat &
            """ /D=""" & m_strDataSourceCSV & """ /PRN=""" & PrinterName & """ /C=""" & intQuantity.ToString & """ /P"
            Select Case SearchingMethod
                Case SearchType.Purchase
                    ' Both branches pass the grid's current binding, so only the rows from the
                    ' last search are printed.
                    Print(ExLabelFilePath, strArgs, dgOrders.DataSource)
                Case SearchType.Sales
                    Print(ExLabelFilePath, strArgs, dgOrders.DataSource)
            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tsmSettings_Click(sender As Object, e As EventArgs) Handles tsmSettings.Click
        Using f As New frmSettings
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub butSearchType_Click(sender As Button, e As EventArgs) Handles butSearchType.Click
        ' Toggles between the two search types, then resets the search so the grid shows the full
        ' list of the new type.
        Select Case SearchingMethod
            Case SearchType.Purchase
                SearchingMethod = SearchType.Sales
            Case SearchType.Sales
                SearchingMethod = SearchType.Purchase
        End Select
        txtSearch.Text = ""
        SearchList("")
    End Sub

    Private Sub txtSearch_KeyUp(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyUp
        If e.KeyCode = Keys.Enter Then
            SearchList(txtSearch.Text)
        End If
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stops further ticks, so LoadData is not invoked on a closing form.
        tmTimer.Dispose()
        tmTimer = Nothing
    End Sub

    Private Async Sub tsmRefresh_Click(sender As Object, e As EventArgs) Handles tsmRefresh.Click
        ' Re-reads the database into the grid without running a new sync.
        Await LoadRecords()
    End Sub
End Class
