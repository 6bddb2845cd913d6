Namespace Tasks.Threads
''' <summary>
''' Raises InThread on the owner's UI thread, pausing InThreadDelay milliseconds between runs, until
''' the owner is disposed.
''' </summary>
Public MustInherit Class ThreadCycle
    Public Owner As Control
    Private Thread As System.Threading.Thread
    Private sInThreadDelay As Integer
    Public Event InThread(ByVal Sender As Control, ByVal Thread As ThreadCycle)

    Public Sub New(ByVal sOwner As Control, ByVal InThreadDelay As Integer)
        Owner = sOwner
        sInThreadDelay = InThreadDelay
    End Sub

    ''' <summary>
    ''' Errors while starting are swallowed. Each call starts a new thread and replaces the stored
    ''' one.
    ''' </summary>
    Public Sub StartMonitor(ByVal Priority As System.Threading.ThreadPriority)
        Try
            Thread = New System.Threading.Thread(AddressOf MonitorRun)
            Thread.Priority = Priority
            Thread.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MonitorRun()
        Do While Not Owner.IsDisposed
            Try
                RaiseMonitor()
            Catch ex As Exception When Owner.IsDisposed OrElse Owner.Disposing OrElse Not Owner.IsHandleCreated
                ' The owner's window went away between the check and the call.
            End Try
            System.Threading.Thread.Sleep(sInThreadDelay)
        Loop
    End Sub

    Private Delegate Sub CallBackMonitor()
    Private Sub RaiseMonitor()
        ' Invoke blocks until the handlers return, so the delay is the gap between runs, not a
        ' fixed period. Under Mono a form reports no InvokeRequired while its Load runs, and its
        ' Invoke then runs in place, so the monitor thread recognises itself and posts the call.
        If Owner.InvokeRequired OrElse System.Threading.Thread.CurrentThread Is Thread Then
            Dim cb As New CallBackMonitor(AddressOf RaiseMonitor)
            Owner.EndInvoke(Owner.BeginInvoke(cb))
        Else
            RaiseEvent InThread(Owner, Me)
        End If
    End Sub

    Public Sub StopMonitor()
        Try
            ' If no thread was started, this only clears the field.
            If Not IsNothing(Thread) Then Thread.Abort()
        Catch ex As Exception
        End Try
        Thread = Nothing
    End Sub

End Class
End Namespace
