Imports System.IO
Imports System.Net
Imports System.Data.SQLite
Imports POD6.Database
Imports POD6.Configuration

''' <summary>
''' User control that runs a device sync on a worker thread and reports progress in its own log
''' list, status label and progress bar; every UI change from the worker is marshalled back through
''' Invoke.
''' </summary>
Public Class SyncDevice
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' StatusChanged from this indicator is routed to SetStatus by PI_StatusChanged; it is also
    ''' handed to the attachment upload and to the update archive extraction, so their progress
    ''' shows on the same bar.
    ''' </summary>
    Dim WithEvents PI As New ServiceModule.ProgressIndicator ' Handles the progress rising from file uploads, downloads etc.
    ''' <summary>
    ''' A new thread is created on each Init; CancelCmd aborts it and clears this reference.
    ''' </summary>
    Private Thread As Threading.Thread 'Thread used to run the outsync.
    ''' <summary>
    ''' Init sets a 200 ms interval; it is switched off by StopAnimation, which GetTOD always calls
    ''' when it finishes.
    ''' </summary>
    Private WithEvents AnimationTimer As New System.Windows.Forms.Timer ' handles ticks for the progressbar
    ''' <summary>
    ''' Set by Init; when True, InSync skips attachments, database download, archive, profile,
    ''' locations, reasons and the update check.
    ''' </summary>
    Private QuickSyncMode As Boolean = False ' Handles the quicksync mode
    ''' <summary>
    ''' Raised only from the Disposed handler, so listeners hear of it when the control goes away
    ''' after a success, a failure or a cancel.
    ''' </summary>
    Public Event SyncComplete(ByVal Sender As SyncDevice) ' an event raised when the device syncronisation is complete
    Private ServiceClient As New ServiceModule.ServiceClient

    ''' <summary>
    ''' Asks the service for the newest version and receives text of the form size|version, e.g.
    ''' "2048|1.2.3" plus a line feed gives a size of 2048 and version "1.2.3". Every path returns
    ''' True, so a failed check or a declined update never stops the sync; an accepted update ends
    ''' the process instead.
    ''' </summary>
    Private Function CheckForUpdates() As Boolean
        WriteLog("Checking for updates..[" & Globals.Version & "]")
        Try
            'Get the lastest version available
            Dim NewUpdate As String = ServiceModule.wService.CheckForUpdates(Globals.Version)
            'Extract the update size
            Dim NewUpdateSize As Long = Long.Parse(NewUpdate.Split("|"c)(0))

            ' The line feed is stripped so that the comparison with Globals.Version is not thrown
            ' off by it.
            Dim VersionID As String = Replace(NewUpdate.Split("|"c)(1), vbLf, String.Empty)

            'Check for updates
            If NewUpdateSize > 0 And VersionID <> Globals.Version Then
                ' Declining returns True, so InSync goes on to report the sync as completed.
                If MsgBox("Software Version " & VersionID & " is available. Update now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Update Ready") = MsgBoxResult.No Then Return True
                PI.StatusTx = "Updating Software.."
                'Finally download the update
                Try
                    ' OpenOrCreate keeps any old file, so SetLength(0) on the next line truncates
                    ' it before the new bytes are appended.
                    Dim UpdateStream As FileStream = File.Open(Paths.UpdateZifPath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                    UpdateStream.SetLength(0)
                    Dim Downloaded As Long = 0
                    PI.I = 0
                    PI.Max = NewUpdateSize
                    ' Each request passes the bytes received so far as the offset, and each
                    ' chunk's length advances it until the total equals the size the service
                    ' announced.
                    While NewUpdateSize <> Downloaded
                        Dim Data() As Byte = ServiceModule.wService.GetUpdate(Downloaded)
                        UpdateStream.Write(Data, 0, Data.Length)
                        Downloaded += Data.Length
                        PI.I = Downloaded
                        PI.Raise()
                    End While

                    UpdateStream.Close()
                    UpdateStream.Dispose()

                    WriteLog("Extracting Update..")
                    ' Extraction reports through PI, so the bar keeps moving during unpacking.
                    Dim Zif As New FileArchive(Paths.UpdateZifPath, PI)
                    Zif.Extract(Paths.UpdateZifDir)

                    ' With the platform's separator: Mono starts a program named with backslashes
                    ' from the wrong folder, where it finds neither itself nor its libraries.
                    Process.Start(Replace(Paths.UpdateZifExe, "\", IO.Path.DirectorySeparatorChar), VersionID)
                    ' The extracted program is started with the new version as its argument, then
                    ' the current process ends at once.
                    Process.GetCurrentProcess.Kill()
                    WriteLog("Restarting ElroLor..")
                Catch ex As Exception
                    ' Any failure during download or extraction is logged and still returns True,
                    ' leaving the sync successful.
                    WriteLog("Update Failed.")
                    Return True
                End Try
            Else
                WriteLog("No update required.")
            End If
        Catch UpdateCheckException As Exception
            'If the update fails then just continue with the sync
            WriteLog("Update Failed.")
        End Try
        Return True 'Update OK
    End Function
    ''' <summary>
    ''' Resets the log and title, loads the configuration, starts the network and runs InSync on a
    ''' new thread. DoneCmd calls it again to retry. Done stays disabled until OutSync enables it.
    ''' </summary>
    Public Sub Init(Optional ByVal QuickSync As Boolean = False)
        'Run the full sync or quick sync based on the boolean flag
        QuickSyncMode = QuickSync
        IncomingView.NewRecipients = Nothing
        If QuickSyncMode Then
            TitleTx.Text = "Quick Sync Device"
        Else
            TitleTx.Text = "Full Sync Device"
        End If
        ItemLog.Items.Clear()
        ' Show plus DoEvents lets the control paint before LoadConfig and InitNetwork run on the
        ' UI thread.
        Show()
        Application.DoEvents()
        SetStatus("Starting Sync..", 0, 0)
        Globals.LoadConfig()

        'start the network modules
        ServiceModule.InitNetwork()
        WriteLog("Stopping Processes..")

        WriteLog("Starting Sync..")
        Thread = New Threading.Thread(AddressOf InSync)
        AnimationTimer.Interval = 200
        AnimationTimer.Enabled = True
        Thread.Start()
        DoneCmd.Text = "Done"
        DoneCmd.Enabled = False
        CancelCmd.Enabled = True
        CancelCmd.Text = "Cancel"
    End Sub

#Region "Delegates"
    Private Delegate Sub DelWriteLog(ByVal Tx As String, ByVal AppendReturn As Boolean)
#End Region

    ' Writes words to list area... returns if not initalised...
    Private Sub WriteLog(ByVal Tx As String, Optional ByVal AppendReturn As Boolean = True)

        'Skip listing the userabort
        If Tx = "- Error: ThreadAbortException" Then Exit Sub
        If Me.IsDisposed Then Exit Sub
        ' From the worker thread, the call is re-run on the UI thread with the same arguments;
        ' Invoke blocks the worker until the entry is added.
        If Me.InvokeRequired Then
            Dim del As New DelWriteLog(AddressOf WriteLog)
            Invoke(del, New Object() {Tx, AppendReturn})
        Else
            ' With AppendReturn False the text joins the last entry, e.g. "- Time Updated: …"
            ' followed by "OK" becomes one line; on an empty list a new entry is added anyway.
            If AppendReturn Or ItemLog.Items.Count = 0 Then
                ItemLog.Items.Add(Tx)
            Else
                ItemLog.Items(ItemLog.Items.Count - 1) += Tx
            End If
            ' Selecting the newest entry keeps the list scrolled to the bottom.
            ItemLog.SelectedIndex = ItemLog.Items.Count - 1
            Application.DoEvents() ' let the gui update
        End If
    End Sub

    Private Sub StopAnimation()
        ' Stops the animation
        If Me.IsDisposed Then Exit Sub
        If Me.InvokeRequired Then
            Me.Invoke(New Action(AddressOf StopAnimation))
        End If
        AnimationTimer.Enabled = False
    End Sub

#Region "Downsync"
    ''' <summary>
    ''' Runs on the worker thread. A step that fails has already reported through ThrowError, so a
    ''' False result only ends the run here; an exception escaping any step is reported through
    ''' OutSync with its message.
    ''' </summary>
    Private Sub InSync()
        Try
            'Get the system time
            If Not GetTOD() Then Exit Sub
            ' Pending transactions are uploaded before the database is replaced by the server
            ' copy.
            If Not SyncTransactions() Then Exit Sub
            If Not QuickSyncMode Then
                If Not SyncAttachments() Then Exit Sub
            End If

            If Not QuickSyncMode Then
                ' The profile, location, reason and barcode steps below all read the local
                ' database file, so it is downloaded first in a full sync.
                If Not SyncDataBase() Then Exit Sub
            End If


            If Not QuickSyncMode Then
                If Not SyncArchive() Then Exit Sub
                If Not GetSystemProfile() Then Exit Sub
                If Not GetLocations() Then Exit Sub
                If Not GetReasonList() Then Exit Sub
            End If

            ' Runs in both modes; in quick mode it reads the database already on the device.
            If Not GetBarcodeLocations() Then Exit Sub
            ' Each earlier step saves the configuration, so FinishSync's reload keeps their
            ' changes.
            If Not FinishSync() Then Exit Sub

            'Check for updates
            If Not QuickSyncMode Then If Not CheckForUpdates() Then Exit Sub

            ' OutSync touches controls, so it is invoked on the UI thread.
            Dim del As New FinishOutSync(AddressOf OutSync)
            Invoke(del, New Object() {True, String.Empty})
        Catch ex As Exception
            Dim del As New FinishOutSync(AddressOf OutSync)
            Invoke(del, New Object() {False, ex.Message})
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Does not raise an exception: it shows the failure through OutSync on the UI thread, and the
    ''' calling step then returns False.
    ''' </summary>
    Private Sub ThrowError(ByVal Message As String)
        Dim Success As Boolean = False
        Dim del As New FinishOutSync(AddressOf OutSync)
        Invoke(del, New Object() {Success, Message})
    End Sub
