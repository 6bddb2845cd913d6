' A user control that lets the user place coloured note markers over a backdrop image stretched to
' the picture box, or draw freehand on it when AllowDraw is set, and attach camera photos to each
' note. Notes live in four parallel lists that share an index, and TargetedIndex picks the note
' that the submenu edits, with -1 meaning a new note at LastNoteLocation. InitBit rebuilds the
' display bitmap from the backdrop and PaintBit burns the markers onto it, so every edit ends by
' calling both in that order. Init must run before the mouse does anything. Finishing saves the
' image as a JPEG, raises SplatReady, deletes the attached files and disposes the control.
Imports System.ComponentModel
Imports System.IO

Public Class SplatController

#Region "Properties"
    ''' <summary>
    ''' The path starts with a backslash, so it resolves against the root of the current drive; the
    ''' trailing backslash lets Release append a file name directly.
    ''' </summary>
    Private _TempDirectory As String = "\Cache\SplatControllerTemp\"
    ''' <summary>
    ''' This is the margin kept on every side of PB inside PBContainer when the control is resized.
    ''' </summary>
    Private Pad As Integer = 20
    ''' <summary>
    ''' This is read only in Init, which sets note mode to its inverse, so it must be set before
    ''' Init is called.
    ''' </summary>
    Public AllowDraw As Boolean = False

    ''' <summary>
    ''' LastCord and isFirstPoint chain one stroke's segments together, and MouseUp resets them.
    ''' </summary>
    Private LastCord As New Point
    Private isFirstPoint As Boolean = True
    Private CurrentPen As New Pen(Color.Red, 4)
    Private isDwn As Boolean
    Private BrushSize As Integer = 4
    Private hasAnnotation As Boolean = False
    Private CurrentDisplayImage As Bitmap = Nothing
    Private isNoteMode As Boolean = False
    ''' <summary>
    ''' These four lists are parallel: index i in each describes the same note, and colours are
    ''' stored as ARGB integers. Every add or clear must touch all four to keep them aligned.
    ''' </summary>
    Private NoteLocationsCached As New List(Of Rectangle)
    Private NoteStringsCached As New List(Of String)
    Private NoteColoursCached As New List(Of Integer)
    Private NotePhotosCached As New List(Of List(Of String))

    ''' <summary>
    ''' The folder is created on every read, so Release never saves into a missing directory.
    ''' </summary>
    Private ReadOnly Property TempDirectory() As String
        Get
            IO.Directory.CreateDirectory(_TempDirectory)
            Return _TempDirectory
        End Get
    End Property
#End Region

#Region "Events"
    ''' <summary>
    ''' The live lists are passed to handlers, and Release clears them and deletes the photo files
    ''' right after raising this, so handlers must copy what they need before returning.
    ''' </summary>
    Public Event SplatReady(ByVal Sender As SplatController, ByVal BaseImagePath As String, ByVal CollectedImages As List(Of List(Of String)), ByVal Notes As List(Of String), ByVal Locations As List(Of Rectangle))
#End Region

    Public Sub New()
        InitializeComponent()
        AddHandler PB.MouseMove, AddressOf Base_MouseMove
        AddHandler PB.MouseDown, AddressOf Base_MouseDown
    End Sub

#Region "Init"
    Private BackDropImage As Image
    ''' <summary>
    ''' Colour swatches and their click handlers are added here, then InitBit builds the display
    ''' bitmap and PaintBit draws any cached markers on it.
    ''' </summary>
    Public Sub Init(ByVal Backdrop As Image)
        Me.BackDropImage = Backdrop
        Me.BrushSize = 4
        Me.CurrentPen = New Pen(Me.CurrentPen.Color, BrushSize)
        ' The mouse either draws or places notes, never both.
        Me.isNoteMode = Not Me.AllowDraw

        Dim Colours As New List(Of Color)
        Colours.Add(Color.Teal)
        Colours.Add(Color.Pink)
        Colours.Add(Color.Orange)
        Colours.Add(Color.Yellow)
        Colours.Add(Color.Red)
        Colours.Add(Color.Green)
        Colours.Add(Color.Blue)
        Colours.Add(Color.Black)

        For Each Colour In Colours
            Dim di As New Panel
            di.BackColor = Colour
            di.Height = Me.ColourPane.Height
            di.Width = di.Height
            di.Dock = DockStyle.Left
            Me.ColourPane.Controls.Add(di)
        Next
        ' Each child of ColourPane is cast to Panel, so any other kind of control there would
        ' throw.
        For Each CT As Panel In Me.ColourPane.Controls
            AddHandler CT.Click, AddressOf Colour_Click
        Next
        Me.InitBit()
        Me.PaintBit()
    End Sub
    Private Sub Colour_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrentPanel As Panel = sender
        ' The new pen keeps the current brush size and sets the colour for later strokes and for
        ' the next note saved.
        Me.CurrentPen = New Pen(CurrentPanel.BackColor, Me.BrushSize)
    End Sub
#End Region

#Region "Drawing"
    Dim MouseDownCord As Point
    Dim CurrentDisplayImageClone As Bitmap
    Dim LastNoteLocation As Rectangle
    Dim MarkerSize As Integer = 60

    ''' <summary>
    ''' With DrawBaseImg, Img is cleared and the display image is stretched onto it before the
    ''' marker is drawn and shown in PB. Without it, the marker is drawn straight onto Img. With
    ''' hasTarget, a filled dot half of MarkerSize is drawn, offset by a quarter: for a location of
    ''' (100,100) and MarkerSize 60 that is a 30-pixel dot at (115,115), centred in the square.
    ''' Otherwise an outline circle is drawn, with the attachment count inside it.
    ''' </summary>
    Private Sub DrawNotesMarker(ByVal Img As Bitmap, ByVal Location As Rectangle, ByVal PenColor As Color, Optional ByVal DrawBaseImg As Boolean = True, Optional ByVal hasTarget As Boolean = False, Optional AttachmentCount As Integer = 0)

        If IsNothing(Img) Then Return
        Dim g As Graphics = Graphics.FromImage(Img)
        If DrawBaseImg = True Then
            g.Clear(Color.White)
            g.DrawImage(Me.CurrentDisplayImage, New Rectangle(0, 0, Me.PB.ClientRectangle.Width, Me.PB.ClientRectangle.Height), _
                        New Rectangle(0, 0, Me.CurrentDisplayImage.Width, Me.CurrentDisplayImage.Height), _
                        GraphicsUnit.Pixel)
        End If
        If hasTarget = True Then
            g.FillEllipse(New SolidBrush(PenColor), CInt(Location.X + MarkerSize / 4), CInt(Location.Y + MarkerSize / 4), CInt(MarkerSize / 2), CInt(MarkerSize / 2))
        Else
            Dim NPen As New Pen(PenColor, Me.CurrentPen.Width)

            g.DrawEllipse(NPen, Location.X, Location.Y, Location.Width, Location.Height)
            If AttachmentCount > 0 Then
                g.DrawString(AttachmentCount.ToString, Me.Font, New SolidBrush(NPen.Color), Location.X + 23, Location.Y + 14)

            End If

        End If
        g.Dispose()
        If DrawBaseImg Then
            Me.PB.Image = Img
        End If

    End Sub
    ''' <summary>
    ''' Markers are burned into CurrentDisplayImage itself, so calling this twice without InitBit
    ''' first would stack them. The count shown skips .ANT files and paths that no longer exist.
    ''' </summary>
    Private Sub PaintBit()
        For i As Integer = 0 To Me.NoteLocationsCached.Count - 1
            Dim ImageCount As Integer = 0
            Dim CurrFolder As List(Of String) = Me.NotePhotosCached(i)
            For j As Integer = 0 To CurrFolder.Count - 1
                ' Both sides are upper case, so the extension check ignores case.
                If UCase(Path.GetExtension(CurrFolder.Item(j))) = ".ANT" Then Continue For
                If IO.File.Exists(CurrFolder.Item(j)) = False Then Continue For
                ImageCount = ImageCount + 1
            Next
            Me.DrawNotesMarker(Me.CurrentDisplayImage, Me.NoteLocationsCached(i), Color.FromArgb(Me.NoteColoursCached(i)), False, , ImageCount)
        Next

        Me.PB.Image = Me.CurrentDisplayImage
    End Sub
    Private Sub Base_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        isDwn = True
        ' The press point is stored in both modes; in draw mode it becomes the first end of the
        ' stroke.
        MouseDownCord = e.Location
        If Not Me.isNoteMode Then Exit Sub
        ' A press on a marker picks that note; anywhere else marks the place of a new one.
        Me.TargetedIndex = -1
        ' The loop does not break, so where markers overlap, the highest index wins.
        For i As Integer = 0 To Me.NoteLocationsCached.Count - 1
            If Me.NoteLocationsCached(i).Contains(e.Location) Then Me.TargetedIndex = i
        Next
        If Me.TargetedIndex = -1 Then
            ' This centres a MarkerSize square on the click, so a click at (200,150) gives
            ' (170,120,60,60). The preview dot is burned into the display bitmap and is only
            ' removed when RenewBaseBit rebuilds it.
            Me.LastNoteLocation = New Rectangle(e.X - MarkerSize \ 2, e.Y - MarkerSize \ 2, MarkerSize, MarkerSize)
            Me.DrawNotesMarker(Me.CurrentDisplayImage, Me.LastNoteLocation, Me.CurrentPen.Color, False, True)
            Me.PB.Invalidate()
        End If
    End Sub
    Private Sub Base_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Free drawing, when allowed, inks the image while the pen is down.
        If Me.isNoteMode OrElse Not isDwn OrElse IsNothing(Me.CurrentDisplayImage) Then Exit Sub
        ' The first move after a press joins from the press point, so the line starts exactly
        ' where the pen went down.
        If isFirstPoint Then LastCord = MouseDownCord
        isFirstPoint = False
        Dim g As Graphics = Graphics.FromImage(Me.CurrentDisplayImage)
        g.DrawLine(Me.CurrentPen, LastCord, e.Location)
        g.Dispose()
        LastCord = e.Location
        hasAnnotation = True
        Me.PB.Invalidate()
    End Sub
    ''' <summary>
    ''' In note mode, this fills the full-size submenu either with the targeted note's text and
    ''' attachment count or with blanks for a new note. Errors from a stale index are swallowed.
    ''' </summary>
    Private Sub Base_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseUp

        isDwn = False
        isFirstPoint = True
        GC.Collect()


        If Me.isNoteMode Then
            If Me.TargetedIndex <> -1 Then
                Try
                    Me.NotesTx.Text = Me.NoteStringsCached(Me.TargetedIndex)
                    Me.AttachmentsTx.Visible = Me.NotePhotosCached(Me.TargetedIndex).Count > 0
                    Dim CurrFolder As List(Of String) = Me.NotePhotosCached.Item(Me.TargetedIndex)
                    Dim ImageCount As Integer = 0
                    For j As Integer = 0 To CurrFolder.Count - 1
                        If UCase(Path.GetExtension(CurrFolder.Item(j))) = ".ANT" Then Continue For
                        If IO.File.Exists(CurrFolder.Item(j)) = False Then Continue For
                        ImageCount = ImageCount + 1
                    Next
                    Me.AttachmentsTx.Text = ImageCount & " Attachment(s)"

                Catch ex As Exception

                End Try

            Else
                Me.NotesTx.Text = String.Empty
                Me.AttachmentsTx.Visible = False
                Me.AttachmentsTx.Text = "0 Attachment(s)"
            End If
            ' This puts the caret at the end of the existing text so typing appends to it.
            Me.NotesTx.SelectionStart = Len(Me.NotesTx.Text)
            Me.NotesTx.SelectionLength = 0
            ' The swatch shows the colour that Done will store with the note.
            Me.NotesColorPane.BackColor = Me.CurrentPen.Color
            Me.SubMenu.Top = 0
            Me.SubMenu.Left = 0
            Me.SubMenu.Width = Me.ClientRectangle.Width
            Me.SubMenu.Height = Me.ClientRectangle.Height
            Me.SubMenu.Visible = True
            Me.NotesTx.Focus()
        End If


    End Sub
    ''' <summary>
    ''' This builds a white bitmap the size of PB's client area and stretches the backdrop onto it,
    ''' without keeping the aspect ratio. If a bitmap already exists but no longer matches PB's
    ''' size, it is disposed and rebuilt by recursion. The recursion ends because the new bitmap
    ''' matches PB. With no backdrop, nothing is built.
    ''' </summary>
    Private Sub InitBit()
        If IsNothing(Me.BackDropImage) Then
            Return
        End If

        If IsNothing(Me.CurrentDisplayImage) Then
            Me.CurrentDisplayImage = New Bitmap(Me.PB.ClientRectangle.Width, Me.PB.ClientRectangle.Height)
            Dim g As Graphics = Graphics.FromImage(Me.CurrentDisplayImage)
            g.Clear(Color.White)
            ' Drawing from a clone, which is disposed afterwards, leaves the caller's image
            ' untouched.
            Dim bm As Bitmap = Me.BackDropImage.Clone

            g.DrawImage(bm, New Rectangle(0, 0, Me.PB.ClientRectangle.Width, Me.PB.ClientRectangle.Height), _
                        New Rectangle(0, 0, bm.Width, bm.Height), _
                        GraphicsUnit.Pixel)
            g.Dispose()
            bm.Dispose()
        End If
        If Me.CurrentDisplayImage.Width <> Me.PB.ClientRectangle.Width Or Me.CurrentDisplayImage.Height <> Me.PB.ClientRectangle.Height Then
            ' PB lets go of the bitmap before it is disposed, so it never paints a disposed image.
            Me.PB.Image = Nothing
            Me.CurrentDisplayImage.Dispose()
            Me.CurrentDisplayImage = Nothing
            Me.InitBit()
        Else
        End If


    End Sub
