Imports System.IO
Imports System.Xml

<Collection("Device")>
Public Class SyncTests

    Private Shared ReadOnly Profile As String = Path.Combine(Backend.CustomerData, "system.xml")

    <Fact>
    Public Sub FullSyncFromAnEmptyDeviceDownloadsItsDataAndUploadsPendingWork()
        Device.Ready()
        Device.Logout()
        Device.Wipe()
        Dim Before As Integer = Backend.Received("Transactions/Transfers").Length
        File.WriteAllText(Device.AppDir & "Transactions/Transfers.xml", "<Transfers><Items /></Transfers>")
        File.WriteAllBytes(Device.AppDir & "Attachments/1.sig.jpg", New Byte() {1, 2, 3})
        Dim Shipped As String = File.ReadAllText(Profile)
        File.WriteAllText(Profile, Shipped.Replace("<EnableOutgoing>true", "<EnableOutgoing>false"))
        Try
            Dim View As Control = Device.Sync("Sync Device")
            Assert.Equal("Sync Completed", Device.TextOf(View, "StatusTx"))
            Assert.True(New FileInfo(Device.AppDir & "elrolor.sql").Length > 0)
            Dim Saved As New XmlDocument
            Saved.Load(Device.ConfigFile)
            Assert.Equal(7, Saved.SelectNodes("/Configuration/Locations/Location").Count)
            Assert.Equal("Post Room", Saved.SelectSingleNode("/Configuration/tblSystem/GroupName").InnerText)
            Assert.Equal(Before + 1, Backend.Received("Transactions/Transfers").Length)
            Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(Path.Combine(Backend.CustomerData, "Attachments/1.sig.jpg")))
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
        Assert.False(File.Exists(Device.AppDir & "Transactions/Incoming.xml"))
        Assert.True(File.Exists(Device.AppDir & "Attachments/2.jpg"))
        Device.Press(View, "DoneCmd")
        Assert.Contains("Collections", Device.MenuCaptions())
        File.Delete(Device.AppDir & "Attachments/2.jpg")
    End Sub

    <Fact>
    Public Sub WithTheServerDownSyncFailsWithRetryAndKeepsThePendingFiles()
        Device.Ready()
        File.WriteAllText(Device.AppDir & "Transactions/Damages.xml", "<Damages><Items /></Damages>")
        Backend.Stop()
        Try
            Dim View As Control = Device.Sync("Sync Device")
            Assert.Equal("Sync Failed", Device.TextOf(View, "StatusTx"))
            Assert.Equal("Retry", Device.TextOf(View, "DoneCmd"))
            Assert.True(File.Exists(Device.AppDir & "Transactions/Damages.xml"))
            Device.Press(View, "CancelCmd")
        Finally
            Backend.Start()
        End Try
        Device.Press(Device.Sync("Quick Sync"), "DoneCmd")
    End Sub

    <Fact>
    Public Sub AutoSyncUploadsPendingWorkOnItsOwnAndThePendingCountFollows()
        Device.Ready()
        Dim Before As Integer = Backend.Received("Transactions/Collections").Length
        File.WriteAllText(Device.AppDir & "Transactions/Collections.xml", "<Collections><Items /></Collections>")
        POD6.Globals.Config.EnableAutoSync = True
        Device.OnUI(Sub() POD6.AutoSync.StartAutoSync())
        Try
            Device.WaitFor(Function() Device.Status().Contains("Pending: 1"))
            Device.WaitFor(Function() Backend.Received("Transactions/Collections").Length = Before + 1, 60)
            Device.WaitFor(Function() Device.Status().Contains("Pending: 0"))
            Assert.False(File.Exists(Device.AppDir & "Transactions/Collections.xml"))
        Finally
            POD6.AutoSync.StopAutoSync()
        End Try
    End Sub

    <Fact>
    Public Sub FullSyncDownloadsAndExtractsAnOfferedUpdate()
        Device.Ready()
        Dim Release As String = Path.Combine(Path.GetTempPath(), "pod6-release")
        Directory.CreateDirectory(Release & "/lib")
        File.WriteAllText(Release & "/readme.txt", "version 9.0")
        File.WriteAllText(Release & "/lib/notes.txt", "notes")
        Dim Archive As String = Path.Combine(Backend.Data, "update-9.0.zif")
        Call New POD6.FileArchive(Archive).Add(Release & "/")
        Dim Updates As String = "/Program Files/podupdates/"
        Try
            Device.TapMenu("Sync Device")
            Dim View As Control = Device.View("SyncDevice")
            Assert.Contains("Software Version 9.0 is available", Device.AnswerMsgBox("Yes"))
            Device.SyncEnd(View)
            Assert.Equal(New FileInfo(Archive).Length, New FileInfo(Updates & "update.zif").Length)
            Assert.Equal("version 9.0", File.ReadAllText(Updates & "readme.txt"))
            Assert.Equal("notes", File.ReadAllText(Updates & "lib/notes.txt"))
            Device.Press(View, "DoneCmd")
        Finally
            File.Delete(Archive)
            Directory.Delete(Release, True)
            If Directory.Exists(Updates) Then Directory.Delete(Updates, True)
        End Try
    End Sub

End Class
