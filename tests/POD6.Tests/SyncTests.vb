Imports System.IO
Imports System.Xml

<Collection("Device")>
Public Class SyncTests

    ''' <summary>
    ''' Profile is the back end's system.xml for the customer; tests that edit it restore it in
    ''' Finally.
    ''' </summary>
    Private Shared ReadOnly Profile As String = Path.Combine(Backend.CustomerData, "system.xml")

    <Fact>
    Public Sub FullSyncFromAnEmptyDeviceDownloadsItsDataAndUploadsPendingWork()
        Device.Ready()
        Device.Logout()
        Device.Wipe()
        ' Counting earlier uploads first lets the assertion check for exactly one new Transfers
        ' upload.
        Dim Before As Integer = Backend.Received("Transactions/Transfers").Length
        File.WriteAllText(Device.AppDir & "Transactions/Transfers.xml", "<Transfers><Items /></Transfers>")
        File.WriteAllBytes(Device.AppDir & "Attachments/1.sig.jpg", New Byte() {1, 2, 3})
        ' What a longer download left behind is not kept in the new database.
        File.WriteAllBytes(Device.AppDir & "elrolor.sql.tmp", New Byte(1000000) {})
        Dim Shipped As String = File.ReadAllText(Profile)
        ' Turning EnableOutgoing off in the profile is what leaves Collections out of the Postman
        ' menu after login.
        File.WriteAllText(Profile, Shipped.Replace("<EnableOutgoing>true", "<EnableOutgoing>false"))
        Try
            Dim View As Control = Device.Sync("Sync Device")
            Assert.Equal("Sync Completed", Device.TextOf(View, "StatusTx"))
            ' The device's database must equal the back end's byte for byte, so none of the
            ' leftover temporary file is in it.
            Assert.Equal(File.ReadAllBytes(Path.Combine(Backend.CustomerData, "elrolor.sql")), File.ReadAllBytes(Device.AppDir & "elrolor.sql"))
            Dim Saved As New XmlDocument
            Saved.Load(Device.ConfigFile)
            ' Seven locations and the group name come from the back end's data during the full
            ' sync.
            Assert.Equal(7, Saved.SelectNodes("/Configuration/Locations/Location").Count)
            Assert.Equal("Post Room", Saved.SelectSingleNode("/Configuration/tblSystem/GroupName").InnerText)
            Assert.Equal(Before + 1, Backend.Received("Transactions/Transfers").Length)
            Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(Path.Combine(Backend.CustomerData, "Attachments/1.sig.jpg")))
            ' After upload, both the Transactions and Attachments folders are empty.
            Assert.Empty(Directory.GetFiles(Device.AppDir & "Transactions"))
            Assert.Empty(Directory.GetFiles(Device.AppDir & "Attachments"))
            Device.Press(View, "DoneCmd")

            Device.Login("postman", "1234")
            Assert.Contains("Postman", Device.MenuCaptions())
            Assert.DoesNotContain("Collections", Device.MenuCaptions())
        Finally
            File.WriteAllText(Profile, Shipped)
        End Try
    End Sub

    <Fact>
    Public Sub QuickSyncUploadsTransactionsAndRefreshesTheProfileButLeavesAttachments()
        Device.Ready()
        File.WriteAllText(Device.AppDir & "Transactions/Incoming.xml", "<IncomingClass><Items /></IncomingClass>")
        File.WriteAllBytes(Device.AppDir & "Attachments/2.jpg", New Byte() {4, 5})
        Dim Before As Integer = Backend.Received("Transactions/Incoming").Length

        Dim View As Control = Device.Sync("Quick Sync")
        Assert.Equal("Sync Completed", Device.TextOf(View, "StatusTx"))
        Assert.Equal(Before + 1, Backend.Received("Transactions/Incoming").Length)
        ' A quick sync removes the uploaded transaction file but keeps the attachment, which the
        ' test deletes itself.
        Assert.False(File.Exists(Device.AppDir & "Transactions/Incoming.xml"))
        Assert.True(File.Exists(Device.AppDir & "Attachments/2.jpg"))
        Device.Press(View, "DoneCmd")
        ' The profile fetched again is the shipped one with EnableOutgoing true, so Collections is
        ' on the menu.
        Assert.Contains("Collections", Device.MenuCaptions())
        File.Delete(Device.AppDir & "Attachments/2.jpg")
    End Sub

    <Fact>
    Public Sub WithTheServerDownSyncFailsWithRetryAndKeepsThePendingFiles()
        Device.Ready()
        File.WriteAllText(Device.AppDir & "Transactions/Damages.xml", "<Damages><Items /></Damages>")
        ' The back end is started again in Finally, so later tests have a server even if this part
        ' fails.
        Backend.Stop()
        Try
            Dim View As Control = Device.Sync("Sync Device")
            Assert.Equal("Sync Failed", Device.TextOf(View, "StatusTx"))
            ' On failure the Done button reads Retry, and the pending transaction file stays on
            ' the device.
            Assert.Equal("Retry", Device.TextOf(View, "DoneCmd"))
            Assert.True(File.Exists(Device.AppDir & "Transactions/Damages.xml"))
            Device.Press(View, "CancelCmd")
        Finally
            Backend.Start()
        End Try
        ' A quick sync against the restarted back end runs before the database part.
        Device.Press(Device.Sync("Quick Sync"), "DoneCmd")

        ' A database download that fails fails the sync too.
        Dim Seed As String = Path.Combine(Backend.CustomerData, "seed.sql")
        File.Move(Seed, Seed & ".off")
        Try
            Dim View As Control = Device.Sync("Sync Device")
            Assert.Equal("Sync Failed", Device.TextOf(View, "StatusTx"))
            Device.Press(View, "CancelCmd")
        Finally
            ' The seed file gets its name back even when the sync assertion fails.
            File.Move(Seed & ".off", Seed)
        End Try
    End Sub

    <Fact>
    Public Sub AnUpdateArchiveGivesEachFileItsOwnBytesWhenOneCannotBeWritten()
        ' The trailing slash matters because file names are joined to Release by plain
        ' concatenation.
        Dim Release As String = Path.Combine(Path.GetTempPath(), "pod6-entries/")
        Dim Target As String = Path.Combine(Path.GetTempPath(), "pod6-extracted")
        Directory.CreateDirectory(Release)
        For Each Name As String In {"a.txt", "b.txt", "c.txt"}
            File.WriteAllText(Release & Name, "contents of " & Name)
        Next
        Dim Archive As New POD6.FileArchive(Path.Combine(Path.GetTempPath(), "pod6-entries.zif"))
        Try
            Archive.Add(Release)
            ' The archive's first entry lands where a folder stands, so it cannot be written.
            Dim Entries As String() = Directory.GetFiles(Release)
            ' A folder of the same name now stands where the first entry would be extracted.
            Directory.CreateDirectory(Target & "/" & Path.GetFileName(Entries(0)))
            Archive.Extract(Target)
            ' Skip(1) leaves out the blocked entry; each other file must hold its own contents and
            ' not a neighbour's.
            For Each Entry As String In Entries.Skip(1)
                Assert.Equal(File.ReadAllText(Entry), File.ReadAllText(Target & "/" & Path.GetFileName(Entry)))
            Next
        Finally
            Directory.Delete(Release, True)
            Directory.Delete(Target, True)
            File.Delete(Archive.Filename)
        End Try
    End Sub

    <Fact>
    Public Sub AutoSyncStartsWithTheProgramAndUploadsPendingWorkOnItsOwn()
        Device.Ready()
        Dim Before As Integer = Backend.Received("Transactions/Collections").Length
        Dim Settings As String = File.ReadAllText(Device.ConfigFile)
        ' The replacement matches only the exact false value, so the original text is written back
        ' afterwards.
        File.WriteAllText(Device.ConfigFile, Settings.Replace("<EnableAutoSync>false<", "<EnableAutoSync>true<"))
        File.WriteAllText(Device.AppDir & "Transactions/Collections.xml", "<Collections><Items /></Collections>")
        Try
            ' The output reports one pending file before the upload and none after, each line
            ' ending in vbLf.
            Assert.Equal("Pending: 1" & vbLf & "Pending: 0" & vbLf, Device.Drive("autosync").StandardOutput.ReadToEnd())
        Finally
            File.WriteAllText(Device.ConfigFile, Settings)
        End Try
        ' The upload is checked after the configuration is restored, against the count taken at
        ' the start.
        Assert.Equal(Before + 1, Backend.Received("Transactions/Collections").Length)
        Assert.False(File.Exists(Device.AppDir & "Transactions/Collections.xml"))
    End Sub

    <Fact>
    Public Sub AnOfferedUpdateInstallsOverTheProgramAndStartsIt()
        Device.Ready()
        Dim Release As String = Path.Combine(Path.GetTempPath(), "pod6-release/")
        Directory.CreateDirectory(Release)
        ' Path.GetExtension includes the dot, so only .exe, .dll and .config files are copied into
        ' the release.
        For Each Built As String In Directory.GetFiles(Device.AppDir).Where(Function(F) {".exe", ".dll", ".config"}.Contains(Path.GetExtension(F)))
            File.Copy(Built, Release & Path.GetFileName(Built), True)
        Next
        Dim Archive As String = Path.Combine(Backend.Data, "update-9.0.zif")
        Call New POD6.FileArchive(Archive).Add(Release)
        Directory.Delete(Release, True)
        Dim Installed As String = "/program files/pod6/POD6.exe"
        Try
            Device.Drive("update")
            ' The update copy's message box ("Software Updated") waits for OK; then it starts the
            ' program it installed, whose start, as every normal start, removes the update folder.
            Device.AnswerWindow("POD6")
            ' Removing the update folder can take a while, so the wait is up to 60 seconds.
            Device.WaitFor(Function() Not Directory.Exists("/Program Files/podupdates"), 60)
            ' Each process's /proc/<id>/cmdline is searched for the installed path to find the
            ' program the update started.
            Dim Program As Process = Process.GetProcesses().FirstOrDefault(Function(P) File.Exists("/proc/" & P.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & P.Id & "/cmdline").Contains(Installed))
            Assert.NotNull(Program)
            ' Killing the started program keeps it from outliving the test before the installed
            ' bytes are compared.
            Program.Kill()
            Assert.Equal(File.ReadAllBytes(Device.AppDir & "POD6.exe"), File.ReadAllBytes(Installed))
        Finally
            File.Delete(Archive)
            ' Beside /Program Files, the install folder would make the device's own paths ambiguous.
            If Directory.GetDirectories("/").Contains("/program files") Then Directory.Delete("/program files", True)
        End Try
    End Sub

End Class
