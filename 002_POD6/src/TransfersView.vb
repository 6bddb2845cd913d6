' Collects a location and then a list of scanned barcodes on two pages of one form, and appends
' them as one transfer record to the Transfers.xml transaction file. On the first page,
' DoneCmd_Click checks the entered location against the configured locations in the current user's
' offices. On the second page, AddBarcode adds or removes scans, and DoneCmd_Click asks for
' confirmation and calls SaveTransaction. The captions of DoneCmd and CancelCmd, and which page is
' visible, together act as the form's state, so the handlers depend on each other's text changes.
' PersonMode sets isPersonMode to switch the wording to Allocate and skips the location page when
' the user owns a location.
Imports POD6.Core.Elements
Imports SmartUI

Public Class TransfersView

    ''' <summary>
    ''' When True, the confirmation says Allocate instead of Transfer; the save path is the same.
    ''' </summary>
    Public isPersonMode As Boolean = False
    Private _TransitID As String
    ''' <summary>
    ''' Raised after the Finish choice so the host can start a sync.
    ''' </summary>
    Public Event RaiseSync()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init()
        ' DoEvents lets the shown form paint before focus is set and the pages are docked to fill
        ' it.
        Me.Show()
        Application.DoEvents()
        LocationTx.Focus()
        Me.Page1.Dock = DockStyle.Fill
        Me.Page2.Dock = DockStyle.Fill
        LocationTx.Focus()
    End Sub

    ''' <summary>
    ''' Searches the configured locations for one whose UserID equals the current user's ID. On a
    ''' match it puts "USR" plus that location's ID into LocationTx and runs the Done handler as if
    ''' clicked, so the location is validated and the scan page opens at once. It returns True on a
    ''' match and otherwise clears isPersonMode and returns False.
    ''' </summary>
    Public Function PersonMode() As Boolean
        ' Did we just get a scan from a USR####?
        For Each userLocation As service.Location In Globals.Config.Locations
            Try
                ' A UserID that is empty or not a number makes Parse throw, and the empty Catch
                ' just moves on to the next location.
                If Int32.Parse(userLocation.UserID) = Globals.CurrentUser.UserID Then
                    LocationTx.Text = "USR" & userLocation.LocationID
                    Me.TitleTx.Text = "Allocate"
                    isPersonMode = True
                    DoneCmd_Click(Nothing, Nothing)
                    Return True
                End If
            Catch ex As Exception
            End Try
        Next
        isPersonMode = False
        Return False
    End Function

    Public ReadOnly Property TransitID() As String
        Get
            ' An unset or cleared ID becomes the current hour and minute as four digits, so 9:05
            ' gives "0905". It then stays fixed until a Next Batch choice clears it.
            If _TransitID = String.Empty Then _TransitID = DateTime.Now.Hour.ToString.PadLeft(2, "0") & DateTime.Now.Minute.ToString.PadLeft(2, "0")
            Return _TransitID
        End Get
    End Property

    ''' <summary>
    ''' Does one of two jobs depending on the visible page: on the location page it validates and
    ''' advances, and on the scan page it confirms and saves.
    ''' </summary>
    Private Sub DoneCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        'Validate Values
        If Page1.Visible = True Then
            'Validate Location
            Dim loc As String = LocationTx.Text
            ' Lowercases the text and removes the first occurrence of each of the four prefixes,
            ' once each, in this order. "LOC0042" becomes "0042", which parses to 42. The match
            ' can be anywhere in the text, not only at the start.
            loc = Replace(LCase(loc), "mrp", "", 1, 1)
            loc = Replace(LCase(loc), "loc", "", 1, 1)
            loc = Replace(LCase(loc), "ten", "", 1, 1)
            loc = Replace(LCase(loc), "usr", "", 1, 1)
            Dim LocationItem As service.Location = Nothing
            Dim parsedInt As Integer
            Try
                parsedInt = Int32.Parse(loc)
                For Each officeLocation As service.Location In Globals.Config.Locations
                    ' A location only counts if its office is one of the user's offices, so a
                    ' valid ID from another office is rejected the same as an unknown one.
                    If Globals.CurrentUser.Offices.Contains(officeLocation.OfficeID) Then                 'If location is allowed in current office
                        If officeLocation.LocationID = parsedInt Then
                            LocationItem = officeLocation
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Text that does not parse leaves LocationItem as Nothing, so it gets the same
                ' invalid-location message as an unknown ID.
                parsedInt = -1
            End Try

            If IsNothing(LocationItem) Then
                ' The box stays disabled through the message and the one-second pause, then is
                ' re-enabled and focused for another try.
                LocationTx.Enabled = False
                Application.DoEvents()
                MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, _
                "Invalid location, please scan or enter the correct location barcode. If the location does not exist try syncronising the device.", "Scan Location", Nothing, Nothing)
                System.Threading.Thread.Sleep(1000)
                LocationTx.Enabled = True
                Application.DoEvents()
                LocationTx.Focus()
                Exit Sub
            End If

            LocTx.Text = LocationItem.LocationName
            Page1.Visible = False
            Page2.Visible = True
            DoneCmd.Text = "Finish"
            CancelCmd.Text = "Back"
            ' Finish stays disabled until at least one barcode is in the list; items kept from an
            ' earlier visit to this page leave it enabled.
            If ItemsScanned.Items.Count = 0 Then DoneCmd.Enabled = False
            ScanTx.Focus()
        ElseIf Page2.Visible = True Then
            ' Text still in the scan box is added first, so a scan without Enter is not lost.
            If Len(ScanTx.Text) > 0 Then AddBarcode()
            Dim response As String
            If isPersonMode Then
                response = MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, _
                                                    "Confirm Allocate" & vbCrLf & vbCrLf & BottomTx.Text & vbCrLf & vbCrLf & LocTx.Text, _
                                                    "Allocate", {"Back", "Next Batch", "Finish"}, My.Resources.OmniDesigner_Transfer)     'Stores message box response
                Select Case response
                    Case "Back"
                        'Continue editing
                        Exit Sub
                    ' The ID is cleared before saving, so the TransitID getter makes a fresh
                    ' time-based ID for this record. The form is only disposed if the save
                    ' succeeds.
                    Case "Next Batch"
                        'Next batch
                        _TransitID = String.Empty
                        MainFrm.StartAllocate()
                        If SaveTransaction() Then Me.Dispose()
                    ' Covers Finish and any other reply. RaiseSync is raised whether or not the
                    ' save succeeded.
                    Case Else
                        'Completed. Load main screen
                        If SaveTransaction() Then Me.Dispose()
                        RaiseEvent RaiseSync()
                End Select
            Else
                response = MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, _
                                                    "Confirm Transfer" & vbCrLf & vbCrLf & BottomTx.Text & vbCrLf & vbCrLf & LocTx.Text, _
                                                    "Transfer", {"Back", "Next Batch", "Finish"}, My.Resources.OmniDesigner_Transfer)     'Stores message box response
                Select Case response
                    Case "Back"
                        'Continue editing
                        Exit Sub
                    Case "Next Batch"
                        'Next batch
                        _TransitID = String.Empty
                        MainFrm.StartTransfers()
                        If SaveTransaction() Then Me.Dispose()
                    Case Else
                        'Completed. Load main screen
                        If SaveTransaction() Then Me.Dispose()
                        RaiseEvent RaiseSync()
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads the existing file if there is one, appends one TransferItem for this form's scans, and
    ''' writes the whole file back. It returns True only after a successful save, and a file that
    ''' fails to load stops the method before anything is written.
    ''' </summary>
    Private Function SaveTransaction() As Boolean
        'Load existing transaction file
        Dim TransactionFile As Transfers = New Transfers()
        Dim ItemAdd As Core.Elements.Transfers.TransferItem = New Core.Elements.Transfers.TransferItem()
        If System.IO.File.Exists(Paths.Transactions & "Transfers.xml") Then
            Try
                TransactionFile = TransactionFile.Load(Paths.Transactions & "Transfers.xml")
            Catch ex As Exception
                ' Nothing is saved over a file that could not be read.
                MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, ex.Message(), "Exception", Nothing, Nothing)
                Return False
            End Try
        End If


        'Deal with the scanned data
        ItemAdd.Barcodes = New ArrayList
        ItemAdd.TransitID = TransitID

        ' Uses the same prefix stripping as validation but stores the result as text, so "LOC0042"
        ' is saved as "0042", not 42.
        Dim loc As String = LocationTx.Text
        loc = Replace(LCase(loc), "mrp", "", 1, 1)
        loc = Replace(LCase(loc), "loc", "", 1, 1)
        loc = Replace(LCase(loc), "ten", "", 1, 1)
        loc = Replace(LCase(loc), "usr", "", 1, 1)
        ItemAdd.LocationID = loc
        ItemAdd.DateReceived = DateTime.Now
        ItemAdd.TimeReceived = DateTime.Now
        ItemAdd.LoggedBy = Globals.CurrentUser.PersonName
        ItemAdd.DeliveredBy = Globals.CurrentUser.PersonName
        Dim i As Integer
        ' Blank list entries are skipped, so the record holds only non-empty barcodes.
        For i = 0 To ItemsScanned.Items.Count - 1
            If Len(ItemsScanned.Items.Item(i).ToString) > 0 Then
                ItemAdd.Barcodes.Add(ItemsScanned.Items.Item(i).ToString)
            End If
        Next
        TransactionFile.Items.Add(ItemAdd)                                       'Add items

        Try
            'Save
            TransactionFile.Save(Paths.Transactions & "Transfers.xml")
            Return True
        Catch ex As Exception
            MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, ex.Message(), "Exception", Nothing, Nothing)
        End Try

        Return False

    End Function

    Private Sub CancelCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        ' The caption tells which page is showing. "Back" on the scan page returns to the location
        ' page and keeps the scanned items, and Next is enabled only if location text is present.
        If CancelCmd.Text = "Back" Then
            Page1.Visible = True
            Page2.Visible = False
            DoneCmd.Text = "Next"
            CancelCmd.Text = "Cancel"
            DoneCmd.Enabled = Len(LocationTx.Text) > 0
        Else                                        'Cancel command
            Me.Dispose()                            'Close the view and discard changes
        End If
    End Sub

    Private Sub LocationTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LocationTx.KeyPress
        ' Enter submits the location; an empty box is ignored.
        If e.KeyChar = Chr(Keys.Enter) Then
            If Len(LocationTx.Text) > 0 Then DoneCmd_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub ScanTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ScanTx.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If Len(ScanTx.Text) > 0 Then AddBarcode()
        End If
    End Sub

    ''' <summary>
    ''' Scanning works as a toggle. A barcode already in the list (exact string match) selects that
    ''' entry and offers to remove it, and a new barcode is appended and selected. Both branches
    ''' clear the scan box and update the count label and Finish button.
    ''' </summary>
    Private Sub AddBarcode()
        If Len(ScanTx.Text) = 0 Then
            Exit Sub
        ElseIf ItemsScanned.Items.Contains(ScanTx.Text) Then                            'Item re-scanned, thus remove
            ItemsScanned.SelectedIndex = ItemsScanned.Items.IndexOf(ScanTx.Text)        'Select rescanned item
            Select Case MsgBox("Item Re-scanned. Would you like to remove this item?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Transfer Item") 'Stores message box response
                Case MsgBoxResult.Yes
                    ItemsScanned.Items.RemoveAt(ItemsScanned.SelectedIndex)             'Remove item from items list
                ' Choosing No keeps the entry but still clears the box and refreshes the count.
                Case MsgBoxResult.No
            End Select
            ScanTx.Text = String.Empty                                                  'Clear scan box
            BottomTx.Text = ItemsScanned.Items.Count & " Items Scanned"
            DoneCmd.Enabled = ItemsScanned.Items.Count > 0
        Else                                                                            'Item not scanned. Thus add.
            ItemsScanned.Items.Add(ScanTx.Text)                                         'Add item to items list
            ItemsScanned.SelectedIndex = ItemsScanned.Items.Count - 1                   'Set focus to latest scanned item
            BottomTx.Text = ItemsScanned.Items.Count & " Items Scanned"
            ScanTx.Text = String.Empty                          'Clear scan box
            DoneCmd.Enabled = ItemsScanned.Items.Count > 0
        End If
    End Sub

    Private Sub BrowseCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseCmd.Click
        Dim filtercodes As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
        filtercodes.Add("M")
        filtercodes.Add("U")
        ' Passes the "M" and "U" filter codes and LocationCallBack, which runs once a location has
        ' been chosen.
        LocationBrowser.ShowDialog(LocationTx, LocTx, filtercodes, AddressOf LocationCallBack, True, False)
    End Sub

    Private Sub LocationCallBack()
        ' Enables Done only if the browser filled LocTx, then runs the Done handler, which
        ' validates LocationTx again by its usual rules.
        DoneCmd.Enabled = Len(LocTx.Text) > 0
        DoneCmd_Click(Nothing, Nothing)
    End Sub

End Class