#Region "Delegates"
    Private Delegate Sub FinishOutSync(ByVal Success As Boolean, ByVal ErrorMsg As String)
#End Region
    ''' <summary>
    ''' Sets the final UI state. On failure Done becomes "Retry" and Cancel stays enabled, which
    ''' makes Cancel dispose the control instead of aborting.
    ''' </summary>
    Private Sub OutSync(ByVal Success As Boolean, ByVal ErrorMsg As String)
        ' A message of exactly "ThreadAbortException" leaves the UI unchanged.
        If ErrorMsg = "ThreadAbortException" Then Exit Sub
        If Success Then
            SetStatus("Sync Completed", 100, 100)
            DoneCmd.Enabled = True
            CancelCmd.Enabled = False
        Else
            WriteLog("- Error: " & ErrorMsg)
            SetStatus("Sync Failed", 0, 100)
            DoneCmd.Text = "Retry"
            DoneCmd.Enabled = True
            CancelCmd.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Raised on every disposal, whether the sync succeeded or not.
    ''' </summary>
    Private Sub SyncDevice_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RaiseEvent SyncComplete(Me)
    End Sub

    Private Sub SyncDevice_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Resize the seperators and buttons
        Dim DoneWidth As Integer = (Me.ClientRectangle.Width - 30) / 2
        CancelCmd.Width = DoneWidth
        DoneCmd.Width = DoneWidth
    End Sub

    Private Sub PI_StatusChanged() Handles PI.StatusChanged
        SetStatus(PI.StatusTx, PI.I, PI.Max)
    End Sub
#Region "Delegates"
    Private Delegate Sub InvokeSetStatus(ByVal Status As String, ByVal I As Integer, ByVal T As Integer)
#End Region
    ''' <summary>
    ''' Safe to call from any thread. Invoke errors, such as a disposal between the check and the
    ''' call, are ignored.
    ''' </summary>
    Private Sub SetStatus(ByVal Status As String, ByVal I As Integer, ByVal T As Integer)
        If Me.IsDisposed Then Exit Sub
        'Update the status
        If Me.InvokeRequired Then
            Dim Del As New InvokeSetStatus(AddressOf SetStatus)
            Try
                If Not IsDisposed Then
                    Me.Invoke(Del, New Object() {Status, I, T})
                End If
            Catch ex As Exception

            End Try
        Else
            StatusTx.Text = Status
            ' A value above the current maximum would make the bar throw, so it drops to 0, e.g.
            ' 150 against a maximum of 100.
            If I > ProgressBar1.Maximum Then I = 0
            ProgressBar1.Value = I
            ProgressBar1.Maximum = T
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' In the Retry state this closes the control. Otherwise it aborts the worker and shows
    ''' "Aborted" as a failure, which turns Done into Retry.
    ''' </summary>
    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        If DoneCmd.Text = "Retry" Then
            'We need to abort this sync and rerun
            Dispose()
        Else

            'Aborts the current Sync
            If IsNothing(Thread) Then Exit Sub
            WriteLog("- Aborting Sync..")
            Try
                Thread.Abort()
            Catch ex As Exception

            End Try
            Thread = Nothing
            ' Called directly because the click already runs on the UI thread.
            OutSync(False, "Aborted")

        End If
    End Sub

    Private Sub DoneCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        If DoneCmd.Text = "Retry" Then
            ' Init is called without an argument, so a retry always runs a full sync.
            Init()
        Else
            Me.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Uploads each top-level file in the attachments folder and deletes it once the upload
    ''' succeeds. Processing stops at the first failure, so files already sent are gone and the rest
    ''' wait for a later sync.
    ''' </summary>
    Private Function SyncAttachments() As Boolean
        'Uploads all the attachments from the device to the server.
        Dim FileList As New List(Of String)
        FileList.AddRange(Directory.GetFiles(Paths.Attachments))
        If FileList.Count > 0 Then
            WriteLog("- Uploading Attachments..")
            Dim Count As Integer = 0
            For Each FileName As String In FileList
                Count += 1
                Try
                    If Not ServiceModule.ServiceClient.SetFile(ServiceModule.wService, FileName, String.Empty, PI) Then
                        WriteLog("- Error: Upload Failed")
                        Return False
                    Else
                        'Upload OK
                        File.Delete(FileName)
                    End If
                    ' Progress is the count of files handled out of the number found at the start.
                    SetStatus("Uploading..", Count, FileList.Count)
                Catch ex As Exception
                    WriteLog("- Error: " & ex.Message)
                    ThrowError(ex.Message)
                    Return False
                End Try
            Next
            WriteLog("- Attachments Uploaded " & Count & "/" & FileList.Count)
            SetStatus("Attachments OK", 100, 100)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uploads up to five fixed transaction files, each tagged with its name without extension, the
    ''' current file ID and the customer ID, then deletes it. Missing files are skipped but still
    ''' advance the bar; e.g. with only Damages and Deliveries present the bar ends at 2 of 5.
    ''' </summary>
    Private Function SyncTransactions() As Boolean
        'Check for incoming updates / changes from the transaction table.
        Dim SerializationHelper As New SerialBase(Of Object)
        SetStatus("Uploading Transactions..", 0, 0)
        Dim TransactionFiles As New List(Of String)
        TransactionFiles.Add(Paths.Transactions & "Incoming.xml")
        TransactionFiles.Add(Paths.Transactions & "Transfers.xml")
        TransactionFiles.Add(Paths.Transactions & "Damages.xml")
        TransactionFiles.Add(Paths.Transactions & "Deliveries.xml")
        TransactionFiles.Add(Paths.Transactions & "Collections.xml")
        ' Appends to whatever entry is last, normally the time line written by GetTOD.
        WriteLog("OK", False)
        Dim NumberPatched As Integer = 0
        ' Read once, so every file in this run carries the same ID.
        Dim FileID As String = Globals.CurrentFileID
        For Each TransXml As String In TransactionFiles
            If File.Exists(TransXml) Then
                Try
                    WriteLog("- Processing File: " & Path.GetFileNameWithoutExtension(TransXml))
                    Dim RawBytes() As Byte = SerializationHelper.ReadAllBytes(TransXml)
                    WriteLog("- Uploading File: " & Path.GetFileNameWithoutExtension(TransXml))
                    ServiceModule.wService.TransferXml2(Path.GetFileNameWithoutExtension(TransXml), FileID, RawBytes, Globals.CustomerID)
                    File.Delete(TransXml)
                    NumberPatched += 1
                Catch ex As Exception
                    WriteLog("- Error: " & ex.Message)
                    ThrowError(ex.Message)
                    Return False
                End Try
            End If
            SetStatus("Uploading..", NumberPatched, TransactionFiles.Count)
        Next
        ' Advances the ID after every run, even one that uploaded nothing.
        Globals.NextFileID()
        SetStatus("Transaction OK", 100, 100)
        Return True
    End Function

    ''' <summary>
    ''' Reads SyncDeliveries from the downloaded database to set UseXScanner, then fetches the
    ''' serialized system profile from the service and stores it in the configuration.
    ''' </summary>
    Private Function GetSystemProfile() As Boolean
        Try
            'New tblSystem process..
            Dim TblSystemData = SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select SyncDeliveries from tblsystem")
            If TblSystemData.Rows.Count > 0 Then
                ' Only the text "true" in any letter case counts as True; "1" gives False.
                Globals.Config.UseXScanner = (LCase(TblSystemData.Rows(0).Item(0).ToString) = "true")
            End If

            WriteLog("- Updating System..")
            Dim Profile As New Core.Elements.SystemClass
            Profile = Profile.DeSerialize(ServiceModule.wService.GetSystem(Globals.CustomerID))
            Globals.Config.tblSystem = Profile
        Catch ex As Exception
            WriteLog("- Error: " & ex.Message)
            ThrowError(ex.Message)
            Return False
        End Try
        Application.DoEvents()
        Globals.SaveConfig()
        SetStatus("Config Updated", 0, 0)
        Return True
    End Function

    Private Function GetReasonList() As Boolean
        Try
            ' The query runs before Clear, so a failed read leaves the old list untouched.
            Dim FailReasons = SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblfailreason")
            Globals.Config.ReasonList.Clear()
            For RowIndex As Integer = 0 To FailReasons.Rows.Count - 1
                Dim ReasonItem As New Reason
                ' ToDbString turns a null column into an empty string instead of "DBNull".
                ReasonItem.ReasonID = ToDbString(FailReasons.Rows(RowIndex).Item("FailReasonID"))
                ReasonItem.Reason = ToDbString(FailReasons.Rows(RowIndex).Item("FailReason"))
                Globals.Config.ReasonList.Add(ReasonItem)
            Next
        Catch ex As Exception
            WriteLog("- Error: " & ex.Message)
            ThrowError(ex.Message)
            Return False
        End Try
        Application.DoEvents()
        Globals.SaveConfig()
        SetStatus("Config Updated", 0, 0)
        Return True
    End Function
    Private Function GetLocations() As Boolean
        Try
            ' Replaces the whole locations array, then saves.
            Globals.Config.Locations = Load(SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tbllocation"))
            Globals.SaveConfig()
            Return True
        Catch ex As Exception
            WriteLog("- Error: " & ex.Message)
            ThrowError(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one Location per row. A null ParentID or OfficeID becomes 0, and other null fields
    ''' keep their defaults. Every column except UserID must exist, or DataRow.Item throws and
    ''' GetLocations fails.
    ''' </summary>
    Public Shared Function Load(ByVal oTable As DataTable) As service.Location()

        Dim Locations As New List(Of service.Location)
        For Each oRow As DataRow In oTable.Rows
            Dim oItem As New service.Location
            With oItem
                If Not IsDBNull(oRow.Item("LocationID")) Then .LocationID = oRow.Item("LocationID")
                If Not IsDBNull(oRow.Item("FullPath")) Then .FullPath = oRow.Item("FullPath")
                If Not IsDBNull(oRow.Item("LocationName")) Then .LocationName = oRow.Item("LocationName")
                If Not IsDBNull(oRow.Item("LocationType")) Then .LocationType = oRow.Item("LocationType")
                If Not IsDBNull(oRow.Item("ParentID")) Then .ParentID = oRow.Item("ParentID") Else .ParentID = 0
                If Not IsDBNull(oRow.Item("OfficeID")) Then .OfficeID = oRow.Item("OfficeID") Else .OfficeID = 0
                If Not IsDBNull(oRow.Item("Map")) Then .Map = oRow.Item("Map")
                ' Reading a missing UserID column throws; the error is ignored, so tables without
                ' it still load.
                Try
                    If Not IsDBNull(oRow.Item("UserID")) Then .UserID = oRow.Item("UserID") & ""
                Catch ex As Exception

                End Try

            End With
            Locations.Add(oItem)
        Next
        Return Locations.ToArray
    End Function

    ''' <summary>
    ''' Rebuilds the barcode list from tblBarcodeLocation. Any expected column that is absent is
    ''' added first, so its lookups return DBNull, read as empty, instead of throwing.
    ''' </summary>
    Private Function GetBarcodeLocations() As Boolean
        Try
            WriteLog("- Extracting Packages..")

            Dim BarcodeTable = SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblBarcodeLocation")
            If BarcodeTable.Columns.Contains("BarCode") = False Then BarcodeTable.Columns.Add("BarCode")
            If BarcodeTable.Columns.Contains("Status") = False Then BarcodeTable.Columns.Add("Status")
            If BarcodeTable.Columns.Contains("ReceivedLocation") = False Then BarcodeTable.Columns.Add("ReceivedLocation")
            If BarcodeTable.Columns.Contains("CurrentLocation") = False Then BarcodeTable.Columns.Add("CurrentLocation")
            If BarcodeTable.Columns.Contains("RecipientLocationID") = False Then BarcodeTable.Columns.Add("RecipientLocationID")
            If BarcodeTable.Columns.Contains("RecipientLocationID") = False Then BarcodeTable.Columns.Add("RecipientLocationID")
            If BarcodeTable.Columns.Contains("PackageType") = False Then BarcodeTable.Columns.Add("PackageType")
            If BarcodeTable.Columns.Contains("UserID") = False Then BarcodeTable.Columns.Add("UserID")
            If BarcodeTable.Columns.Contains("UserBarcode") = False Then BarcodeTable.Columns.Add("UserBarcode")
            If BarcodeTable.Columns.Contains("MasterDeliveryPoint") = False Then BarcodeTable.Columns.Add("MasterDeliveryPoint")
            If BarcodeTable.Columns.Contains("OfficeID") = False Then BarcodeTable.Columns.Add("OfficeID")

            Globals.Config.BarcodeLocations.Clear()
            For RowIndex As Integer = 0 To BarcodeTable.Rows.Count - 1
                Dim Bar As New BarcodeLoc
                Bar.Barcode = ToDbString(BarcodeTable.Rows(RowIndex).Item("BarCode"))
                ' Rows without a barcode are left out.
                If Len(Bar.Barcode) > 0 Then
                    ' Only the texts "true" and "1" mark a master delivery point; the & "" turns a
                    ' null into text before comparing.
                    Bar.MasterDeliveryPoint = BarcodeTable.Rows(RowIndex).Item("MasterDeliveryPoint") & "" = "true" Or BarcodeTable.Rows(RowIndex).Item("MasterDeliveryPoint") & "" = "1"
                    Bar.Status = ToDbString(BarcodeTable.Rows(RowIndex).Item("Status"))
                    ' ReceivedLocation wins; CurrentLocation is used only when it is empty.
                    Bar.CurrentLocation = ToDbString(BarcodeTable.Rows(RowIndex).Item("ReceivedLocation"))
                    If Len(Bar.CurrentLocation) = 0 Then Bar.CurrentLocation = ToDbString(BarcodeTable.Rows(RowIndex).Item("CurrentLocation"))
                    Bar.RecipientLocationID = ToDbString(BarcodeTable.Rows(RowIndex).Item("RecipientLocationID"))
                    Bar.PackageType = ToDbString(BarcodeTable.Rows(RowIndex).Item("PackageType"))
                    Bar.UserID = ToDbString(BarcodeTable.Rows(RowIndex).Item("UserID"))
                    Bar.UserBarcode = ToDbString(BarcodeTable.Rows(RowIndex).Item("UserBarcode"))
                    Dim OfficeText As String = ToDbString(BarcodeTable.Rows(RowIndex).Item("OfficeID"))
                    ' OfficeID is set only when present; non-numeric text makes CInt throw and
                    ' fails the step.
                    If Len(OfficeText) > 0 Then Bar.OfficeID = CInt(OfficeText)
                    Globals.Config.BarcodeLocations.Add(Bar)
                End If
            Next
            WriteLog("- Updating Configurations..")
            Globals.SaveConfig()
            Return True
        Catch ex As Exception
            WriteLog("- Error: " & ex.Message)
            ThrowError(ex.Message)
            Return False
        End Try
    End Function

    Public Function ToDbString(ByVal T As Object) As String
        ' Returns a string value from a db object (rather than trying the .ToString, brings up "DBNull" if its null
        If IsDBNull(T) Then Return String.Empty Else Return T.ToString
    End Function

    ''' <summary>
    ''' Sets the device clock from the server's value. The Finally stops the "Connecting.."
    ''' animation after both success and failure.
    ''' </summary>
    Private Function GetTOD() As Boolean
        'Get the current time and date and set the system time
        Try
            Try
                WriteLog("- Updating System Time..")
                Dim ServerDT As Long = ServiceModule.wService.TOD()
                Clock.SetTime(ServerDT)
                WriteLog("- Time Updated: " & Now.ToShortDateString & " " & Now.ToShortTimeString)
                Return True
            Catch ex As Exception
                WriteLog("- Error: " & ex.Message)
                ThrowError(ex.Message)
                Return False
            End Try
        Finally
            StopAnimation()
        End Try
    End Function

    ''' <summary>
    ''' Streams the response into DestFile.tmp and replaces DestFile only after exactly
    ''' ContentLength bytes have arrived. Any error is reported through ThrowError and returns
    ''' False. Otherwise the result is whether DestFile exists.
    ''' </summary>
    Private Function DownloadFileWithState(ByVal State As Integer, ByVal url As String, ByVal DestFile As String) As Boolean
        Dim myHttpWebRequest As HttpWebRequest = Nothing
        Dim myHttpWebResponse As HttpWebResponse = Nothing
        Dim Receive As Stream = Nothing
        Dim Output As FileStream = Nothing
        UpdateProgress(State, 0, 1)
        Try
            myHttpWebRequest = HttpWebRequest.Create(url)
            myHttpWebRequest.Method = "GET"
            ' The 10-second limit applies to getting the response.
            myHttpWebRequest.Timeout = 10000
            myHttpWebResponse = myHttpWebRequest.GetResponse
            Receive = myHttpWebResponse.GetResponseStream
            Dim ContentLength As Long = myHttpWebResponse.ContentLength
            Output = File.Open(DestFile & ".tmp", FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            Output.Position = 0
            ' A longer file left by an earlier download must not keep its tail.
            Output.SetLength(0)
            Dim Downloaded As Long = 0
            While Downloaded <> ContentLength
                ' 102400 × 1.5 gives 153600 bytes per read.
                Dim PacketSize As Integer = 102400 * 1.5
                ' The last read shrinks to the remainder, e.g. 400000 bytes read as 153600,
                ' 153600, then 92800.
                If ContentLength - Downloaded < PacketSize Then PacketSize = ContentLength - Downloaded
                Dim Bytes(PacketSize - 1) As Byte
                Dim ReadLng As Integer = Receive.Read(Bytes, 0, Bytes.Length)
                ' Zero bytes means the stream ended early; the length check after the loop turns
                ' that into an error.
                If ReadLng = 0 Then Exit While
                ' Read may return fewer bytes than asked, so the buffer is trimmed to what arrived
                ' before writing.
                ReDim Preserve Bytes(ReadLng - 1)
                Output.Write(Bytes, 0, Bytes.Length)
                Downloaded += ReadLng
                UpdateProgress(State, Downloaded, ContentLength)
            End While
            ' A download cut short never replaces the database.
            If Downloaded <> ContentLength Then Throw New IOException("Download incomplete: " & Downloaded & " of " & ContentLength & " bytes")
            ' Streams are closed and cleared here so the temporary file is released before the
            ' move, and Finally does not close them twice.
            Output.Close()
            Output.Dispose()
            Output = Nothing
            Receive.Close()
            Receive.Dispose()
            Receive = Nothing
            myHttpWebResponse.Close()
            myHttpWebResponse = Nothing
            ' File.Move fails when the target exists, so the old database is deleted first.
            If File.Exists(DestFile) Then File.Delete(DestFile)
            IO.File.Move(DestFile & ".tmp", DestFile)
        Catch Ex As Exception
            ThrowError(Ex.Message)
            Return False
        Finally
            If Not IsNothing(Output) Then Output.Close()
            If Not IsNothing(Output) Then Output.Dispose()
            If Not IsNothing(Receive) Then Receive.Close()
            If Not IsNothing(Receive) Then Receive.Dispose()
            If Not IsNothing(myHttpWebResponse) Then myHttpWebResponse.Close()
        End Try
        Return File.Exists(DestFile)
    End Function

#Region "Delegates"
    Private Delegate Sub UpdateProgressDelegate(ByVal State As Integer, ByVal I As Long, ByVal T As Long)
#End Region
    ''' <summary>
    ''' State is not used here; the byte counts go to SetStatus on the UI thread.
    ''' </summary>
    Private Sub UpdateProgress(ByVal State As Integer, ByVal I As Long, ByVal T As Long)
        If InvokeRequired Then
            Dim Del As New UpdateProgressDelegate(AddressOf UpdateProgress)
            Invoke(Del, New Object() {State, I, T})
        Else
            Application.DoEvents()
            SetStatus("Downloading Database..", I, T)
        End If
    End Sub

    Private Function SyncDataBase() As Boolean
        ' The whole service address is upper-cased, and its "SERVICE.ASMX" part is replaced by
        ' default.aspx?Cmd=GetDatabase&CustomerID= followed by the customer ID.
        Dim DatabaseUrl As String = Replace(UCase(Globals.Config.ServiceURL), "SERVICE.ASMX", "default.aspx?Cmd=GetDatabase&CustomerID=" & Globals.CustomerID)
        Return DownloadFileWithState(0, DatabaseUrl, Paths.DatabasePath)
    End Function

    Private Function SyncArchive() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Reloads the saved configuration, fetches the system profile again and records the sync time.
    ''' A profile that fails to deserialize, or comes back as Nothing, keeps the previous one.
    ''' </summary>
    Private Function FinishSync() As Boolean
        Try
            Globals.LoadConfig()

            WriteLog("- Updating tblSystem..")
            Dim Profile() As Byte = ServiceModule.wService.GetSystem(Globals.CustomerID)
            Dim SystemObject As New Core.Elements.SystemClass
            Try
                SystemObject = SystemObject.DeSerialize(Profile)
                If Not IsNothing(SystemObject) Then Globals.Config.tblSystem = SystemObject
            Catch ex As Exception

            End Try


            WriteLog("- Updating Configurations..")
            ' Local ticks are stored, taken from a clock GetTOD has just set from the server.
            Globals.Config.LastSync = Date.Now.Ticks
            Globals.SaveConfig()
            Return True
        Catch ex As Exception
            WriteLog("- Error: " & ex.Message)
            ThrowError(ex.Message)
            Return False
        End Try
    End Function
    'Animation Timer Handling
    Dim CurrentAnimateInt As Integer
    ''' <summary>
    ''' Steps 0, 10, …, 100 and wraps to 0 on reaching 110, so one sweep of the bar takes 11 ticks,
    ''' about 2.2 s at 200 ms.
    ''' </summary>
    Private Sub AnimationTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationTimer.Tick
        If Me.IsDisposed Then Exit Sub ' exception halt
        CurrentAnimateInt += 10
        If CurrentAnimateInt = 110 Then CurrentAnimateInt = 0
        SetStatus("Connecting..", CurrentAnimateInt, 100)
    End Sub
End Class
