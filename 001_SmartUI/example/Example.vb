' SmartUI example: a form with one keyboard field. Tap "kb" beside it for the on-screen keyboard.
Module Example
    Sub Main()
        Dim Form As New Form With {.Text = "SmartUI", .ClientSize = New Size(240, 294)}
        Form.Controls.Add(New SmartUI.KeyBoardEntry With {.Bounds = New Rectangle(10, 10, 220, 24)})
        Application.Run(Form)
    End Sub
End Module
