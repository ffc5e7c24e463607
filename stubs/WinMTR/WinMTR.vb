' Stand-in for WinMTR, the Windows route tracer that JalnoVan starts for support, which no
' machine here has: it traces the route to the address it is given with pings of a growing TTL,
' printing for each hop its number, the address that answered and the round-trip time, until
' the address itself answers or 30 hops pass.
Imports System.Net.NetworkInformation

Module WinMTR
    Const MaxHops As Integer = 30

    Sub Main(args As String())
        Console.WriteLine("WinMTR: ruta hacia {0}", args(0))
        Using ping As New Ping
            For ttl = 1 To MaxHops
                Dim watch = Stopwatch.StartNew()
                Dim reply = ping.Send(args(0), 1000, New Byte(31) {}, New PingOptions(ttl, True))
                Dim answered = reply.Status = IPStatus.Success OrElse reply.Status = IPStatus.TtlExpired
                Console.WriteLine("{0,2}  {1,-39} {2}", ttl, If(answered, reply.Address.ToString(), "*"), If(answered, watch.ElapsedMilliseconds & " ms", "sin respuesta"))
                If reply.Status = IPStatus.Success Then Exit For
            Next
        End Using
    End Sub
End Module
