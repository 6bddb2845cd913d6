' Sets up the web service client and sends files to it. InitNetwork installs the certificate
' policy, loads the configuration and builds the shared wService client with its URL and optional
' proxy, so it has to run before wService is used. ServiceClient.SetFile and FileTransfer both
' upload a file in chunks through UploadPacket, passing True for FirstRun only with the first
' chunk. SetFile blocks and reports through a ProgressIndicator; FileTransfer runs on a worker
' thread and marshals progress onto a UI control. FileArchive packs files into one gzip stream
' followed by a plain-text index and an 8-byte size trailer, and unpacks them in the same order.
Imports System.Text, System.Web, System.IO

Public Module ServiceModule

    ''' <summary>
    ''' Nothing until InitNetwork assigns it.
    ''' </summary>
    Public wService As service.ElroLor

    Public Sub InitNetwork()
        ' The policy is set process-wide before the client is built, so it covers every request
        ' made afterwards.
        System.Net.ServicePointManager.CertificatePolicy = New trustedCertificatePolicy
        ' Loading first makes ServiceURL and the proxy settings the stored values, not the
        ' defaults.
        Globals.LoadConfig()
        wService = New service.ElroLor
        wService.Url = Globals.Config.ServiceURL

        ' An empty proxy string means a direct connection; errors while setting the proxy are
        ' swallowed, leaving the client without one.
        If Len(Globals.Config.proxy) > 0 Then
            Try
                ' With ProxyDock the proxy is only reached from the cradle.
                If Not Globals.Config.ProxyDock OrElse DeviceConfiguration.isDocked Then
                    wService.Proxy = New System.Net.WebProxy(Globals.Config.proxy, Globals.Config.proxyPort)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Class trustedCertificatePolicy : Implements System.Net.ICertificatePolicy
        'accepts a certificate only when the platform reports no problem with it
        Public Function CheckValidationResult(ByVal srvPoint As System.Net.ServicePoint, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal request As System.Net.WebRequest, ByVal certificateProblem As Integer) As Boolean Implements System.Net.ICertificatePolicy.CheckValidationResult
            Return certificateProblem = 0
        End Function
    End Class

    Class ServiceClient

        Public Shared ReadOnly Property AppKey() As String
            Get
                ' Same value as Globals.CustomerID, so the file is read again on each access.
                Return Globals.CustomerID
            End Get
        End Property
        ''' <summary>
        ''' Bytes per UploadPacket call, 70 × 1024; a 150,000-byte file goes as 71,680 + 71,680 +
        ''' 6,640.
        ''' </summary>
        Public Shared ChunkSize As Integer = 71680

        Public Shared Function GetFile(ByVal Base As service.ElroLor, ByVal file As String, ByVal dest As String, Optional ByRef PI As ProgressIndicator = Nothing) As Boolean
            Return True
        End Function

        Public Shared Function SetFile(ByVal Base As service.ElroLor, ByVal file As String, ByVal dest As String, Optional ByRef PI As ProgressIndicator = Nothing) As Boolean
            file = ResolvePath(file)
            ' With no destination name, the file is uploaded under its bare file name.
            If Len(dest) = 0 Then dest = Path.GetFileName(file)

            Dim Buffer() As Byte
            Dim DataRead As Integer
            Dim FileFlushed As Long, FileSize As Long
            Dim FirstRun As Boolean

            FileFlushed = 0
            Dim FS As FileStream = Nothing
            Try
                ' FileShare.ReadWrite lets other writers keep the file open; FileSize is fixed at
                ' this point.
                FS = IO.File.Open(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                FileSize = FS.Length
                FirstRun = True
                ' An empty file never enters the loop, so no packet is sent for it and the
                ' function still returns True.
                Do Until FileFlushed >= FileSize
                    If Not IsNothing(PI) Then
                        ' CInt throws for sizes beyond the Integer range, which lands in the Catch
                        ' and returns False when a ProgressIndicator is given.
                        PI.I = CInt(FileFlushed)
                        PI.Max = CInt(FileSize)
                        PI.StatusTx = "Uploading.. " & Path.GetFileName(file)
                        PI.Raise()
                    End If

                    ' A new buffer is made each pass and trimmed to the bytes read, so the last
                    ' packet carries no padding.
                    ReDim Buffer(ServiceClient.ChunkSize - 1)
                    DataRead = FS.Read(Buffer, 0, Buffer.Length)
                    ' A file that shrank while it was sent ends here.
                    If DataRead = 0 Then Exit Do
                    If DataRead > 0 Then ReDim Preserve Buffer(DataRead - 1)


                    ' Only the first call passes True for FirstRun, because FirstRun is cleared
                    ' right after it.
                    Base.UploadPacket(dest, Buffer, FirstRun, Globals.CustomerID)
                    FirstRun = False
                    FileFlushed += DataRead
                Loop
                If Not IsNothing(PI) Then
                    PI.I = 100
                    PI.Max = 100
                    PI.Finished = True
                    PI.Raise()
                End If

                Return True
            Catch ex As Exception
                ' Any exception from opening, reading or UploadPacket gives False; packets already
                ' sent stay sent.
                Return False
            Finally
                If Not IsNothing(FS) Then
                    FS.Close() : FS.Dispose() 'ahh yess, kick him while hes down.
                End If
                ' Runs after both outcomes, so on success listeners see Finished raised twice and
                ' on failure once.
                If Not IsNothing(PI) Then
                    PI.Finished = True
                    PI.Raise()
                End If
            End Try

        End Function

        Public Shared Function ResolvePath(ByVal Filename As String) As String
            ' Returns the name unchanged, so SetFile opens the path exactly as given.
            Return Filename
        End Function
    End Class

    ''' <summary>
    ''' Plain mutable progress state: callers set the fields, then Raise fires StatusChanged on the
    ''' caller's thread, and handlers read the fields.
    ''' </summary>
    Class ProgressIndicator
        Public Event StatusChanged()

        Public I As Integer
        Public Max As Integer
        Public StatusTx As String
        Public Title As String
        Public Finished As Boolean

        Public Sub Raise()
            RaiseEvent StatusChanged()
        End Sub
    End Class

End Module

Public Class FileArchive
    ''' <summary>
    ''' Trailer width: the ASCII digits of the index length, padded with zero bytes or cut to 8, so
    ''' the index length must fit in 8 digits.
    ''' </summary>
    Const EndBlockSize As Integer = 8

    Public Filename As String
    Public PI As New ServiceModule.ProgressIndicator

    Public Sub New(ByVal Filename As String)
        Me.Filename = Filename
    End Sub
    Public Sub New(ByVal Filename As String, ByVal PI As ServiceModule.ProgressIndicator)
        Me.Filename = Filename
        Me.PI = PI
    End Sub

    ' Adds the specified directory to the archive recursively.
    Public Sub Add(ByVal Dir As String)
        Dim L As New List(Of String)
        GetDirectory(Dir, L)
        ' The walked folder becomes RootPath, so entry names are relative to it.
        Me.Add(L.ToArray, Dir)
    End Sub
    ' Enumerates the directorys files recursively.
    Public Shared Sub GetDirectory(ByVal Path As String, ByRef Files As List(Of String))
        ' Depth first: a folder's own files come before those of its subfolders, and that order is
        ' kept in the archive.
        Files.AddRange(Directory.GetFiles(Path))
        For Each D As String In Directory.GetDirectories(Path)
            GetDirectory(D, Files)
        Next
    End Sub

    Public Sub Add(ByVal Files() As String, ByVal RootPath As String)
        Dim FS As FileStream
        Dim FSA As FileStream = File.Open(Filename, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
        ' All files go into this single gzip stream back to back; only the sizes in the index mark
        ' where each one ends.
        Dim GZ As New System.IO.Compression.GZipStream(FSA, System.IO.Compression.CompressionMode.Compress)
        Dim Data() As Byte
        Dim MS As New MemoryStream
        Dim Size As Integer



        FSA.Position = 0
        ' OpenOrCreate plus SetLength(0) means an existing archive is overwritten, not appended
        ' to.
        FSA.SetLength(0)

        Dim EntryDir As String = String.Empty
        For Each SourceFile As String In Files
            Try
                FS = File.Open(SourceFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                FS.Position = 0

                Size = CInt(FS.Length)
                TransferStream(FS, GZ, Size)

                FS.Close() : FS.Dispose() : FS = Nothing


                ' With RootPath "\data\" (6 characters) and file "\data\sub\a.txt", EntryDir is
                ' "\data\sub\" and Mid from position 6 keeps "\sub\", giving the entry
                ' "\sub\a.txt".
                EntryDir = Mid(SourceFile, 1, Len(SourceFile) - Len(Path.GetFileName(SourceFile)))
                EntryDir = Mid(EntryDir, Len(RootPath))

                ' Each index record is "name|size#"; Extract splits on exactly these two
                ' characters.
                Data = Text.Encoding.ASCII.GetBytes(EntryDir & Path.GetFileName(SourceFile) + "|" + CStr(Size) + "#")
                MS.Write(Data, 0, Data.Length)

            Catch ex As Exception
                'locked file?
            End Try
        Next
        GZ.Close() : GZ.Dispose()
        FSA.Close() : FSA.Dispose()

        'compress the file index
        FSA = File.Open(Filename, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
        Dim IndexSize As Integer = CInt(MS.Length)
        FSA.Position = FSA.Length
        ' TransferStream rewinds the seekable MemoryStream to 0 first, which is needed because
        ' writing left its position at the end.
        TransferStream(MS, FSA, MS.Length)


        Data = Text.Encoding.ASCII.GetBytes(CStr(IndexSize))
        ReDim Preserve Data(EndBlockSize - 1)
        FSA.Position = FSA.Length
        FSA.Write(Data, 0, Data.Length)

        FSA.Close() : FSA.Dispose()
    End Sub

    Public Sub Extract(ByVal DestinationDir As String)
        Dim FSA As FileStream = File.Open(Filename, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
        Dim Data(EndBlockSize - 1) As Byte

        FSA.Position = FSA.Length - EndBlockSize
        FSA.Read(Data, 0, Data.Length)

        ' Reads the trailer written by Add to learn how many index bytes sit just before it.
        Dim IndexSize As Integer = Integer.Parse(Encoding.ASCII.GetString(Data, 0, Data.Length))

        FSA.Position = FSA.Length - (IndexSize + EndBlockSize)
        Data = New Byte(IndexSize - 1) {}
        FSA.Read(Data, 0, Data.Length)
        Dim Index As String = Encoding.ASCII.GetString(Data, 0, Data.Length)

        FSA.Position = 0
        ' GZipStream cannot seek, so TransferStream does not rewind it, and each entry continues
        ' where the previous one stopped; entries must be read in index order.
        Dim GZ As New System.IO.Compression.GZipStream(FSA, System.IO.Compression.CompressionMode.Decompress)


        Directory.CreateDirectory(DestinationDir)

        Dim SubFile As String
        Dim SubFilename As String, SubSize As Integer
        For Each SubFile In Index.Split("#"c)
            If Len(SubFile) > 0 Then
                SubFilename = SubFile.Split("|"c)(0)
                SubSize = Integer.Parse(SubFile.Split("|"c)(1))

                ' Rejected names are still read out to Stream.Null, so the following entries stay
                ' aligned in the shared stream.
                If Not IsEntryWithinArchive(SubFilename) Then
                    Dim Discard As Stream = Stream.Null
                    TransferStream(GZ, Discard, SubSize)
                    Continue For
                End If

                SubFilename = DestinationDir & SubFilename
                ' Creates the entry's folder from the part of the full path before its file name.
                Directory.CreateDirectory(Mid(SubFilename, 1, Len(SubFilename) - Len(Path.GetFileName(SubFilename))))
                Try
                    Dim FS As FileStream = File.Open(SubFilename, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                    FS.Position = 0
                    FS.SetLength(0)

                    TransferStream(GZ, FS, SubSize)

                    FS.Close() : FS.Dispose() : FS = Nothing
                Catch Ex As Exception
                    ' The entry's bytes are still read, so the next entry starts at the right
                    ' offset.
                    Dim Discard As Stream = Stream.Null
                    TransferStream(GZ, Discard, SubSize)
                End Try
            End If
        Next SubFile

        GZ.Close() : GZ.Dispose()
        FSA.Close() : FSA.Dispose()
    End Sub

    Private Shared Function IsEntryWithinArchive(ByVal EntryName As String) As Boolean
        ' Splits on both separators. A segment of two or more characters that is all dots, once
        ' trailing spaces are trimmed (".." or "... "), or any segment with a colon, rejects the
        ' name. A single "." and the empty first segment of "\sub\a.txt" pass.
        For Each Segment As String In EntryName.Split("\"c, "/"c)
            Dim S As String = Segment.TrimEnd(" "c)
            If S.Length >= 2 AndAlso S.Trim("."c).Length = 0 Then Return False
            If Segment.IndexOf(":"c) >= 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Copies TotalBytes bytes, or until input ends when TotalBytes is -1, in reads of at most
    ''' 1,024,000 bytes, updating PI after each write.
    ''' </summary>
    Private Sub TransferStream(ByRef InStream As Stream, ByRef OutStream As Stream, Optional ByVal TotalBytes As Long = -1, Optional ByVal SeekIn As Boolean = True)
        If InStream.CanSeek And SeekIn Then
            InStream.Position = 0
        End If

        Dim ReadSize As Integer = 1024 * 1000
        Dim Data() As Byte
        Dim DataRead As Integer
        Dim TotalTransfer As Integer = 0
        Do While (1 = 1)
            If Not TotalBytes = -1 Then
                ' Caps the last read so it never takes the next entry's bytes: for 1,500,000
                ' bytes, reads are 1,024,000 then 476,000.
                If ReadSize > TotalBytes - TotalTransfer Then ReadSize = CInt(TotalBytes - TotalTransfer)
            End If

            ReDim Data(ReadSize - 1)
            DataRead = InStream.Read(Data, 0, Data.Length)
            TotalTransfer += DataRead
            ' Input that ends early stops the copy, so fewer than TotalBytes bytes may be written.
            If DataRead = 0 Then Exit Do
            ReDim Preserve Data(DataRead - 1)
            OutStream.Write(Data, 0, Data.Length)
            PI.I = TotalTransfer
            If TotalBytes = -1 Then
                ' With no known total, Max tracks the bytes copied so far.
                PI.Max = PI.I
            Else
                PI.Max = CInt(TotalBytes)
            End If
            PI.Raise()

            If TotalTransfer >= TotalBytes And Not TotalBytes = -1 Then
                Exit Do
            End If
        Loop
    End Sub

End Class

Public Class FileTransfer
    Public Enum TransferState
        Idle = 0
        Transfering = 1
        TransferError = 2
    End Enum
    ''' <summary>
    ''' Matches the FileProgress signature so it can be passed to Control.Invoke, which runs the
    ''' handlers on the control's thread.
    ''' </summary>
    Private Delegate Sub Delagate_StatusChanged(ByVal I As Integer, ByVal Max As Integer, ByVal FileName As String, ByVal Status As TransferState, ByRef F As FileStream)
    Public Event FileProgress(ByVal I As Integer, ByVal Max As Integer, ByVal FileName As String, ByVal Status As TransferState, ByRef F As FileStream)
    Private TargetFile As String

    Private WebService As service.ElroLor
    ''' <summary>
    ''' Both flags are written by the caller's thread and polled by the worker between packets.
    ''' </summary>
    Private Paused As Boolean = False
    Private hasDisposed As Boolean = False
    Private _ITarget As Control

    Private T As System.Threading.Thread

    Public Sub Resume_()
        Paused = False
    End Sub

    Public Sub Pause_()
        Paused = True
    End Sub


    Public Sub New(ByVal Sender As Control, ByVal SetService As service.ElroLor)
        WebService = SetService
        _ITarget = Sender
    End Sub

    Private Sub StatusChanged(ByVal I As Integer, ByVal Max As Integer, ByVal FileName As String, ByVal Status As TransferState, ByRef F As FileStream)
        RaiseEvent FileProgress(I, Max, FileName, Status, F)
    End Sub

    Public Sub Dispose()
        ' Only sets the flag; the worker stops before its next packet and closes the file without
        ' raising a final event.
        hasDisposed = True
    End Sub

    Private ReadOnly Property InvocationTarget() As Control
        Get
            Return _ITarget
        End Get
    End Property

    Public Sub BeginUpload(ByVal FileName As String)
        ' Flags are reset, so a disposed or paused instance can start again; TargetFile is shared
        ' with any previous worker.
        Paused = False
        hasDisposed = False

        TargetFile = FileName
        If IsNothing(T) Then
