<Collection("Device")>
Public Class ExitTests

    <Fact>
    Public Sub ExitAsksThenEndsTheProgramOnlyWithTheExitPassword()
        Device.Ready()
        Dim Start As New ProcessStartInfo("mono", """" & Device.AppDir & "ExitDriver.exe""")
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Dim Driver As Process = Process.Start(Start)
        Dim Said As String = Driver.StandardOutput.ReadToEnd()
        Assert.True(Driver.WaitForExit(60000))
        Assert.Equal("Are you sure you want to exit to windows?" & vbLf & "Invalid Password." & vbLf & _
                     "Are you sure you want to exit to windows?" & vbLf, Said)
    End Sub

End Class
