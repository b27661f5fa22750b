' Reads purchase and sales documents, their lines and reservation entries from an OData-style REST
' service, turns the JSON into the nested wrapper classes, and joins headers to lines by document
' number into flat PurchaseOrder and SalesOrder lists. Each Get function appends an endpoint name
' to My.Settings.ApiUrl and calls GetAuth, which sends an authorized GET and returns the response
' body as text. GetPurchaseOrders and GetSalesOrders start their downloads together and wait for
' all of them before joining. Sales lines come through DownloadSalesDocumentLines, which pages
' through the endpoint with $top and $skip and drops lines whose etag was already seen.
imports System.Net
imports System.Collections.Specialized
imports Newtonsoft.Json
Imports System.Web
Public Class RestApi    
    ''' <summary>
    ''' Each outer wrapper takes the response's "value" array into a list, and each inner class is
    ''' one element of that array; the attributes tie the JSON names to property names that can
    ''' differ from them.
    ''' </summary>
    Public Class JsonWrapper
        Public Class PurchaseDocuments
            <JsonProperty("value")>
            Public Property Documents As List(Of Document)
            Public Class Document
                <JsonProperty("id")>
                Public Property ID As Guid
                <JsonProperty("payToVendorNumber")>
                Public Property VendorCode As String
                <JsonProperty("payToName")>
                Public Property VendorName As String
                <JsonProperty("expectedReceiptDate")>
                Public Property ReceivalDate As DateTime
                <JsonProperty("number")>
                Public Property DocumentNo As String
                <JsonProperty("shipToName")>
                Public Property ShipToName As String
                <JsonProperty("shipToAddress")>
                Public Property ShipToAddress As String
                <JsonProperty("shipToCity")>
                Public Property ShipToCity As String
            End Class
        End Class
        Public Class PurchaseDocumentsLines
            <JsonProperty("value")>
            Public Property Items As List(Of PurchaseLineItem)
            Public Class PurchaseLineItem
                ''' <summary>
                ''' The etag identifies a line: DownloadSalesDocumentLines dedupes sales lines by
                ''' it, and both order builders pass it as the first constructor argument.
                ''' </summary>
                <JsonProperty("@odata.etag")>
                Public Property ODataETag As String
                <JsonProperty("documentNumber")>
                Public Property DocumentNo As String
                ''' <summary>
                ''' ItemCode is filled from the service's lineNumber, while the item's own number
                ''' arrives in ItemNo from "number".
                ''' </summary>
                <JsonProperty("lineNumber")>
                Public Property ItemCode As String
                <JsonProperty("description")>
                Public Property Description As String
                <JsonProperty("unitOfMeasureCode")>
                Public Property PurchaseLineUOM As String
                <JsonProperty("locationCode")>
                Public Property LocationCode As String
                <JsonProperty("number")>
                Public Property ItemNo As String
                <JsonProperty("quantity")>
                Public Property Quantity As Decimal
            End Class
        End Class
        Public Class SalesDocuments
            <JsonProperty("value")>
            Public Property Documents As List(Of Document)
            Public Class Document
                <JsonProperty("id")>
                Public Property ID As Guid
                <JsonProperty("number")>
                Public Property DocumentNo As String
                <JsonProperty("sellToCustomerNumber")>
                Public Property SellToCustomerNumber As String
                <JsonProperty("sellToCustomerName")>
                Public Property SellToCustomerName As String
                <JsonProperty("shipToName")>
                Public Property ShipToName As String
                <JsonProperty("shipToAddress")>
                Public Property ShipToAddress As String
                <JsonProperty("shipToCity")>
                Public Property ShipToCity As String
                <JsonProperty("externalDocumentNumber")>
                Public Property ExternalDocumentNumber As String
                ''' <summary>
                ''' LotNumber has no JsonProperty, so it is bound only if the JSON has a key
                ''' matching its name; GetSalesOrders takes the lot from reservation entries
                ''' instead.
                ''' </summary>
                Public Property LotNumber As String
            End Class
        End Class
        Public Class SalesDocumentLines
            <JsonProperty("value")>
            Public Property Items As List(Of SalesItemLine)
            Public Class SalesItemLine
                <JsonProperty("@odata.etag")>
                Public Property ODataETag As String
                <JsonProperty("documentNumber")>
                Public Property DocumentNo As String
                <JsonProperty("lineNumber")>
                Public Property LineNumber As String
                <JsonProperty("sellToCustomerNumber")>
                Public Property SellToCustomerNumber As String
                <JsonProperty("description")>
                Public Property Description As String
                <JsonProperty("quantity")>
                Public Property Quantity As Decimal
                <JsonProperty("unitOfMeasure")>
                Public Property SalesLineUOM As String
                <JsonProperty("variantCode")>
                Public Property VariantCode As String                
            End Class
        End Class
        Public Class ReservationEntries
            <JsonProperty("value")>
            Public Property Items As List(Of ReservationEntriesLine)
            Public Class ReservationEntriesLine
                ''' <summary>
                ''' SourceID is compared with the sales header's DocumentNo in GetSalesOrders to
                ''' find that document's lot number.
                ''' </summary>
                <JsonProperty("Source_ID")>
                Public Property SourceID As String
                <JsonProperty("Lot_No")>
                Public Property LotNo As String
            End Class
        End Class
    End Class    
    Private Class PurchaseOrders
        Public PurchaseDocumentList As JsonWrapper.PurchaseDocuments
        Public PurchaseDocumentLineList As JsonWrapper.PurchaseDocumentsLines
    End Class
    Private Class SalesOrders
        Public SalesDocumentList As JsonWrapper.SalesDocuments
        Public SalesDocumentLineList As JsonWrapper.SalesDocumentLines
        Public ReservationEntriesList As JsonWrapper.ReservationEntries
    End Class    
    ''' <summary>
    ''' If the body is Nothing, a new wrapper whose list is Nothing is returned; any exception from
    ''' GetAuth reaches the caller. The next four functions follow the same pattern.
    ''' </summary>
    Public Shared Async Function GetPurchaseDocuments() As Task(Of JsonWrapper.PurchaseDocuments)
        Dim dOrders As New JsonWrapper.PurchaseDocuments, strData As String        
        strData = Await GetAuth(My.Settings.ApiUrl & "purchaseDocuments", My.Settings.ApiKey)
        If strData IsNot Nothing Then dOrders = JsonConvert.DeserializeObject(Of JsonWrapper.PurchaseDocuments)(strData)        
        Return dOrders        
    End Function
    Public Shared Async Function GetPurchaseDocumentLines() As Task(Of JsonWrapper.PurchaseDocumentsLines)
        Dim dOrders As New JsonWrapper.PurchaseDocumentsLines, strData As String        
        strData = Await GetAuth(My.Settings.ApiUrl & "purchaseDocumentLines", My.Settings.ApiKey)
        If strData IsNot Nothing Then dOrders = JsonConvert.DeserializeObject(Of JsonWrapper.PurchaseDocumentsLines)(strData)        
        Return dOrders
    End Function
    Public Shared Async Function GetSalesDocuments() As Task(Of JsonWrapper.SalesDocuments)
        Dim dOrders As New JsonWrapper.SalesDocuments, strData As String        
        strData = Await GetAuth(My.Settings.ApiUrl & "salesDocuments", My.Settings.ApiKey)
        If strData IsNot Nothing Then dOrders = JsonConvert.DeserializeObject(Of JsonWrapper.SalesDocuments)(strData)        
        Return dOrders        
    End Function
    ''' <summary>
    ''' A negative argument leaves that option out, so the service's default applies; for example
    ''' (200, 400) sends $top=200&amp;$skip=400, and (-1, -1) sends no query.
    ''' </summary>
    Public Shared Async Function GetSalesDocumentLines(Optional intLimit As Integer = -1, Optional intSkip As Integer = -1) As Task(Of JsonWrapper.SalesDocumentLines)
        Dim dOrderLines As New JsonWrapper.SalesDocumentLines, strData As String, nvcQuery As New NameValueCollection()
        If intLimit >= 0 Then nvcQuery.Add("$top", intLimit.ToString)
        If intSkip >= 0 Then nvcQuery.Add("$skip", intSkip.ToString)
        strData = Await GetAuth(My.Settings.ApiUrl & "salesDocumentLines", My.Settings.ApiKey, nvcQuery)                
        If strData IsNot Nothing Then dOrderLines = JsonConvert.DeserializeObject(Of JsonWrapper.SalesDocumentLines)(strData)        
        Return dOrderLines
    End Function
    Public Shared Async Function GetReservationEntries() As Task(Of JsonWrapper.ReservationEntries)
        Dim dOrderLotNo As New JsonWrapper.ReservationEntries, strData As String        
        strData = Await GetAuth(My.Settings.ApiUrl & "Reservation_Entries", My.Settings.ApiKey)        
        If strData IsNot Nothing Then dOrderLotNo = JsonConvert.DeserializeObject(Of JsonWrapper.ReservationEntries)(strData)
        Return dOrderLotNo
    End Function
    Public Shared Async Function GetPurchaseOrders() As Task(Of List(Of PurchaseOrder))
        Dim lstOrders As New List(Of PurchaseOrder), dOrders As JsonWrapper.PurchaseDocuments, dOrderLines As JsonWrapper.PurchaseDocumentsLines
        Dim tskDocuments = GetPurchaseDocuments()
        Dim tskDocumentLines = GetPurchaseDocumentLines()
        ' Both requests run at the same time, and WhenAll waits for both; .Result afterwards does
        ' not block, and a failure in either one is rethrown here.
        Await Task.WhenAll(tskDocuments, tskDocumentLines)
        dOrders = tskDocuments.Result
        dOrderLines = tskDocumentLines.Result
        ' This is an inner join, so headers with no lines and lines with no header are dropped,
        ' and there is one row per matching line, ordered by document number.
        Dim collJoinedPOrders =
            From dHeader In dOrders.Documents Join pliItem In dOrderLines.Items On dHeader.DocumentNo Equals pliItem.DocumentNo
                Select dHeader, pliItem Order By dHeader.DocumentNo        
        ' Nothing strings become "" before construction; ReceivalDate and Quantity are value types
        ' and pass through unchanged.
        lstOrders = collJoinedPOrders.Select(Function(a) New PurchaseOrder(a.pliItem.ODataETag, If(a.dHeader.DocumentNo, ""), If(a.dHeader.VendorCode, ""), If(a.dHeader.VendorName, ""), a.dHeader.ReceivalDate, If(a.pliItem.ItemCode, ""), If(a.pliItem.Description, ""), If(a.pliItem.PurchaseLineUOM, ""), a.pliItem.Quantity, If(a.pliItem.ItemNo, ""), If(a.pliItem.LocationCode, ""))).ToList
        Return lstOrders
    End Function
    ''' <summary>
    ''' Fetches intNumRequests pages of intRequestSize lines at once, then repeats from the updated
    ''' offset. With the defaults, the first set asks for skips 0, 200, 400 and 600. If all 800
    ''' lines are new, intSkip reaches 800 and the next set starts there.
    ''' </summary>
    Private Shared Async Function DownloadSalesDocumentLines(Optional intNumRequests As Integer = 4, Optional intRequestSize As Integer = 200) As Task(Of JsonWrapper.SalesDocumentLines)
        Dim dCollection As New JsonWrapper.SalesDocumentLines With {.Items = New List(Of JsonWrapper.SalesDocumentLines.SalesItemLine)}, lstItemUniqueIDs As New List(Of String), arrRequests() As Task(Of JsonWrapper.SalesDocumentLines), intSkip As Integer
        ' The array is sized once and refilled by every set of requests.
        ReDim arrRequests(intNumRequests - 1)
NextRequestSet:
        For intIndex As Integer = 0 To intNumRequests - 1
            ' The offset of each page is the count of unique lines kept so far plus its slot times
            ' the page size.
            arrRequests(intIndex) = GetSalesDocumentLines(intRequestSize, intSkip + (intRequestSize * intIndex))
        Next
        Await Task.WhenAll(arrRequests)        
        For intLoop As Integer = 0 To intNumRequests - 1
            For Each oItem As JsonWrapper.SalesDocumentLines.SalesItemLine In arrRequests(intLoop).Result.Items
                ' A line whose etag was already seen is skipped and does not advance intSkip, so
                ' pages that overlap do not push the next offset past lines not yet fetched.
                If Not lstItemUniqueIDs.Contains(oItem.ODataETag) Then
                    lstItemUniqueIDs.Add(oItem.ODataETag)
                    dCollection.Items.Add(oItem)
                    intSkip += 1
                End If
            Next
            ' A page shorter than requested is taken as the end of the data. The method returns
            ' right away, and pages after it in the same set are not read.
            If arrRequests(intLoop).Result.Items.Count < intRequestSize Then Return dCollection
        Next

        ' Starts the next set of requests; the loop ends only through the return above.
        GoTo NextRequestSet        
    End Function
    Public Shared Async Function GetSalesOrders() As Task(Of List(Of SalesOrder))
        Dim lstOrders As New List(Of SalesOrder), dOrders As JsonWrapper.SalesDocuments, dOrderLines As JsonWrapper.SalesDocumentLines
        Dim tskDocuments = GetSalesDocuments()
        ' Paged, so lines beyond the service's page size are fetched too.
        Dim tskDocumentLines = DownloadSalesDocumentLines()
        Dim tskReservationEntries = GetReservationEntries()
        Dim dictLot As New Dictionary(Of String, JsonWrapper.ReservationEntries.ReservationEntriesLine)
        Await Task.WhenAll(tskDocuments, tskDocumentLines, tskReservationEntries)        
        For Each oLotNo As JsonWrapper.ReservationEntries.ReservationEntriesLine In tskReservationEntries.Result.Items
            ' Only the first reservation entry for each SourceID is kept, and later entries with
            ' the same source are ignored.
            If Not dictLot.ContainsKey(oLotNo.SourceID) Then dictLot.Add(oLotNo.SourceID, oLotNo)
        Next
        dOrders = tskDocuments.Result
        dOrderLines = tskDocumentLines.Result
        ' The inner join keeps only headers and lines whose document numbers match, one row per
        ' line, sorted by document number.
        Dim collJoinedSOrders =
            From dHeader In dOrders.Documents Join sliItem In dOrderLines.Items On dHeader.DocumentNo Equals sliItem.DocumentNo
                Select dHeader, sliItem Order By dHeader.DocumentNo

        ' The lot is looked up by the header's document number, so every line of a document gets
        ' the same lot, or "" when there is no reservation entry; Nothing strings also become "".
        lstOrders = collJoinedSOrders.Select(Function(a) New SalesOrder(a.sliItem.ODataETag, If(a.dHeader.DocumentNo, ""), If(a.dHeader.SellToCustomerNumber, ""), If(a.dHeader.SellToCustomerName, ""), If(a.sliItem.Description, ""), If(a.sliItem.SalesLineUOM, ""), If(dictLot.ContainsKey(a.dHeader.DocumentNo), dictLot.Item(a.dHeader.DocumentNo).LotNo, ""), If(a.dHeader.ExternalDocumentNumber, ""), If(a.sliItem.VariantCode, ""), a.sliItem.Quantity)).ToList
        Return lstOrders        
    End Function    
    ''' <summary>
    ''' strAuth is placed after "Basic " as given, so the caller must supply credentials already in
    ''' that header's encoded form. The body is returned as one string, and exceptions go to the
    ''' caller.
    ''' </summary>
    Public Shared Async Function GetAuth(strUri As String, strAuth As String, Optional nvcQuery As NameValueCollection = Nothing) As Task(Of String)
        Dim strResultValue As String
        Try
            Dim uriTarget = New Uri(strUri)
            Dim ubRequest = New UriBuilder(uriTarget)
            ' Builds the query from the collection, URL-encoding the values but not the keys, and
            ' replaces any query already in strUri; for example $top=200 and $skip=0 give
            ' "$top=200&$skip=0".
            If nvcQuery IsNot Nothing Then ubRequest.Query = String.Join("&", nvcQuery.AllKeys.Select(Function(a) a & "=" & HttpUtility.UrlEncode(nvcQuery(a))))
            Dim Req As HttpWebRequest = WebRequest.Create(ubRequest.Uri)
            Req.Method = "GET"
            Req.ContentType = "text/plain"
            Req.Timeout = 10000
            Req.Headers.Add(HttpRequestHeader.Authorization, "Basic " & strAuth)
            ' The response, stream and reader are closed in reverse order once the body has been
            ' read, even when reading fails.
            Using resp As HttpWebResponse = Await Req.GetResponseAsync()
                Using s As System.IO.Stream = resp.GetResponseStream()
                    Using rdr As New System.IO.StreamReader(s)
                        strResultValue = rdr.ReadToEnd
                    End Using
                End Using
            End Using
        Catch ex As Exception
            'Forward
            Throw ex
        End Try
        ' strResultValue is always set on this path, because any failure earlier leaves the method
        ' through the rethrow.
        Return strResultValue
    End Function
End Class
