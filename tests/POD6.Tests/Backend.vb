Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The back end the device talks to in tests: the stand-in server from stubs/, on a free
''' loopback port.
''' </summary>
Public Class Backend
    Public Const Customer As String = "DEMO01"
    Public Shared ReadOnly Port As Integer = FreePort()
    Public Shared ReadOnly ServiceUrl As String = "http://127.0.0.1:" & Port & "/service.asmx"

    Private Shared Function FreePort() As Integer
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        FreePort = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
    End Function
End Class
