' Stand-in for the order web service that the label printer syncs from; not the real service.
' An HTTP server on this machine that serves each collection of a JSON data file (orders.json)
' under one base address as {"value": [...]}, honours $top and $skip, sends at most one page of
' MaxPageSize items, as a service's page size limits an answer, answers 401 when the
' Authorization header is not "Basic <key>" and 404 for an unknown path.
' Start: mono OrderService.exe <base address ending in "/"> <key> [data file]
Public Class OrderService
    Private m_hlListener As New HttpListener
    Private m_joData As JObject
    Private m_strKey As String
    Private m_strBasePath As String
    Private Const MaxPageSize As Integer = 200

    Public Sub New(strBaseAddress As String, strKey As String, strDataFile As String)
        m_joData = JObject.Parse(File.ReadAllText(strDataFile))
        m_strKey = strKey
        m_strBasePath = New Uri(strBaseAddress).AbsolutePath
        m_hlListener.Prefixes.Add(strBaseAddress)
    End Sub

    Public Sub Start()
        m_hlListener.Start()
        Task.Run(AddressOf Serve)
    End Sub

    Public Sub [Stop]()
        m_hlListener.Close()
    End Sub

    Private Async Function Serve() As Task
        While m_hlListener.IsListening
            Dim hlcContext As HttpListenerContext
            Try
                hlcContext = Await m_hlListener.GetContextAsync()
            Catch ex As Exception
                ' The listener was stopped.
                Exit While
            End Try
            Answer(hlcContext)
        End While
    End Function

    Private Sub Answer(hlcContext As HttpListenerContext)
        Dim hlrRequest = hlcContext.Request, intStatus As Integer = 200, strBody As String = ""
        Dim strName As String = Uri.UnescapeDataString(hlrRequest.Url.AbsolutePath.Substring(m_strBasePath.Length))
        If hlrRequest.Headers("Authorization") <> "Basic " & m_strKey Then
            intStatus = 401
        ElseIf TypeOf m_joData(strName) Is JArray Then
            Dim lstItems As IEnumerable(Of JToken) = m_joData(strName)
            If hlrRequest.QueryString("$skip") IsNot Nothing Then lstItems = lstItems.Skip(CInt(hlrRequest.QueryString("$skip")))
            If hlrRequest.QueryString("$top") IsNot Nothing Then lstItems = lstItems.Take(CInt(hlrRequest.QueryString("$top")))
            strBody = New JObject(New JProperty("value", New JArray(lstItems.Take(MaxPageSize).ToArray()))).ToString()
        Else
            intStatus = 404
        End If
        Dim arrBody = Text.Encoding.UTF8.GetBytes(strBody)
        hlcContext.Response.StatusCode = intStatus
        hlcContext.Response.ContentType = "application/json"
        hlcContext.Response.ContentLength64 = arrBody.Length
        hlcContext.Response.OutputStream.Write(arrBody, 0, arrBody.Length)
        hlcContext.Response.Close()
    End Sub

    Public Shared Sub Main(args As String())
        Dim strDataFile = If(args.Length > 2, args(2), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "orders.json"))
        Dim osService As New OrderService(args(0), args(1), strDataFile)
        osService.Start()
        Console.WriteLine("Order service stand-in listening on " & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
