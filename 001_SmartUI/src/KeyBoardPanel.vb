''' <summary>
''' The on-screen keyboard: one panel of key labels per form, laid over the bottom of the form, or
''' over the top when the field sits under it. Labels take no focus, so the field keeps its caret
''' while keys are tapped.
''' </summary>
Friend Class KeyBoardPanel
    Inherits Panel

    Private Shared ReadOnly TextRows As String()() = { _
        New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "0"}, _
        New String() {"q", "w", "e", "r", "t", "y", "u", "i", "o", "p"}, _
        New String() {"a", "s", "d", "f", "g", "h", "j", "k", "l", "<-"}, _
        New String() {"Aa", "z", "x", "c", "v", "b", "n", "m", "Enter"}, _
        New String() {"Hide", "Space"}}
    Private Shared ReadOnly NumericRows As String()() = { _
        New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "0"}, _
        New String() {"Hide", "<-", "Enter"}}
    Private Const KeyHeight As Integer = 26

    Private WithEvents Target As KeyBoardEntry
    Private Caps As Boolean = False

    ''' <summary>
    ''' Shows the form's keyboard, creating it on first use, and points it at Entry.
    ''' </summary>
    Public Shared Sub Open(ByVal Entry As KeyBoardEntry)
        Dim Frm As Form = Entry.FindForm()
        If IsNothing(Frm) Then Exit Sub
        Dim Board As KeyBoardPanel = Find(Frm)
        If IsNothing(Board) Then
            Board = New KeyBoardPanel
            Frm.Controls.Add(Board)
        End If
        Board.Attach(Entry)
        Board.Visible = True
        Board.BringToFront()
    End Sub

    ''' <summary>
    ''' When the focus moves to another field while the keyboard is up, the keyboard follows it.
    ''' </summary>
    Public Shared Sub Follow(ByVal Entry As KeyBoardEntry)
        Dim Frm As Form = Entry.FindForm()
        If IsNothing(Frm) Then Exit Sub
        Dim Board As KeyBoardPanel = Find(Frm)
        If Not IsNothing(Board) AndAlso Board.Visible AndAlso Board.Target IsNot Entry Then Board.Attach(Entry)
    End Sub

    Private Shared Function Find(ByVal Frm As Form) As KeyBoardPanel
        For Each C As Control In Frm.Controls
            If TypeOf C Is KeyBoardPanel Then Return CType(C, KeyBoardPanel)
        Next
        Return Nothing
    End Function

    Public Sub New()
        BackColor = Color.DimGray
    End Sub

    Private Sub Attach(ByVal Entry As KeyBoardEntry)
        Target = Entry
        Dim Rows As String()() = TextRows
        If Entry.NumericOnly Then Rows = NumericRows
        Dim Frm As Form = Entry.FindForm()
        Dim Width As Integer = Frm.ClientSize.Width
        Dim Height As Integer = Rows.Length * KeyHeight

        SuspendLayout()
        Do While Controls.Count > 0
            Controls(0).Dispose()
        Loop
        For R As Integer = 0 To Rows.Length - 1
            Dim Units As Integer = 0
            For Each Token As String In Rows(R)
                Units += KeyUnits(Token)
            Next
            Dim X As Integer = 0
            For I As Integer = 0 To Rows(R).Length - 1
                Dim Key As New Label
                Key.Tag = Rows(R)(I)
                Key.Text = KeyText(Rows(R)(I))
                Key.TextAlign = ContentAlignment.MiddleCenter
                Key.BorderStyle = BorderStyle.FixedSingle
                Key.BackColor = Color.WhiteSmoke
                Dim KeyWidth As Integer = Width * KeyUnits(Rows(R)(I)) \ Units
                ' The last key takes what rounding left over, so every row spans the width.
                If I = Rows(R).Length - 1 Then KeyWidth = Width - X
                Key.SetBounds(X, R * KeyHeight, KeyWidth, KeyHeight)
                X += KeyWidth
                AddHandler Key.MouseDown, AddressOf Key_MouseDown
                AddHandler Key.Click, AddressOf Key_Click
                Controls.Add(Key)
            Next
        Next
        ResumeLayout()

        ' Over the bottom of the form, unless that would cover the field.
        Dim FieldBottom As Integer = Frm.PointToClient(Entry.Parent.PointToScreen(New Point(0, Entry.Bottom))).Y
        If FieldBottom > Frm.ClientSize.Height - Height Then
            SetBounds(0, 0, Width, Height)
        Else
            SetBounds(0, Frm.ClientSize.Height - Height, Width, Height)
        End If
    End Sub

    Private Shared Function KeyUnits(ByVal Token As String) As Integer
        Select Case Token
            Case "Space" : Return 6
            Case "Enter", "Hide" : Return 2
            Case Else : Return 1
        End Select
    End Function

    Private Function KeyText(ByVal Token As String) As String
        If Token.Length = 1 AndAlso Caps Then Return Token.ToUpper()
        Return Token
    End Function

    ''' <summary>
    ''' Mono raises Click while the key still holds the mouse, so a dialog opened from the Click
    ''' (Enter submitting a form) would get no taps: the key does not hold it.
    ''' </summary>
    Private Sub Key_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        CType(sender, Control).Capture = False
    End Sub

    Private Sub Key_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Token As String = CStr(CType(sender, Label).Tag)
        Select Case Token
            Case "Hide"
                Visible = False
            Case "Aa"
                Caps = Not Caps
                For Each Key As Control In Controls
                    Key.Text = KeyText(CStr(Key.Tag))
                Next
            Case "<-"
                Target.Press(ChrW(Keys.Back), Keys.Back)
            Case "Enter"
                Target.Press(ChrW(Keys.Enter), Keys.Enter)
            Case "Space"
                Target.Press(" "c, Keys.Space)
            Case Else
                Dim Typed As Char = KeyText(Token)(0)
                Target.Press(Typed, CType(AscW(Char.ToUpper(Typed)), Keys))
        End Select
    End Sub

    Private Sub Target_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Target.Disposed
        Visible = False
    End Sub
End Class
