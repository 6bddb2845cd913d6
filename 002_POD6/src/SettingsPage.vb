''' <summary>
''' Settings form that fills its fields from the loaded configuration in Init and, on Done, writes
''' them back, saves, and reinitializes networking before closing; Cancel closes without saving.
''' </summary>
Public Class SettingsPage


    Public Sub Init()
        ' Reloads the configuration first, so the fields show stored values rather than earlier
        ' edits.
        LoadConfig()

        CustomerID.Text = Globals.CustomerID
        ProxyPort.Text = Config.proxyPort
        ProxyTx.Text = Config.proxy
        ProxyDock.Checked = Config.ProxyDock
        CheckBox1.Checked = Config.AllowIncomingDelivies

    End Sub

    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click

        Me.Dispose()
    End Sub

    Private Sub DoneCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneCmd.Click

        Globals.CustomerID = CustomerID.Text
        Config.proxyPort = ProxyPort.Text
        Config.proxy = ProxyTx.Text
        Config.ProxyDock = ProxyDock.Checked
        Config.AllowIncomingDelivies = CheckBox1.Checked

        SaveConfig()
        ' Runs after the new values are saved.
        InitNetwork()
        Me.Dispose()
    End Sub

    Private Sub Label2_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.ParentChanged

    End Sub
End Class
