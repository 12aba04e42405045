Imports System.Net
Imports System.Net.Sockets

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the stand-in Google server once, on a free loopback port, and points GOOGLE_MAPS_URL at it.</summary>
Module StandInServer
    Private listener As HttpListener

    Public Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    Public Sub EnsureStarted()
        If listener Is Nothing Then
            Dim port = FreePort()
            listener = GoogleServer.Server.Start(port)
            Environment.SetEnvironmentVariable("GOOGLE_MAPS_URL", "http://127.0.0.1:" & port)
        End If
    End Sub
End Module
