Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The back end the device talks to in tests: the stand-in server from stubs/, started by the
''' tests on a free loopback port, on a copy of the sample data.
''' </summary>
Public Class Backend
    Public Const Customer As String = "DEMO01"
    Public Shared ReadOnly Port As Integer = FreePort()
    Public Shared ReadOnly ServiceUrl As String = "http://127.0.0.1:" & Port & "/service.asmx"
    Public Shared ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "elrolor-test-" & Port)
    Private Shared Server As Process

    Public Shared ReadOnly Property CustomerData As String
        Get
            Return Path.Combine(Data, Customer)
        End Get
    End Property

    Private Shared Function FreePort() As Integer
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        FreePort = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
    End Function

    Public Shared Sub Start()
        If Server IsNot Nothing AndAlso Not Server.HasExited Then Exit Sub
        If Not Directory.Exists(Data) Then
            Dim Repo As String = Device.AppDir
            Do Until File.Exists(Path.Combine(Repo, "POD6.slnx"))
                Repo = Path.GetDirectoryName(Repo.TrimEnd("/"c))
            Loop
            Dim Sample As String = Path.Combine(Repo, "stubs/ElroLorServer/data", Customer)
            Directory.CreateDirectory(CustomerData)
            For Each F As String In Directory.GetFiles(Sample)
                File.Copy(F, Path.Combine(CustomerData, Path.GetFileName(F)))
            Next
        End If
        ' Answering for any host name, it also serves what reaches it as the device's proxy.
        Dim Start As New ProcessStartInfo("mono", """" & Device.AppDir & "ElroLorServer.exe"" * " & Port & " """ & Data & """")
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Server = Process.Start(Start)
        Dim Until As Date = Date.Now.AddSeconds(30)
        Do
            Try
                Using Probe As New TcpClient("127.0.0.1", Port)
                End Using
                Exit Do
            Catch ex As SocketException
                If Date.Now > Until Then Throw
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    Public Shared Sub [Stop]()
        If Server Is Nothing OrElse Server.HasExited Then Exit Sub
        Server.Kill()
        Server.WaitForExit()
    End Sub

    ''' <summary>
    ''' The files the server keeps for the customer under Transactions/Table or Attachments.
    ''' </summary>
    Public Shared Function Received(ByVal Folder As String) As String()
        Dim Full As String = Path.Combine(CustomerData, Folder)
        If Not Directory.Exists(Full) Then Return New String() {}
        Return Directory.GetFiles(Full)
    End Function
End Class
