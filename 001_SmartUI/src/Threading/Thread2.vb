Imports System.Threading
Namespace Threading
''' <summary>
''' Timeouts polled by a Manager thread of its own. Each due callback runs through
''' InvokeCaller.Invoke on that control's thread, and a callback's exception comes back as
''' ProcessError, raised on the same thread.
''' </summary>
Friend Class Thread2
    Private Delegate Sub ExceptionCallBack(ByVal ProcErr As ProcessException)
    Public Structure ProcessException
        Dim Thread As ProcessThread
        Dim Ex As Exception
    End Structure
    Public Delegate Sub CallBackDelegate(ByVal Params As Object)
    Public Structure ProcessThread
        Dim ThreadIndex As Long
        Dim TargetDelegate As CallBackDelegate
        Dim Param As Object
        Dim Ticks As Long
        Dim Cancel As Boolean
    End Structure
    Public Manager As System.Threading.Thread
    Private hasDisposed As Boolean
    Public Threads As New List(Of ProcessThread)
    Private WithEvents InvokeCaller As Windows.Forms.Control
    Private NextThreadIndex As Long
    Public Sub New(ByVal _InvokeCaller As Windows.Forms.Control)
        InvokeCaller = _InvokeCaller
        Manager = New System.Threading.Thread(AddressOf ProcessManager)
        Manager.Start()
    End Sub
    ''' <summary>
    ''' Each pass, every 100 ms, takes a due timeout off the list before calling it, so it runs
    ''' once. The list is locked while a pass reads it, and unlocked for the call.
    ''' </summary>
    Public Sub ProcessManager()
        Do
            Dim Due As ProcessThread = Nothing, HasDue As Boolean = False
            SyncLock Threads
                For X As Integer = 0 To Threads.Count - 1
                    If hasDisposed = True Then Exit For
                    ' A cancelled entry is removed and the pass ends, so each pass handles at most
                    ' one entry and the rest wait for the next pass.
                    If Threads(X).Cancel = True Then
                        Threads.Remove(Threads(X))
                        Exit For
                    End If
                    ' Due once the clock reaches the stored ticks. Several entries due together
                    ' therefore run one per pass, about 100 ms apart.
                    If Not Threads(X).Ticks > DateTime.Now.Ticks Then
                        Due = Threads(X) : HasDue = True
                        Threads.RemoveAt(X)
                        Exit For
                    End If
                Next
            End SyncLock
            ' Called after the lock is released: Invoke waits for the UI thread, and that thread
            ' may itself need the lock to call setTimeout.
            If HasDue Then ThreadComplete(Due)
            If hasDisposed Then Exit Do
            System.Threading.Thread.Sleep(100)
        Loop
    End Sub
    Public Sub ThreadComplete(ByVal Thread As ProcessThread)
        If Not hasDisposed Then
            Try
                InvokeCaller.Invoke(Thread.TargetDelegate, Thread.Param)
            Catch ex As Exception
                ' A disposed InvokeCaller is recognised only by the message text, and then every
                ' pending timeout is dropped.
                If InStr(ex.Message, "Cannot access a disposed") > 0 Then
                    CancelTimers()
                    Exit Sub
                Else
                    Dim Procer As New ProcessException
                    Dim Exc As New ExceptionCallBack(AddressOf ExceptionRaised)
                    With Procer
                        .Thread = Thread
                        .Ex = ex
                    End With
                    ' The failure is marshalled like the callback, so ProcessError handlers run on
                    ' InvokeCaller's thread.
                    InvokeCaller.Invoke(Exc, Procer)
                End If
            End Try
        End If
    End Sub
    Public Event ProcessError(ByVal Sender As Thread2, ByVal Message As String, ByVal ProcErr As ProcessException)
    Private Sub ExceptionRaised(ByVal ProcErr As ProcessException)
        ' The message is the delegate's ToString, a line break, then the exception message.
        Dim strMsg As String = ProcErr.Thread.TargetDelegate.ToString & vbCrLf & ProcErr.Ex.Message
        RaiseEvent ProcessError(Me, strMsg, ProcErr)
    End Sub
 
    Public Sub CancelTimers()
        SyncLock Threads
            For X As Integer = 0 To Threads.Count - 1
                Dim Process As ProcessThread = Threads(X)
                ' ProcessThread is a structure, so each Cancel is set on a copy and stored back.
                ' The list is then emptied under the same lock.
                Process.Cancel = True
                Threads(X) = Process
            Next
            Threads.Clear()
        End SyncLock

    End Sub
    Public Sub setTimeout(ByVal TargetDelegate As CallBackDelegate, ByVal Param As Object, ByVal Milliseconds As Double)
        Dim ProcessThread As New ProcessThread
        With ProcessThread
            .ThreadIndex = NextThreadIndex
            .TargetDelegate = TargetDelegate
            .Param = Param
            ' The delay becomes an absolute due time: 250 ms requested at tick T stores T +
            ' 2,500,000, at 10,000 ticks per millisecond. It runs on the first pass at or after
            ' that, up to about 100 ms late.
            .Ticks = DateTime.Now.AddMilliseconds(Milliseconds).Ticks
        End With
        SyncLock Threads
            Threads.Add(ProcessThread)
        End SyncLock
        NextThreadIndex += 1
    End Sub

End Class

End Namespace
