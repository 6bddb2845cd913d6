''' <summary>
''' Jobs that end the program's own process, or that begin with its start, run in this driver as
''' a process of its own: POD6 started as the tests start it, then the job named by the argument.
''' What the program said is written out as it goes.
''' </summary>
Module ExitDriver
    Sub Main(ByVal Args As String())
        Device.Start(False)
        Select Case Args.FirstOrDefault()
            Case "autosync"
                ' Auto sync as the program's start runs it, with config2.xml enabling it.
                Console.WriteLine(Device.WaitFor(Function() If(Device.Status().Contains("Pending: 1"), "Pending: 1", Nothing)))
                Console.WriteLine(Device.WaitFor(Function() If(Device.Status().Contains("Pending: 0"), "Pending: 0", Nothing), 90))
                ' The program's own threads would keep the process.
                Environment.Exit(0)
            Case "update"
                ' A full sync that takes the offered update, which ends this process.
                Device.TapMenu("Sync Device")
                Device.View("SyncDevice")
                Device.AnswerMsgBox("Yes")
            Case Else
                ' Exit from the menu, first with a wrong password, then with the right one.
                Device.TapMenu("Exit")
                Console.WriteLine(Device.Answer("Exit"))
                Device.AnswerInput("guess")
                Console.WriteLine(Device.Answer("OK"))
                Device.TapMenu("Exit")
                Console.WriteLine(Device.Answer("Exit"))
                Console.Out.Flush()
                Device.AnswerInput(POD6.Globals.Config.ExitPassword)
        End Select
        Console.Out.Flush()
        Threading.Thread.Sleep(60000)
        Console.WriteLine("still running")
    End Sub
End Module
