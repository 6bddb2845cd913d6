Namespace Threading
''' <summary>
''' Runs a delegate once on a control's UI thread after a delay; each call gets its own
''' StackExecuter with a Windows Forms Timer, and Stacks holds the pending commands.
''' </summary>
Friend Class Thread

    Public Delegate Sub CallBackDelegate(ByVal Params As Object)
    Public Structure StackCommand
        Dim Sender As System.Windows.Forms.Control
        Dim Params As Object
        Dim TargetDelegate As CallBackDelegate
        Dim Interval As Integer
        Dim Executer As StackExecuter
        Dim isAborted As Boolean
        Dim hasCompleted As Boolean
    End Structure
    Public Stacks As List(Of StackCommand)
    Class StackExecuter
        Public myStack As StackCommand
        ''' <summary>
        ''' A Windows Forms Timer raises Tick through the message loop, so the delay only elapses
        ''' while that loop is running.
        ''' </summary>
        Private WithEvents Cycle As New Windows.Forms.Timer
        Public Sub New(ByVal Stack As StackCommand)
            Me.myStack = Stack
        End Sub
        Public Sub StartExc()
            myStack.isAborted = False
            Cycle.Interval = myStack.Interval
            Cycle.Enabled = True
        End Sub
        Public Overloads Sub StopExc()
            myStack.isAborted = True
            Cycle.Interval = 2
            Cycle.Enabled = False
        End Sub
        ''' <summary>
        ''' Disables the timer on the first tick so the delegate runs once, queues it on Sender's
        ''' thread with BeginInvoke, ignores any exception from that call and raises Finished.
        ''' </summary>
        Private Sub Cycle_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cycle.Tick
            If myStack.isAborted = True Then
                myStack.hasCompleted = True
                RaiseEvent Finished(Me)
                Exit Sub
            End If
            Cycle.Interval = 2
            Cycle.Enabled = False
            Try
                myStack.Sender.BeginInvoke(myStack.TargetDelegate, myStack.Params)
            Catch ex As Exception
            End Try
            myStack.hasCompleted = True
            RaiseEvent Finished(Me)
        End Sub

        Public Event Finished(ByVal Sender As StackExecuter)
    End Class
    Public Sub New()
        Me.Stacks = New List(Of StackCommand)
    End Sub
    ''' <summary>
    ''' Stops every executer whose command is not marked completed, then empties the list.
    ''' </summary>
    Public Sub CancelTimers()
        For X As Integer = 0 To Me.Stacks.Count - 1
            If Not Me.Stacks(X).hasCompleted = True Then
                If Not IsNothing(Me.Stacks(X).Executer) Then
                    Me.Stacks(X).Executer.StopExc()
                End If
            End If
        Next
        Me.Stacks.Clear()
    End Sub
    ''' <summary>
    ''' Interval is in milliseconds; a Windows Forms Timer rejects values below one, and that
    ''' exception from StartExc is shown in a message box titled with the current count.
    ''' </summary>
    Public Function setTimeout(ByVal Sender As System.Windows.Forms.Control, ByVal TargetDelegate As CallBackDelegate, ByVal Param As Object, ByVal Interval As Integer) As StackCommand
        Dim Stack As New StackCommand
        With Stack
            .Sender = Sender
            .Params = Param
            .TargetDelegate = TargetDelegate
            .Interval = Interval
        End With
        ' StackCommand is a structure, so the executer and the list each hold their own copy;
        ' later changes to one are not seen in the other.
        Dim objExecuter As New StackExecuter(Stack)
        Stack.Executer = objExecuter
        AddHandler objExecuter.Finished, AddressOf Stack_Finished
        Me.Stacks.Add(Stack)
        Try
            objExecuter.StartExc()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Stacks.Count)
        End Try
        Return Stack
    End Function
    Private Sub Stack_Finished(ByVal Sender As StackExecuter)
        Me.Stacks.Remove(Sender.myStack)
    End Sub
End Class
End Namespace
