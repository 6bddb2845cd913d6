Imports System.IO
Imports System.Reflection

<Collection("Keyboard")>
Public Class KeyboardTests

    ''' <summary>
    ''' These flags reach non-public instance members such as Control.OnKeyPress and RegForm's
    ''' countdown fields.
    ''' </summary>
    Private Shared ReadOnly Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    <Fact>
    Public Sub OnScreenKeysTypeAtTheCaretAndEnterActsAsAHardwareEnter()
        Host.Start()
        Dim Typed As New List(Of Char), Down As New List(Of Keys)
        AddHandler Host.Field.KeyPress, Sub(S, E) Typed.Add(E.KeyChar)
        AddHandler Host.Field.KeyDown, Sub(S, E) Down.Add(E.KeyCode)
        Host.OnUI(Function()
                      Host.Field.Text = "ac"
                      ' The caret sits between a and c; b goes in there to give ab|c, d typed
                      ' between the two Aa taps is removed by <-, and e then gives abec.
                      Host.Field.SelectionStart = 1
                      Return True
                  End Function)
        Dim Keys As Control = Host.OpenKeyboard(Host.Field)
        Host.TapKeys(Keys, "b", "Aa", "d", "<-", "Aa", "e")
        Assert.Equal("abec", Host.OnUI(Function() Host.Field.Text))

        Host.TapKeys(Keys, "Enter")
        ' Enter raises KeyPress with character 13 and KeyDown with Keys.Enter but adds no text.
        Assert.Equal(ChrW(13), Typed.Last())
        Assert.Equal(Windows.Forms.Keys.Enter, Down.Last())
        Assert.Equal("abec", Host.OnUI(Function() Host.Field.Text))
    End Sub

    <Fact>
    Public Sub NumericOnlyFieldsShowDigitKeysAndKeepTypedLettersOut()
        Host.Start()
        Host.OnUI(Sub() Host.Digits.Text = String.Empty)
        Dim Keys As Control = Host.OpenKeyboard(Host.Digits)
        ' The key Tags list what the numeric keyboard offers, and no letter key may be among them.
        Dim Shown As String() = Host.OnUI(Function() Keys.Controls.Cast(Of Control).Select(Function(K) CStr(K.Tag)).ToArray())
        Assert.DoesNotContain("a", Shown)
        Host.TapKeys(Keys, "4", "2")
        Assert.Equal("42", Host.OnUI(Function() Host.Digits.Text))

        Dim Letter As New KeyPressEventArgs("x"c)
        ' Calling OnKeyPress on the inner TextBox types x as hardware would; Handled being True
        ' means the letter is kept out.
        Host.OnUI(Function() GetType(Control).GetMethod("OnKeyPress", Hidden).Invoke(Host.Digits.Controls.OfType(Of Windows.Forms.TextBox).First(), New Object() {Letter}))
        Assert.True(Letter.Handled)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesAWrongKeyAndItsCountdownEndsInTheDemoKeyboard()
        Host.Start()
        ' Deleting the key file makes the keyboard unregistered, so the gate shows RegForm.
        If File.Exists("/KeyboardSerial.pkey") Then File.Delete("/KeyboardSerial.pkey")
        ' Each process meets the gate at its first keyboard; this test starts as a fresh one does.
        GetType(SmartUI.KeyBoardEntry).GetField("GatePassed", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, False)
        ' Keyboard accepts only a visible panel, so hiding earlier ones makes the final check wait
        ' for one opened after the gate.
        Host.OnUI(Sub() Host.Form.Controls.Cast(Of Control).Where(Function(C) C.GetType.Name = "KeyBoardPanel").ToList().ForEach(Sub(C) C.Hide()))
        Host.Tap(Host.OnUI(Function() Host.Field.Controls.OfType(Of Label).First()))
        Dim Reg As Form = Host.WaitFor(Function() Host.OpenForm("RegForm"))
        Host.Tap(Host.OnUI(Function() Reg.Controls("Base")))

        Dim KeyField As Control = Host.OnUI(Function() Reg.Controls("Serialtx"))
        Host.TapKeys(Host.OpenKeyboard(KeyField), "1", "2", "3", "4")
        Assert.Equal("1234", Host.OnUI(Function() KeyField.Text))
        Host.Tap(Host.OnUI(Function() Reg.Controls("OKCmd")))
        ' A wrong key brings the Invalid Product Key message, writes no key file, and leaves
        ' RegForm on screen.
        Assert.Equal("Invalid Product Key", Host.AnswerMsgBox("OK"))
        Assert.False(File.Exists("/KeyboardSerial.pkey"))
        Assert.True(Host.OnUI(Function() Reg.Visible))

        Host.Tap(Host.OnUI(Function() Reg.Controls("CancelCmd")))
        ' Cancel may either close or hide RegForm, so either state ends the wait.
        Host.WaitFor(Function() Reg.IsDisposed OrElse Not Reg.Visible)
        Assert.NotNull(Host.Keyboard(Host.Field))
    End Sub

End Class

''' <summary>
''' Tests in this collection run one at a time because they share Host's single form and its static
''' fields.
''' </summary>
<CollectionDefinition("Keyboard", DisableParallelization:=True)>
Public Class KeyboardCollection
End Class
