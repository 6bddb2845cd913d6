' Schedules one-shot delayed callbacks that run on a control's UI thread. setTimeout hands each
' request to a StackExecuter whose Windows Forms timer fires once. The executer then posts the
' delegate to the sender with BeginInvoke and raises Finished, which drops the request from the
' pending list. CancelTimers stops whatever is still pending.
Imports System.Timers
Namespace Core
Namespace Threading
Public Class Thread
    Private Stacks As New List(Of StackCommand)

    Public Delegate Sub CallBackDelegate(ByVal Params As Object)

    ''' <summary>
    ''' StackCommand is a structure, so each assignment copies it: the executer's copy, the list
    ''' entry and the value returned by setTimeout are separate, and isAborted or hasCompleted set
    ''' inside the executer do not show up in the other two.
    ''' </summary>
    Public Structure StackCommand
        Dim Sender As Control
        Dim Params As Object
        Dim TargetDelegate As CallBackDelegate
        Dim Interval As Integer
        Dim Executer As StackExecuter
        Dim isAborted As Boolean
        Dim hasCompleted As Boolean

    End Structure

    Public Sub CancelTimers()
        Dim i As Integer
        For i = 0 To Stacks.Count - 1
            If Not Stacks(i).hasCompleted Then
                If Not IsNothing(Stacks(i).Executer) Then
                    Stacks(i).Executer.StopExc()

                End If

            End If
        Next
        Stacks.Clear()
    End Sub

    Public Function setTimeout(ByVal Sender As Control, ByVal TargetDelegate As CallBackDelegate, ByVal Param As Object, ByVal Interval As Integer) As StackCommand
        Dim Stack As Threading.Thread.StackCommand = Nothing
        Stack.Sender = Sender
        Stack.Params = Param
        Stack.TargetDelegate = TargetDelegate
        Stack.Interval = Interval
        Dim StackExec As New StackExecuter(Stack)
        Stack.Executer = StackExec
        AddHandler StackExec.Finished, AddressOf Stack_Finished
        Stacks.Add(Stack)
        ' A Windows Forms timer rejects an interval below 1 with ArgumentOutOfRangeException, so
        ' an Interval of 0 throws here after the entry is already in the list.
        StackExec.StartExc()
        Return Stack
    End Function

    Private Sub Stack_Finished(ByVal Sender As StackExecuter)
        ' Walks backwards so that RemoveAt does not shift an unvisited entry into the current
        ' index.
        For i As Integer = Stacks.Count - 1 To 0 Step -1
            If Stacks(i).Executer Is Sender Then Stacks.RemoveAt(i)
        Next
    End Sub

    Public Class StackExecuter
        Public myStack As StackCommand
        WithEvents Cycle As New Windows.Forms.Timer

        Public Sub New(ByVal Stack As StackCommand)
            myStack = Stack
        End Sub

        Public Sub StartExc()
            myStack.isAborted = False
            Cycle.Interval = myStack.Interval
            Cycle.Enabled = True
        End Sub

        Public Sub StopExc()
            myStack.isAborted = True
            Cycle.Interval = 2
            Cycle.Enabled = False
        End Sub

        Private Sub Cycle_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cycle.Tick
            If myStack.isAborted Then
                myStack.hasCompleted = True
                RaiseEvent Finished(Me)
                Exit Sub
            End If
            ' Disabling the timer on the first tick is what makes the callback fire only once.
            Cycle.Interval = 2
            Cycle.Enabled = False
            Try
                myStack.Sender.BeginInvoke(myStack.TargetDelegate, New Object() {myStack.Params})

            Catch ex As Exception
            End Try
            myStack.hasCompleted = True
            RaiseEvent Finished(Me)

        End Sub

        Public Event Finished(ByVal Sender As StackExecuter)

    End Class

End Class

End Namespace
End Namespace