#End Region

#Region "Cmd"
    Private Sub SplatController_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.PB.Height = Me.PBContainer.ClientRectangle.Height - Me.Pad * 2
        Me.PB.Width = Me.PBContainer.ClientRectangle.Width - Me.Pad * 2
        ' Since PB.Height equals the inner height, this works out to Pad. For example, a container
        ' 400 high with Pad 20 gives a height of 360 and Top = 180 - 180 + 20 = 20.
        Me.PB.Top = (Me.PBContainer.ClientRectangle.Height - Pad * 2) / 2 - Me.PB.Height / 2 + Pad
        Me.PB.Left = (Me.PBContainer.ClientRectangle.Width - Pad * 2) / 2 - Me.PB.Width / 2 + Pad
        ' The two footer buttons split the width, less 30 pixels, equally.
        Dim BWidth As Integer = CInt((Me.ClientRectangle.Width - 30) / 2)
        Me.ClearCmd.Width = BWidth
        Me.DoneCmd.Width = BWidth

    End Sub
    Private Sub ClearCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCmd.Click

        ' The message box returns the caption of the chosen button, and only "No" aborts.
        If MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, "Are you sure you want to clear the current inspection?", "", New String() {"Yes", "No"}, Nothing) = "No" Then Return


        Me.TargetedIndex = -1
        If Me.isNoteMode Then

        End If
        ' All four lists are cleared together; unlike Release, the attached photo files stay on
        ' disk.
        Me.NoteColoursCached.Clear()
        Me.NoteLocationsCached.Clear()
        Me.NoteStringsCached.Clear()
        Me.NotePhotosCached.Clear()

        ' Rebuilding from the backdrop drops every marker and stroke.
        Me.PB.Image = Nothing
        Me.CurrentDisplayImage.Dispose()
        Me.CurrentDisplayImage = Nothing
        Me.InitBit()
        Me.PaintBit()
    End Sub
    Private Sub Release()

        ' The tick count gives each saved image its own file name. The image is saved before the
        ' event is raised, so handlers receive an existing file.
        Dim FinalName As String = Me.TempDirectory & CStr(DateTime.Now.Ticks) & ".jpg"
        Me.CurrentDisplayImage.Save(FinalName, System.Drawing.Imaging.ImageFormat.Jpeg)

        RaiseEvent SplatReady(Me, FinalName, Me.NotePhotosCached, Me.NoteStringsCached, Me.NoteLocationsCached)

        For Each CurrentList As List(Of String) In Me.NotePhotosCached
            For Each File As String In CurrentList
                Try
                    IO.File.Delete(File)
                Catch ex As Exception

                End Try

            Next
        Next

        Me.NotePhotosCached.Clear()
        Me.NoteStringsCached.Clear()
        Me.NoteLocationsCached.Clear()
        Me.NoteColoursCached.Clear()

        Me.PB.Image = Nothing
        Me.CurrentDisplayImage.Dispose()
        Me.CurrentDisplayImage = Nothing
        ' The control disposes itself once it has handed its results over.
        Me.Dispose()

    End Sub
    Private Sub DoneCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        If MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, "Are you sure you want to finish the current inspection?", "", New String() {"Yes", "No"}, Nothing) = "No" Then Return

        ' Disabling input and pumping messages lets the wait cursor and disabled state show before
        ' the blocking save.
        Cursor.Current = Cursors.WaitCursor
        Me.PB.Enabled = False
        Me.Footer.Enabled = False
        Application.DoEvents()
        Release()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub DoneAddingNotesCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneAddingNotesCmd.Click
        Me.SubMenu.Visible = False

        ' A new note appends to three lists. The photo list is added only when it is shorter than
        ' the colours, which keeps all four lists the same length.
        If Me.TargetedIndex = -1 Then
            Me.AttachmentsTx.Visible = False
            Me.NoteLocationsCached.Add(Me.LastNoteLocation)
            Me.NoteColoursCached.Add(Me.CurrentPen.Color.ToArgb)
            Me.NoteStringsCached.Add(Me.NotesTx.Text)

            If Me.NotePhotosCached.Count < Me.NoteColoursCached.Count Then
                Me.NotePhotosCached.Add(New List(Of String))
            End If
        Else
            Try
                ' Editing replaces the text and colour; the marker keeps its original location.
                Me.NoteStringsCached(Me.TargetedIndex) = Me.NotesTx.Text
                Me.NoteColoursCached(Me.TargetedIndex) = Me.CurrentPen.Color.ToArgb
                If Me.NotePhotosCached(Me.TargetedIndex).Count > 0 Then
                    Me.AttachmentsTx.Text = CStr(Me.NotePhotosCached(Me.TargetedIndex).Count) & " Attachment(s)"
                    Me.AttachmentsTx.Visible = True
                End If

            Catch ex As Exception

            End Try
            Me.TargetedIndex = -1

        End If

        Me.NotesTx.Text = String.Empty
        Me.AddNoteCmd.Text = "Add Note"

        ' Rebuilding removes the preview dot and redraws every marker with the updated colours and
        ' counts.
        RenewBaseBit()

        If Not Me.AllowDraw Then

        End If

        Me.ClearCmd.Enabled = True
    End Sub
    ''' <summary>
    ''' Every marker and stroke is dropped, and then the markers are redrawn from the cached lists.
    ''' </summary>
    Private Sub RenewBaseBit()

        Me.PB.Image = Nothing
        Me.CurrentDisplayImage.Dispose()
        Me.CurrentDisplayImage = Nothing
        Me.InitBit()
        Me.PaintBit()
    End Sub
    ''' <summary>
    ''' Nothing is removed from the lists here. A new note that already received photos was
    ''' committed by Cam_ImagesReady and remains.
    ''' </summary>
    Private Sub CancelAddingNotesCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelAddingNotesCmd.Click

        Me.TargetedIndex = -1
        Me.SubMenu.Visible = False
        Me.AddNoteCmd.Text = "Add Note"

        RenewBaseBit()

        If Not Me.AllowDraw Then

        End If
        Me.ClearCmd.Enabled = True
        Me.TargetedIndex = -1

    End Sub
    Private Sub PBContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PBContainer.Resize


        ' The three submenu buttons split the container width, less 30 pixels, equally.
        Dim BWidth As Integer = CInt((Me.PBContainer.ClientRectangle.Width - 30) / 3)
        Me.DoneAddingNotesCmd.Width = BWidth
        Me.PhotoCmd.Width = BWidth
        Me.CancelAddingNotesCmd.Width = BWidth
    End Sub
    Private Sub NotesTx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotesTx.TextChanged
        ' Photos arriving in Cam_ImagesReady can also enable Done while the text is empty.
        Me.DoneAddingNotesCmd.Enabled = Len(Me.NotesTx.Text) > 0
    End Sub
    ''' <summary>
    ''' WithEvents attaches the Disposed and ImagesReady handlers to each new camera assigned here.
    ''' </summary>
    Private WithEvents Cam As CameraController
    Private Sub PhotoCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhotoCmd.Click
        Me.Cam = New CameraController
        Me.Cam.AllowAnnotate = True
        Me.CamContainer.Left = 0
        Me.CamContainer.Top = 0
        Me.CamContainer.Width = Me.ClientRectangle.Width
        Me.CamContainer.Height = Me.ClientRectangle.Height
        Me.CamContainer.Visible = True
        Me.Cam.Dock = DockStyle.Fill
        Me.CamContainer.Controls.Add(Cam)
        Me.Cam.Show()
        ' Pumping messages lets the camera control show before Init runs.
        Application.DoEvents()
        Me.Cam.Init()
    End Sub
    Private Sub Cam_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cam.Disposed
        Me.CamContainer.Visible = False
    End Sub
    ''' <summary>
    ''' KeepImages is passed by reference and is set to tell the camera that the files are kept. For
    ''' a new note, the note is committed at once with the current text, colour and location, and
    ''' TargetedIndex points at it, so a later Done updates it instead of adding a duplicate.
    ''' </summary>
    Private Sub Cam_ImagesReady(ByVal Sender As CameraController, ByRef KeepImages As Boolean, ByVal ImageFilePaths As List(Of String)) Handles Cam.ImagesReady
        KeepImages = True
        If Me.TargetedIndex = -1 Then
            Dim NewFolder As New List(Of String)
            Me.NotePhotosCached.Add(NewFolder)
            Me.NoteLocationsCached.Add(Me.LastNoteLocation)
            Me.NoteColoursCached.Add(Me.CurrentPen.Color.ToArgb)
            Me.NoteStringsCached.Add(Me.NotesTx.Text)
            Me.TargetedIndex = Me.NotePhotosCached.Count - 1
            NewFolder.AddRange(ImageFilePaths.ToArray)

            Dim ImageCount As Integer = 0
            For i As Integer = 0 To NewFolder.Count - 1
                If UCase(Path.GetExtension(NewFolder.Item(i))) = ".ANT" Then Continue For
                If IO.File.Exists(NewFolder.Item(i)) = False Then Continue For
                ImageCount = ImageCount + 1
            Next
            If ImageCount > 0 Then
                Me.AttachmentsTx.Text = ImageCount & " Attachment(s)"
                Me.AttachmentsTx.Visible = True
            Else
                Me.AttachmentsTx.Visible = False
            End If
        Else
            Dim CurrentFolder As List(Of String) = Me.NotePhotosCached.Item(Me.TargetedIndex)
            ' In preview-only mode the camera hands back the note's full set, so the list is
            ' replaced rather than appended to.
            If Sender.CamIsPreviewOnly Then
                CurrentFolder.Clear()
            End If
            CurrentFolder.AddRange(ImageFilePaths.ToArray)
            Me.NotePhotosCached(Me.TargetedIndex) = CurrentFolder
            If CurrentFolder.Count > 0 Then
                Dim ImageCount As Integer = 0
                For i As Integer = 0 To CurrentFolder.Count - 1
                    If UCase(Path.GetExtension(CurrentFolder.Item(i))) = ".ANT" Then Continue For
                    If IO.File.Exists(CurrentFolder.Item(i)) = False Then Continue For
                    ImageCount = ImageCount + 1
                Next
                Me.AttachmentsTx.Text = ImageCount & " Attachment(s)"
                Me.AttachmentsTx.Visible = True
            Else
                Me.AttachmentsTx.Visible = False
            End If
        End If


        ' A note with photos can be finished even if its text is empty.
        If Me.NotePhotosCached(Me.TargetedIndex).Count > 0 Then
            Me.DoneAddingNotesCmd.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' -1 means the submenu is for a new note; any other value indexes the parallel note lists.
    ''' </summary>
    Private TargetedIndex As Integer = -1
    ''' <summary>
    ''' This opens the camera only to view the targeted note's photos; its results return through
    ''' Cam_ImagesReady.
    ''' </summary>
    Private Sub AttachmentsTx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AttachmentsTx.Click
        If Me.TargetedIndex = -1 Then Return
        Me.Cam = New CameraController
        Me.Cam.AllowAnnotate = True
        Me.CamContainer.Left = 0
        Me.CamContainer.Top = 0
        Me.CamContainer.Width = Me.ClientRectangle.Width
        Me.CamContainer.Height = Me.ClientRectangle.Height
        Me.CamContainer.Visible = True
        Me.Cam.Dock = DockStyle.Fill
        Me.CamContainer.Controls.Add(Me.Cam)
        Me.Cam.Show()
        Application.DoEvents()
        Me.Cam.ViewImagesOnly(Me.NotePhotosCached(TargetedIndex))
    End Sub

    ''' <summary>
    ''' This repaints the panel background and draws a 2-pixel dim gray line across its top edge.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        e.Graphics.Clear(Me.Panel2.BackColor)
        Using Line As New Pen(Color.DimGray, 2)
            e.Graphics.DrawLine(Line, 0, 0, Me.ClientRectangle.Width, 0)
        End Using
    End Sub

#End Region

End Class