Remake:         T = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf _Upload))
        Else
            Try
                ' A running upload is aborted before a fresh thread is built, because a Thread
                ' object cannot be started twice.
                T.Abort()
            Catch ex As Exception
            End Try
            GoTo Remake
        End If
        T.Start()
    End Sub

    Private Function Send(ByVal FileName As String, ByVal Buffer() As Byte, ByVal ExpectedLength As Integer, ByVal FirstRun As Boolean) As Boolean
        Try
            ' Any exception becomes False, which _Upload turns into a TransferError.
            WebService.UploadPacket(FileName, Buffer, FirstRun, Globals.CustomerID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub _Upload()
        Dim F As FileStream = Nothing

        Dim N As String = Path.GetFileName(TargetFile)
        Dim DelagateStatus As New Delagate_StatusChanged(AddressOf StatusChanged)
        Dim FirstRun As Boolean = True

        Dim PacketSize As Integer
        Dim BytesToSend As Integer
        Dim BytesSent As Integer
        Dim TotalLength As Integer

        Dim ControlToMonitor As Control = InvocationTarget
        Dim Status As TransferState
        Status = TransferState.Idle

        Try
            F = File.OpenRead(TargetFile)
            ' Packets are 10 × 1024 bytes; a 25,000-byte file goes as 10,240 + 10,240 + 4,520.
            PacketSize = 1024 * 10
            BytesToSend = CInt(F.Length)
            TotalLength = CInt(F.Length)
            BytesSent = 0

            ' An empty file skips the loop and raises no progress event.
            Do Until BytesToSend = 0
                If hasDisposed Then GoTo ThreadExit
                ' Pause_ holds the next packet until Resume_ or Dispose.
                Do While Paused And Not hasDisposed
                    System.Threading.Thread.Sleep(100)
                Loop
                Status = TransferState.Transfering
                Application.DoEvents()

                If PacketSize > BytesToSend Then PacketSize = BytesToSend

                Dim D(PacketSize - 1) As Byte
                F.Read(D, 0, D.Length)
                If Send(TargetFile, D, TotalLength, FirstRun) = False Then
                    Status = TransferState.TransferError
                    ' Err.Raise jumps to the Catch, which reports TransferError with the bytes
                    ' sent so far.
                    Err.Raise(101, Me, "Transfer Error")
                End If

                FirstRun = False

                BytesToSend -= D.Length
                BytesSent += D.Length
                ' Invoke blocks until the control's thread has run the handlers, and F is handed
                ' over still open.
                ControlToMonitor.Invoke(DelagateStatus, BytesSent, TotalLength, N, Status, F)
            Loop
        Catch ex As Exception
            ' Errors after the last byte raise no event; a file that cannot be opened (F still
            ' Nothing) reports TransferError.
            If Not BytesToSend = 0 OrElse IsNothing(F) Then
                Status = TransferState.TransferError
                If Status = TransferState.TransferError Then
                    ControlToMonitor.Invoke(DelagateStatus, BytesSent, TotalLength, N, Status, F)
                End If
            End If
        End Try

ThreadExit:
        If Not IsNothing(F) Then
            ' Reached after success, failure and Dispose alike, so the file is closed on every
            ' path.
            F.Close() : F.Dispose()
        End If
        Status = TransferState.Idle
    End Sub
End Class
