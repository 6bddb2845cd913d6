''' <summary>
''' Readies the device, then runs the exit job in its own driver process and checks everything it
''' printed: prompt, rejected password, prompt again.
''' </summary>
<Collection("Device")>
Public Class ExitTests

    <Fact>
    Public Sub ExitAsksThenEndsTheProgramOnlyWithTheExitPassword()
        Device.Ready()
        Dim Driver As Process = Device.Drive("exit")
        Dim Said As String = Driver.StandardOutput.ReadToEnd()
        Assert.True(Driver.WaitForExit(60000))
        Assert.Equal("Are you sure you want to exit to windows?" & vbLf & "Invalid Password." & vbLf & _
                     "Are you sure you want to exit to windows?" & vbLf, Said)
    End Sub

End Class
