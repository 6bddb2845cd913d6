' Lets the user pick a location on a panel docked over the main form's base area, then writes the
' choice into a caller's TextBox and Label and runs a callback. ShowDialog builds and initialises
' the panel, then fills its list in one of three ways: the full location tree browsed level by
' level, the current user's own barcode locations with counts, or a wider "relevant" set. Both
' counted views fall back to the tree root when they come out empty. Selecting an item stores its
' tag and shows its full path, tapping its right side opens its children, and Done copies the
' result back and disposes the panel.
#Region "Imports"

Imports System.Collections.Generic

#End Region

Public Class LocationBrowser

#Region "Variables"

    ''' <summary>
    ''' Location types that may be listed; an empty list means every type is accepted, which each
    ''' filter below checks through Count &lt;&gt; 0.
    ''' </summary>
    Private AcceptedLocationTypes As List(Of String)
    ''' <summary>
    ''' In transfer mode the counted views show bare names, and ShowDialog always opens the full
    ''' tree.
    ''' </summary>
    Private isTransfer As Boolean = False
    ''' <summary>
    ''' Only read by RenderRelevantLocations: when False, barcodes of every user in the user's
    ''' offices are counted, not just the current user's.
    ''' </summary>
    Private UsePostman As Boolean = False

    ''' <summary>
    ''' Tx, Lbl and CallBack belong to the caller and are only written or run by DoneCmd_Click.
    ''' </summary>
    Private Tx As TextBox
    Private Lbl As Label
    Private CallBack As Action

#End Region

#Region "Show i.e Dialog"

    ''' <summary>
    ''' Init must run before any Render call because the renderers read AcceptedLocationTypes and
    ''' isTransfer. DoEvents lets the panel paint before the possibly long list build. Outside
    ''' transfer mode, with UseXScanner off the tree root is shown; with it on, EnableRelevant
    ''' chooses the relevant view over the current user's own locations.
    ''' </summary>
    Public Shared Sub ShowDialog(ByVal Tx As TextBox, ByVal Lbl As Label, ByVal AcceptedLocationTypes As List(Of String), ByVal CallBack As Action, Optional ByVal Transfer As Boolean = False, Optional ByVal PostMan As Boolean = False)

        Dim NewDialog As New LocationBrowser
        NewDialog.Dock = DockStyle.Fill
        MainFrm.Base.Controls.Add(NewDialog)
        NewDialog.Init(Tx, Lbl, AcceptedLocationTypes, CallBack, Transfer, PostMan)
        NewDialog.BringToFront()
        System.Windows.Forms.Application.DoEvents()
        If Transfer Then
            NewDialog.RenderLocations(0)
            NewDialog.BackCmd.Visible = False
        Else
            If Globals.Config.UseXScanner Then
                If Globals.Config.tblSystem.EnableRelevant Or Transfer Then
                    NewDialog.RenderRelevantLocations()
                Else
                    NewDialog.RenderMyLocations()
                End If
            Else
                NewDialog.RenderLocations(0)
            End If
            NewDialog.BackCmd.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The ShowCmd toggle is only made visible when UseXScanner is on; in transfer mode its
    ''' visibility is left as the designer set it.
    ''' </summary>
    Sub Init(ByVal Tx As TextBox, ByVal Lbl As Label, ByVal AcceptedLocationTypes As List(Of String), ByVal CallBack As Action, Optional ByVal Transfer As Boolean = False, Optional ByVal PostMan As Boolean = False)
        isTransfer = Transfer
        Me.Tx = Tx
        Me.Lbl = Lbl
        Me.AcceptedLocationTypes = AcceptedLocationTypes
        Me.CallBack = CallBack
        If Transfer <> True Then
            ShowCmd.Visible = Globals.Config.UseXScanner
        End If
        UsePostman = PostMan
        Me.BackCmd.Visible = False
    End Sub

#End Region

#Region "Location Functions"

    ''' <summary>
    ''' Decides whether a row gets the subfolder arrow, which is also what allows drilling into it.
    ''' It returns True as soon as any location under LocID passes the type filter; a child of an
    ''' unaccepted type does not count, even an empty-type one when the list is non-empty.
    ''' </summary>
    Private Function LocationHasChildren(ByVal LocID As Integer) As Boolean
        For Each Location As service.Location In Globals.Config.Locations
            If Not AcceptedLocationTypes.Contains(Location.LocationType) And AcceptedLocationTypes.Count <> 0 Then
                Continue For
            End If
            If Location.ParentID = LocID Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Accepts prefixed barcode text, e.g. "loc12" becomes "LOC12", then "12", then 12, and returns
    ''' the matching instance from Globals.Config.Locations. Text that does not parse to an integer,
    ''' or an ID with no match, gives Nothing.
    ''' </summary>
    Private Function GetLocationByID(ByVal LOCID As String) As service.Location
        Try
            LOCID = UCase(LOCID)
            LOCID = Replace(LOCID, "LOC", String.Empty)
            LOCID = Replace(LOCID, "TEN", String.Empty)
            LOCID = Replace(LOCID, "MRP", String.Empty)
            LOCID = Replace(LOCID, "USR", String.Empty)
            Dim newID As Int32 = Int32.Parse(LOCID)
            For Each Location As service.Location In Globals.Config.Locations
                If Location.LocationID = newID Then
                    Return Location
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Lists only locations from barcode entries in the user's offices that are assigned to the
    ''' current user, each once, with how many such entries point at it.
    ''' </summary>
    Public Sub RenderMyLocations()
        LocationList.Clear()
        Dim TmpList As New List(Of service.Location)
        Dim locHash As New System.Collections.Specialized.NameValueCollection
        For Each B As Configuration.BarcodeLoc In Globals.Config.BarcodeLocations
            If Globals.CurrentUser.Offices.Contains(B.OfficeID) Then
                If B.UserID = Globals.CurrentUser.UserID & "" Then
                    Dim LOCID As String = B.RecipientLocationID
                    LOCID = UCase(LOCID)
                    LOCID = Replace(LOCID, "LOC", String.Empty)
                    LOCID = Replace(LOCID, "TEN", String.Empty)
                    LOCID = Replace(LOCID, "MRP", String.Empty)
                    LOCID = Replace(LOCID, "USR", String.Empty)
                    ' The count key is "L" plus the stripped ID, e.g. "LOC7" gives "L7", which
                    ' must equal the lookup "L" & LocationID further down for the count to show.
                    LOCID = "L" & LOCID
                    ' NameValueCollection stores strings, so the count is seeded as "0" and read
                    ' back through CInt on each increment.
                    If Not locHash.AllKeys.Contains(LOCID) Then locHash.Add(LOCID, 0)
                    locHash(LOCID) = CInt(locHash(LOCID)) + 1
                    Dim loc As service.Location = GetLocationByID(B.RecipientLocationID)
                    If Not IsNothing(loc) Then
                        ' GetLocationByID returns the instance held in Globals.Config.Locations,
                        ' so repeated barcodes for one location give the same object and it is
                        ' added once.
                        If Not TmpList.Contains(loc) Then
                            TmpList.Add(loc)
                        End If
                    End If
                End If
            End If
        Next
        For Each location As service.Location In TmpList
            If Globals.CurrentUser.Offices.Contains(location.OfficeID) Then
                ' Unlike the other views, a location with an empty type is kept here even when the
                ' accepted list is non-empty.
                If location.LocationType <> String.Empty And Not AcceptedLocationTypes.Contains(location.LocationType) And AcceptedLocationTypes.Count <> 0 Then
                    Continue For
                End If
                Dim Itm As New GDIListBox.ItemGridItem()
                If Not isTransfer Then
                    Itm.Text = location.LocationName & " (" & locHash("L" & location.LocationID) & ")"
                Else
                    Itm.Text = location.LocationName
                End If
                Itm.SubText = location.FullPath
                Dim Typ As String = UCase(location.LocationType)
                Select Case Typ
                    Case "L"
                        Itm.LeftImg = My.Resources.LOC
                        ' Tags are "ID|value": the part before "|" is parsed for lookups and
                        ' drilling, and the part after is what Done writes into Tx, e.g.
                        ' "12|LOC12".
                        Itm.Tag = location.LocationID & "|" & "LOC" & location.LocationID
                    Case "M"
                        Itm.LeftImg = My.Resources.MRP
                        Itm.Tag = location.LocationID & "|" & "MRP" & location.LocationID
                    Case "T"
                        Itm.LeftImg = My.Resources.TEN
                        Itm.Tag = location.LocationID & "|" & "TEN" & location.LocationID
                    Case "U"
                        Itm.LeftImg = My.Resources.Tree_Location_USR
                        Itm.Tag = location.LocationID & "|" & "USR" & location.LocationID
                    Case Else
                        Itm.Tag = location.LocationID & "|" & location.LocationID
                End Select
                ' Here the master flag is set without swapping in the MASTER icon that the other
                ' views use.
                If location.MasterDeliveryPoint Then Itm.isMaster = True
                LocationList.Items.Add(Itm)
            End If
        Next
        LocationList.Draw()
        ' With nothing to show, the panel falls back to the tree root; the toggle then reads
        ' "Relevant", naming the view it switches to.
        If LocationList.Items.Count = 0 Then
            ShowCmd.Text = "Relevant"
            RenderLocations(0)
        End If
    End Sub

    ''' <summary>
    ''' Counts barcode entries per location by user barcode, but lists the locations named by the
    ''' entries' RecipientLocationID.
    ''' </summary>
    Public Sub RenderRelevantLocations()
        LocationList.Clear()
        Dim TmpList As New List(Of service.Location)
        Dim locHash As New System.Collections.Specialized.NameValueCollection
        For Each B As Configuration.BarcodeLoc In Globals.Config.BarcodeLocations
            If Globals.CurrentUser.Offices.Contains(B.OfficeID) Then
                Dim LOCID As String = B.UserBarcode
                LOCID = UCase(LOCID)
                LOCID = Replace(LOCID, "LOC", String.Empty)
                LOCID = Replace(LOCID, "TEN", String.Empty)
                LOCID = Replace(LOCID, "MRP", String.Empty)
                LOCID = Replace(LOCID, "USR", String.Empty)
                ' Each entry is counted if it belongs to the current user, or if EnableRelevant is
                ' off, or if the panel was not opened for a postman.
                If B.UserID = Globals.CurrentUser.UserID & "" Or Globals.Config.tblSystem.EnableRelevant = False Or UsePostman = False Then
                    ' A barcode that strips to nothing is keyed by its raw RecipientLocationID
                    ' instead; otherwise the key is "LOC" plus the stripped digits, e.g. "LOC05"
                    ' gives "LOC05".
                    If Len(LOCID) = 0 Then
                        LOCID = B.RecipientLocationID
                    Else
                        LOCID = "LOC" & LOCID
                    End If
                    If Not locHash.AllKeys.Contains(LOCID) Then locHash.Add(LOCID, 0)
                    locHash(LOCID) = CInt(locHash(LOCID)) + 1
                    Dim loc As service.Location = GetLocationByID(B.RecipientLocationID)
                    If Not IsNothing(loc) Then
                        If Not TmpList.Contains(loc) Then
                            TmpList.Add(loc)
                        End If
                    End If
                End If
            End If
        Next
        For Each location As service.Location In TmpList
            If Globals.CurrentUser.Offices.Contains(location.OfficeID) Then
                ' No empty-type exemption here, so an empty-type location is dropped whenever the
                ' accepted list is non-empty.
                If Not AcceptedLocationTypes.Contains(location.LocationType) And AcceptedLocationTypes.Count <> 0 Then
                    Continue For
                End If
                Dim Itm As New GDIListBox.ItemGridItem()
                If Not isTransfer Then
                    ' The lookup pads the ID to two digits, so location 5 looks up "LOC05" and 123
                    ' looks up "LOC123". A missing key returns Nothing, which & "" turns into an
                    ' empty string, leaving the bare name.
                    Dim txt As String = locHash("LOC" & location.LocationID.ToString.PadLeft(2, "0"c)) & ""
                    If Len(txt) > 0 Then
                        Itm.Text = location.LocationName & " (" & txt & ")"
                    Else
                        Itm.Text = location.LocationName
                    End If
                Else
                    Itm.Text = location.LocationName
                End If
                Dim Typ As String = UCase(location.LocationType)
                Select Case Typ
                    Case "L"
                        Itm.LeftImg = My.Resources.LOC
                        Itm.Tag = location.LocationID & "|" & "LOC" & location.LocationID
                    Case "M"
                        Itm.LeftImg = My.Resources.MRP
                        Itm.Tag = location.LocationID & "|" & "MRP" & location.LocationID
                    Case "T"
                        Itm.LeftImg = My.Resources.TEN
                        Itm.Tag = location.LocationID & "|" & "TEN" & location.LocationID
                    Case "U"
                        Itm.LeftImg = My.Resources.Tree_Location_USR
                        Itm.Tag = location.LocationID & "|" & "USR" & location.LocationID
                    Case Else
                        Itm.Tag = location.LocationID & "|" & location.LocationID
                End Select
                If location.MasterDeliveryPoint Then
                    Itm.isMaster = True
                    Itm.LeftImg = My.Resources.MASTER
                End If
                LocationList.Items.Add(Itm)
            End If
        Next
        LocationList.Draw()
        If LocationList.Items.Count = 0 Then
            ShowCmd.Text = "Relevant"
            RenderLocations(0)
        End If
    End Sub

    ''' <summary>
    ''' ID of the level currently shown; Back climbs from it and 0 means the root.
    ''' </summary>
    Dim LastParent As Int32

    ''' <summary>
    ''' Clear = False is only used by the recursion below, which appends to the list already shown.
    ''' </summary>
    Sub RenderLocations(ByVal ParentID As Int32, Optional ByVal Clear As Boolean = True)
        If Clear Then
            LastParent = ParentID
            LocationList.Clear()
        End If
        ' Back follows the level shown, LastParent, not a level whose rows are only added to it.
        If LastParent = 0 Then
            Me.BackCmd.Visible = False
        Else
            Me.BackCmd.Visible = True
        End If
        For Each location As service.Location In Globals.Config.Locations
            If Globals.CurrentUser.Offices.Contains(location.OfficeID) Then
                If location.ParentID = ParentID Then
                    If location.LocationType <> "" And Not AcceptedLocationTypes.Contains(location.LocationType) And AcceptedLocationTypes.Count <> 0 Then
                        ' An unaccepted location is not listed itself, but its children are pulled
                        ' up into the current list, recursively. Accepted descendants under
                        ' filtered-out levels therefore appear at this level.
                        RenderLocations(location.LocationID, False)
                        Continue For
                    End If
                    Dim Typ As String = UCase(location.LocationType)
                    Select Case Typ
                        Case "L"
                            Dim Itm As New GDIListBox.ItemGridItem()
                            Itm.Text = location.LocationName
                            Itm.LeftImg = My.Resources.LOC
                            Itm.Tag = location.LocationID & "|" & "LOC" & location.LocationID
                            ' A row gets the subfolder image only when it has accepted children;
                            ' ItemSelectedRight relies on that image to allow drilling in.
                            If LocationHasChildren(location.LocationID) Then
                                Itm.RightImg = My.Resources.POD5_SubFolder
                            End If
                            If location.MasterDeliveryPoint Then
                                Itm.isMaster = True
                                Itm.LeftImg = My.Resources.MASTER
                            End If
                            LocationList.Items.Add(Itm)
                        Case "M"
                            Dim Itm As New GDIListBox.ItemGridItem()
                            Itm.Text = location.LocationName
                            Itm.LeftImg = My.Resources.MRP
                            Itm.Tag = location.LocationID & "|" & "MRP" & location.LocationID
                            If LocationHasChildren(location.LocationID) Then
                                Itm.RightImg = My.Resources.POD5_SubFolder
                            End If
                            If location.MasterDeliveryPoint Then
                                Itm.isMaster = True
                                Itm.LeftImg = My.Resources.MASTER
                            End If
                            LocationList.Items.Add(Itm)
                        Case "T"
                            Dim Itm As New GDIListBox.ItemGridItem()
                            Itm.Text = location.LocationName
                            Itm.LeftImg = My.Resources.TEN
                            Itm.Tag = location.LocationID & "|" & "TEN" & location.LocationID
                            If LocationHasChildren(location.LocationID) Then
                                Itm.RightImg = My.Resources.POD5_SubFolder
                            End If
                            If location.MasterDeliveryPoint Then
                                Itm.isMaster = True
                                Itm.LeftImg = My.Resources.MASTER
                            End If
                            LocationList.Items.Add(Itm)
                        Case "U"
                            Dim Itm As New GDIListBox.ItemGridItem()
                            Itm.Text = location.LocationName
                            Itm.LeftImg = My.Resources.Tree_Location_USR
                            Itm.Tag = location.LocationID & "|" & "USR" & location.LocationID
                            If LocationHasChildren(location.LocationID) Then
                                Itm.RightImg = My.Resources.POD5_SubFolder
                            End If
                            If location.MasterDeliveryPoint Then
                                Itm.isMaster = True
                                Itm.LeftImg = My.Resources.MASTER
                            End If
                            LocationList.Items.Add(Itm)
                        Case Else
                            Dim Itm As New GDIListBox.ItemGridItem()
                            Itm.Text = location.LocationName
                            Itm.Tag = location.LocationID & "|" & location.LocationID
                            If LocationHasChildren(location.LocationID) Then
                                Itm.RightImg = My.Resources.POD5_SubFolder
                            End If
                            If location.MasterDeliveryPoint Then
                                Itm.isMaster = True
                                Itm.LeftImg = My.Resources.MASTER
                            End If
                            LocationList.Items.Add(Itm)
                    End Select
                End If
            End If
        Next
        LocationList.Draw()
    End Sub

    ''' <summary>
    ''' Selecting only records the choice and enables Done; the full path for display is found by
    ''' the ID before "|".
    ''' </summary>
    Private Sub LocationList_ItemSelected(ByVal Sender As GDIListBox, ByVal Item As GDIListBox.ItemGridItem) Handles LocationList.ItemSelected
        LastSelectedTag = Item.Tag
        LastSelectedText = Item.Text
        DoneCmd.Enabled = True
        Dim locID As Int32 = Int32.Parse(LastSelectedTag.Split("|"c)(0))
        For Each location As service.Location In Globals.Config.Locations
            If location.LocationID = locID Then
                LocTx.Text = location.FullPath
                Exit For
            End If
        Next
    End Sub

    Private LastSelectedTag As String
    Private LastSelectedText As String

    Private Sub LocationList_ItemSelectedRight(ByVal Sender As GDIListBox, ByVal Item As GDIListBox.ItemGridItem) Handles LocationList.ItemSelectedRight
        ' Rows without the subfolder image, including every row of the two counted views, ignore
        ' right taps.
        If IsNothing(Item.RightImg) Then
            Exit Sub
        End If
        LastSelectedTag = Item.Tag
        LastSelectedText = Item.Text
        ' Opening a child level resets LastParent to this ID through RenderLocations' Clear path.
        RenderLocations(Int32.Parse(Item.Tag.Split("|"c)(0)))
    End Sub

    Private Sub DoneCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        ' Done does nothing until an item has been selected or drilled into, since only those
        ' handlers set LastSelectedTag.
        If Len(LastSelectedTag) = 0 Then
            Exit Sub
        End If
        ' Lbl gets the full path shown in LocTx and Tx gets the part of the tag after "|", e.g.
        ' "LOC12", or just "12" for an untyped location.
        Lbl.Text = LocTx.Text
        Tx.Text = LastSelectedTag.Split("|"c)(1)
        ' The callback runs synchronously on this control's UI thread before the panel is
        ' disposed, so the caller sees the updated Tx and Lbl.
        Me.Invoke(CallBack)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Cancel removes the panel without touching Tx or Lbl and without running the callback.
    ''' </summary>
    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Climbs to the parent of the shown level by looking up LastParent; at the root there is no
    ''' location with ID 0, so nothing happens.
    ''' </summary>
    Private Sub BackCmd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackCmd.MouseDown
        For Each location As service.Location In Globals.Config.Locations
            If location.LocationID = LastParent Then
                RenderLocations(location.ParentID)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The button text names the view a click will switch to: "All" means the relevant view is on
    ''' screen, so the full tree root is shown and the text becomes "Relevant", and the other way
    ''' round.
    ''' </summary>
    Private Sub ShowCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCmd.Click
        If ShowCmd.Text = "All" Then
            ShowCmd.Text = "Relevant"
            LastParent = 0
            RenderLocations(0)
            BackCmd.Visible = False
        Else
            ShowCmd.Text = "All"
            BackCmd.Visible = False
            RenderRelevantLocations()
        End If
    End Sub

End Class
