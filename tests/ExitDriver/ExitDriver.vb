''' <summary>
''' Exit ends the program's own process, so ExitTests runs this driver as a process of its own:
''' POD6 started as the tests start it, then Exit from the menu, first with a wrong password,
''' then with the right one. What the program said is written out as it goes.
''' </summary>
Module ExitDriver
    Sub Main()
        Device.Start(False)
        Device.TapMenu("Exit")
        Console.WriteLine(Device.Answer("Exit"))
        Device.AnswerInput("guess")
        Console.WriteLine(Device.Answer("OK"))
        Device.TapMenu("Exit")
        Console.WriteLine(Device.Answer("Exit"))
        Console.Out.Flush()
        Device.AnswerInput(POD6.Globals.Config.ExitPassword)
        Threading.Thread.Sleep(20000)
        Console.WriteLine("still running")
    End Sub
End Module
