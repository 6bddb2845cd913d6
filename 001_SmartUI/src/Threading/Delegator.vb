Option Strict On
Option Explicit On
Imports System.Threading

Namespace Threading
''' <summary>
''' Runs a method once after a delay. setTimeout files the timeout in ThreadList and starts an async
''' delegate that sleeps on a pool thread. CallbackTimeout then runs the method only if its key is
''' still listed, so stopTimeouts cancels every pending timeout by emptying the list.
''' </summary>
Friend Class Delegator

    Public Delegate Sub SubDelegate(ByVal T As Object)
    Private Delegate Function TimeoutDelegate(ByVal Struct As TimeoutStructure) As Object
    ''' <summary>
    ''' Counter behind each timeout's key, which is KeyPrefix followed by the number: the first
    ''' setTimeout gives 1 and the key "A1".
    ''' </summary>
    Private TimeoutID As Integer
    Private AbortTimeoutID As Integer
    Private ThreadList As Collections.Specialized.ListDictionary
    Private KeyPrefix As Char
    Private Structure TimeoutStructure
        Dim DelegateTimeout As TimeoutDelegate
        Dim DelegateMethod As SubDelegate
        Dim Delay As Integer
        Dim Param As Object
        Dim InvokeTarget As System.Windows.Forms.Control
        Dim hasAborted As Boolean
        Dim TimeoutID As Long
    End Structure
    Public Sub New()
        TimeoutID = 0
        AbortTimeoutID = 0
        ThreadList = New Collections.Specialized.ListDictionary
        KeyPrefix = "A"c
    End Sub

    ''' <summary>
    ''' Runs on the pool thread: blocks it for Delay milliseconds, then hands the structure back so
    ''' that EndInvoke in CallbackTimeout can return it.
    ''' </summary>
    Private Function RunTimeout(ByVal Struct As TimeoutStructure) As TimeoutStructure
        System.Threading.Thread.Sleep(Struct.Delay)
        Return Struct
    End Function
    ''' <summary>
    ''' ThreadList is locked for each read and change: callbacks end on pool threads.
    ''' </summary>
    Public Sub stopTimeouts()
        SyncLock ThreadList
            ThreadList.Clear()
        End SyncLock
    End Sub
    Public Function setTimeout(ByVal DelegateMethod As SubDelegate, ByVal Param As Object, ByVal Delay As Integer, Optional ByVal InvokeTarget As System.Windows.Forms.Control = Nothing) As Boolean
        Try
            Dim DTimeout As New TimeoutDelegate(AddressOf RunTimeout)
            Dim Struct As New TimeoutStructure
            TimeoutID += 1
            With Struct
                .DelegateTimeout = DTimeout
                .TimeoutID = TimeoutID
                .DelegateMethod = DelegateMethod
                .Delay = Delay
                .Param = Param
                .InvokeTarget = InvokeTarget
            End With
            SyncLock ThreadList
                ThreadList.Add(KeyPrefix & TimeoutID, Struct)
            End SyncLock
            ' The delegate itself goes in as the async state, because CallbackTimeout needs it to
            ' call EndInvoke.
            DTimeout.BeginInvoke(Struct, AddressOf CallbackTimeout, DTimeout)
            Return True
        Catch ex As Exception
            ' Any exception while queuing is reported as False instead of being thrown.
            Return False
        End Try
    End Function
    Private Sub CallbackTimeout(ByVal result As IAsyncResult)
        Dim DTimeout As TimeoutDelegate = CType(result.AsyncState, TimeoutDelegate)
        Dim Struct As TimeoutStructure = CType(DTimeout.EndInvoke(result), TimeoutStructure)
        SyncLock ThreadList
            ' A key cleared by stopTimeouts is skipped. Removing the key under the lock lets each
            ' method run at most once.
            If Not ThreadList.Contains(KeyPrefix & Struct.TimeoutID) Then Exit Sub
            ThreadList.Remove(KeyPrefix & Struct.TimeoutID)
        End SyncLock
        ' With no target the method runs on the pool thread. With one, Control.Invoke runs it on
        ' that control's thread and waits. Exceptions from the method are swallowed either way.
        Try
            If IsNothing(Struct.InvokeTarget) Then
                Struct.DelegateMethod.Invoke(Struct.Param)
            Else
                Struct.InvokeTarget.Invoke(Struct.DelegateMethod, Struct.Param)
            End If
        Catch ex As Exception
        End Try
    End Sub


End Class
End Namespace
