Imports System.Reflection
Imports System.Threading

''' <summary>
''' A form with two SmartUI keyboard fields, a plain one and a NumericOnly one, shown by an
''' application on a UI thread of its own. Tests tap and type as a user would, through the
''' form's message loop.
''' </summary>
Public Class Host
    Public Shared Form As Form
    Public Shared Field As SmartUI.KeyBoardEntry
    Public Shared Digits As SmartUI.KeyBoardEntry

    Public Shared Sub Start()
        If Form IsNot Nothing Then Exit Sub
        Dim Shown As New ManualResetEvent(False)
        Dim Failure As Exception = Nothing
        Dim UI As New Thread(Sub()
                                 Try
                                     Form = New Form With {.ClientSize = New Size(240, 294)}
                                     Field = New SmartUI.KeyBoardEntry With {.Bounds = New Rectangle(10, 10, 200, 24)}
                                     Digits = New SmartUI.KeyBoardEntry With {.Bounds = New Rectangle(10, 50, 200, 24), .NumericOnly = True}
                                     Form.Controls.Add(Field)
                                     Form.Controls.Add(Digits)
                                     AddHandler Form.Shown, Sub() Shown.Set()
                                     Application.Run(Form)
                                 Catch ex As Exception
                                     Failure = ex
                                 End Try
                             End Sub)
        UI.SetApartmentState(ApartmentState.STA)
        UI.IsBackground = True
        UI.Start()
        If Not Shown.WaitOne(60000) Then Throw New TimeoutException("The form was not shown: " & Convert.ToString(Failure))
    End Sub

    Public Shared Function OnUI(Of T)(ByVal Work As Func(Of T)) As T
        Return CType(Form.Invoke(Work), T)
    End Function

    Public Shared Sub OnUI(ByVal Work As Action)
        Form.Invoke(Work)
    End Sub

    Public Shared Function WaitFor(Of T)(ByVal Check As Func(Of T), Optional ByVal Seconds As Integer = 30) As T
        Dim Until As Date = Date.Now.AddSeconds(Seconds)
        Do
            Dim Found As T = OnUI(Check)
            If Found IsNot Nothing AndAlso Not Found.Equals(False) Then Return Found
            If Date.Now > Until Then Throw New TimeoutException("Waited in vain")
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>
    ''' A tap, posted to the control's own thread: it may open a dialog that waits.
    ''' </summary>
    Public Shared Sub Tap(ByVal Target As Control)
        Target.BeginInvoke(New Action(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, New Object() {EventArgs.Empty})))
    End Sub

    Public Shared Function OpenForm(ByVal TypeName As String) As Form
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name = TypeName AndAlso F.Visible)
    End Function

    ''' <summary>
    ''' The keyboard of the form that holds Entry, once it shows.
    ''' </summary>
    Public Shared Function Keyboard(ByVal Entry As Control) As Control
        Return WaitFor(Function() Entry.FindForm().Controls.Cast(Of Control).FirstOrDefault(Function(C) C.GetType.Name = "KeyBoardPanel" AndAlso C.Visible))
    End Function

    ''' <summary>
    ''' Taps the keyboard button beside Entry. The first keyboard of the process passes the
    ''' registration gate: unregistered, that is RegForm's countdown into the demo.
    ''' </summary>
    Public Shared Function OpenKeyboard(ByVal Entry As Control) As Control
        Tap(OnUI(Function() Entry.Controls.OfType(Of Label).First()))
        Return Keyboard(Entry)
    End Function

    ''' <summary>
    ''' Answers VB's MsgBox (Mono's MessageBox form) with that button and returns its message.
    ''' </summary>
    Public Shared Function AnswerMsgBox(ByVal Caption As String) As String
        Dim Box As Form = WaitFor(Function() OpenForm("MessageBoxForm"))
        Dim Message As String = OnUI(Function() CStr(Box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box)))
        Dim Choice As Button = OnUI(Function() CType(Box.GetType.GetField("buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box), Button()).First(Function(B) B IsNot Nothing AndAlso B.Text.Replace("&", "") = Caption))
        Box.BeginInvoke(New Action(AddressOf Choice.PerformClick))
        WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Contains(Box))
        Return Message
    End Function

    Public Shared Sub TapKeys(ByVal Keys As Control, ByVal ParamArray Tokens As String())
        For Each Token As String In Tokens
            Dim Key As Control = OnUI(Function() Keys.Controls.Cast(Of Control).First(Function(K) CStr(K.Tag) = Token))
            Tap(Key)
            OnUI(Function() True)
        Next
    End Sub
End Class
