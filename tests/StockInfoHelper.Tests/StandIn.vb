Imports System.Net
Imports System.Net.Sockets
Imports Xunit

' The tests share one stand-in and the process-wide default proxy, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the stand-in of stubs/StockServer once, on a free port, and routes all requests through it.</summary>
Friend Module StandIn
   Private ReadOnly port As New Lazy(Of Integer)(
      Function()
         Dim probe As New TcpListener(IPAddress.Loopback, 0)
         probe.Start()
         Dim free As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
         probe.Stop()
         StockServer.Server.Start(free)
         WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", free)
         Return free
      End Function)

   Public Sub Use()
      Dim started As Integer = port.Value
   End Sub
End Module
