''' <summary>
''' Shows an InputController as a full-size overlay on an owner control and returns the chosen
''' answer. It docks the overlay over the owner and waits in ShowDialog. Before disposing the
''' overlay, it removes the caller's input control so that control is not disposed with it. A
''' missing owner returns an empty string.
''' </summary>
Public Module InputControllerExtender

    Public Function InputBox(ByVal Owner As Control, ByRef InputControl As Control, ByVal Body As String, _
    Optional ByVal Title As String = "", _
    Optional ByVal Buttons() As String = Nothing, _
    Optional ByVal SetIcon As Image = Nothing, _
    Optional ByVal DefaultButton As String = "OK" _
    ) As String
        If IsNothing(Owner) Then Return String.Empty
        If Len(Title) = 0 Then Title = "ElroLor"

        Dim myInput As New InputController
        myInput.Dock = DockStyle.Fill

        Owner.Controls.Add(myInput)
        myInput.BringToFront()
        Dim mRet As String = myInput.ShowDialog(InputControl, Body, Title, Buttons, SetIcon, DefaultButton)
        myInput.InputBase.Controls.Remove(InputControl)
        myInput.Dispose()
        Return mRet
    End Function

End Module
