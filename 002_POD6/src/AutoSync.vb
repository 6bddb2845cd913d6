Imports System.Threading
Imports System.IO
Imports POD6.Helpers
Imports POD6.service
''' <summary>
''' Shared state only: one background loop serves the whole app, and the service proxy is rebuilt
''' before every upload pass.
''' </summary>
Public Class AutoSync
    Private Shared wService As ElroLor
  
    Private Shared isRunning As Boolean = False
    Private Shared Sub InitNetwork()
                Globals.LoadConfig()
                wService = New ElroLor()
                wService.Url = Globals.Config.ServiceURL

                If Len(Globals.Config.proxy) > 0 Then
                   
                    Try
                        If Not Globals.Config.ProxyDock OrElse DeviceConfiguration.isDocked Then
                            wService.Proxy = New System.Net.WebProxy(Globals.Config.proxy, Globals.Config.proxyPort)
                        End If
                    Catch ex As Exception
                    End Try
                End If
              
            End Sub
    Public Shared Event FileCountChanged(ByVal FileCount As Integer)
    ''' <summary>
    ''' Raises FileCountChanged only when the combined count of transaction and attachment files
    ''' differs from the last scan.
    ''' </summary>
    Private Shared Sub DoFileCountChanged()
        Dim FileCount As Integer = 0
        Dim Files As String()
        
        ' Scan the transactions path
        Try
            ' A missing or unreadable folder counts as zero files and does not stop the scan.
            Files = Directory.GetFiles(Paths.Transactions)
            FileCount = Files.Length
        Catch ex As Exception
        End Try

        Try
            Files = Directory.GetFiles(Paths.Attachments)
            FileCount = FileCount + Files.Length
        Catch ex As Exception
        End Try

        ' Has anything changed?
        If FileCount = LastFileCount Then
            ' LastFileCount starts at 0, so the first scan raises the event only if files are
            ' already waiting.
            Exit Sub
        End If
        LastFileCount = FileCount
        ' We have a change so call the event.
        RaiseEvent FileCountChanged(FileCount)
    End Sub
    Private Shared LastFileCount As Integer
    ' Start/renew Autosync
    Public Shared Sub StartAutoSync()
        ' poke the thread to carry on.
        SpinCount = 0
        ' The loop itself starts once, and only when the settings enable auto sync.
        If Globals.Config.EnableAutoSync AndAlso IsNothing(Thread) Then
            isRunning = True
            Thread = New System.Threading.Thread(AddressOf InThread)
            Thread.IsBackground = True
            Thread.Start()
        End If
    End Sub
    ' Stop autosync
    Public Shared Sub StopAutoSync()
        ' Kill the thread
        isRunning = False
        Try
            ' If no thread exists, the call throws and the exception is ignored.
            Thread.Abort()
        Catch ex As Exception
        End Try
        Thread = Nothing
    End Sub
    Private Shared Thread As Thread
    ' Thread function
    Private Shared Sub InThread()
        ' Do...Loop While runs the body at least once, so one scan happens even if isRunning is
        ' already False.
        Do
            ' Look for changes to attachment or transfers folders
            DoFileCountChanged()
            ' Look for things to send every 5th spin
            Try
                ' The loop sleeps 5 seconds per spin, so a sync runs about every 25 seconds.
                ' StartAutoSync resets the count, which delays the next sync by a full five spins.
                If SpinCount = 5 Then
                    ' Reset spin count
                    SpinCount = 0
                    ' Do a transaction sync
                    SyncTransactions()
                End If
            Catch ex As Exception
            End Try
            SpinWait()
          
        Loop While isRunning
    End Sub
    Private Shared SpinCount As Integer
    Private Shared Sub SpinWait()
        SpinCount += 1
        System.Threading.Thread.Sleep(5000)   'Wait 5 seconds before next check
    End Sub
    ' Send all transaction files top see what transactions exist
    Private Shared Function SyncTransactions() As Boolean
       
        ' Reloads the config and creates a new proxy each pass, so config changes apply at the
        ' next sync.
        InitNetwork()
   
        Dim Data As Byte() 
        Dim SerializationHelper As New SerialBase(Of Object)
        Dim files As New List(Of String) 
        ' Paths.Transactions is joined without a separator, so it must end with one.
        files.Add(Paths.Transactions + "Transfers.xml")
        files.Add(Paths.Transactions + "Damages.xml")
        files.Add(Paths.Transactions + "Deliveries.xml")
        files.Add(Paths.Transactions + "Collections.xml")
        For Each f As String In files
            If File.Exists(f) Then
                Try
                    Data = SerializationHelper.ReadAllBytes(f)
                    ' A file is deleted only after the service reports success. Otherwise it stays
                    ' and is sent again next pass.
                    If wService.TransferXml2(System.IO.Path.GetFileNameWithoutExtension(f), Globals.CurrentFileID, Data, Globals.CustomerID).Result = True Then
                        File.Delete(f)
                    End If
                Catch ex As Exception
                    ' Any failure ends the whole pass, and the remaining files wait for the next
                    ' sync.
                    Return False
                End Try
            End If
        Next
        Return True
    End Function
End Class
