''' <summary>
''' Runs the order service stand-in on a free port of this machine; the test classes point the
''' program's ApiUrl and ApiKey settings at it.
''' </summary>
Public Class OrderServiceFixture
    Implements IDisposable
    Public Const Key As String = "dGVzdDp0ZXN0"
    Public ReadOnly Property BaseAddress As String
    Private m_osService As Global.OrderService.OrderService

    Public Sub New()
        Me.New(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "orders.json"))
    End Sub

    Friend Sub New(strDataFile As String)
        Dim tlFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tlFree.Start()
        BaseAddress = "http://localhost:" & CType(tlFree.LocalEndpoint, Net.IPEndPoint).Port & "/api/"
        tlFree.Stop()
        m_osService = New Global.OrderService.OrderService(BaseAddress, Key, strDataFile)
        m_osService.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_osService.Stop()
    End Sub
End Class
