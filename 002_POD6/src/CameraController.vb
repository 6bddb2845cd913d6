' Wraps a camera in a control that captures photos into a temporary folder, lets the user page
' through them and draw coloured ink on each one, and then hands the resulting file list to the
' host through ImagesReady. Two modes are switched by CamMode: in camera mode TakePhoto captures a
' shot and briefly previews it, and in preview mode the same buttons step backwards and forwards
' through Images. Any photo path in Images may have a sidecar file with the same name plus ".ant"
' that holds the inked JPEG. Display prefers the sidecar, and SaveAnnotation rewrites it before
' the selected image changes. Init starts or resumes the camera, and ViewImagesOnly opens existing
' files in preview mode. SaveCmd_Click ends the session: it raises the event, deletes the files
' unless the handler keeps them, and disposes the control.
Partial Public Class CameraController

    ''' <summary>
    ''' A rooted device path; the TempDirectory property creates it on demand, so captures can be
    ''' written even after InitializeAnnotations(True) has deleted it.
    ''' </summary>
    Private _TempDirectory As String = "\Cache\NativeCamTmp\"
    Private Cam As New Camera
    ''' <summary>
    ''' Holds only source photo paths, never the ".ant" sidecars; a sidecar's path is always derived
    ''' by appending ".ant" to an entry here.
    ''' </summary>
    Private Images As New List(Of String)
    ''' <summary>
    ''' -1 means no image has been chosen yet; SaveAnnotation treats -1 as having nothing to save,
    ''' and DisplayImageAtSelectedIndex wraps it to the last image.
    ''' </summary>
    Private SelectedImageIndex As Integer = -1
    ''' <summary>
    ''' The bitmap shown in PB and drawn on by the mouse handlers; it is sized to PB's client area,
    ''' owned by this class and disposed whenever it is replaced.
    ''' </summary>
    Dim CurrentDisplayedImage As Bitmap = Nothing

    Private _CamMode As Boolean = True
    ''' <summary>
    ''' KeepImages is passed ByRef and starts False; a handler sets it True to stop SaveCmd_Click
    ''' deleting the listed files, which include both the photos and their existing sidecars.
    ''' </summary>
    Public Event ImagesReady(ByVal Sender As CameraController, ByRef KeepImages As Boolean, ByVal ImageFilePaths As List(Of String))
    Dim _CamIsPreviewOnly As Boolean = False
    Dim _AllowAnnotate As Boolean = True

    Public Sub New()
        InitializeComponent()
        ' MouseMove is wired here rather than with Handles; MouseDown and MouseUp are wired with
        ' Handles.
        AddHandler PB.MouseMove, AddressOf Base_MouseMove
    End Sub

    Public ReadOnly Property CamIsPreviewOnly As Boolean
        Get
            Return _CamIsPreviewOnly
        End Get
    End Property
    ''' <summary>
    ''' Sidecar paths and missing files are filtered out of the input, so an ".ant" passed in is
    ''' still found later through its source photo. The last remaining image is selected and shown
    ''' in preview mode.
    ''' </summary>
    Public Sub ViewImagesOnly(ByVal SetImages As List(Of String))
        _CamIsPreviewOnly = True
        Images.Clear()
        CamMode = False
        Images.Clear()
        For i = 0 To SetImages.Count - 1
            If UCase(System.IO.Path.GetExtension(SetImages(i))) = ".ANT" Then
                'don't add these
            Else
                'add the source image
                If System.IO.File.Exists(SetImages(i)) Then
                    Images.Add(SetImages(i))
                End If

            End If
        Next
        InitializeAnnotations(False) 'add this for "Annotation Mode" 
        If Images.Count > 0 Then
            SelectedImageIndex = Images.Count - 1
        Else
            SelectedImageIndex = 0
        End If

        SaveCmd.Visible = True
        ColourPane.Visible = True
        ReTakeCmd.Visible = True
        ReTakeCmdSeperator1.Visible = ReTakeCmd.Visible

        DisplayImageAtSelectedIndex()
    End Sub
    Public Property AllowAnnotate As Boolean
        Get
            Return _AllowAnnotate
        End Get
        Set(ByVal value As Boolean)
            _AllowAnnotate = value
        End Set
    End Property
    Private ReadOnly Property TempDirectory As String
        Get
            ' CreateDirectory does nothing when the folder already exists, so this call is
            ' repeated on every read.
            System.IO.Directory.CreateDirectory(_TempDirectory)
            Return _TempDirectory
        End Get
    End Property

    ''' <summary>
    ''' The setter relabels the shared buttons: in preview mode Done becomes "&gt;" (next),
    ''' TakePhoto becomes "&lt;" (previous) and ReTake becomes "Menu". It then re-runs the resize
    ''' logic because ReTakeCmd's visibility changes the button count.
    ''' </summary>
    Private Property CamMode() As Boolean
        Get
            Return _CamMode
        End Get
        Set(ByVal value As Boolean)
            _CamMode = value
            If value Then
                'CAMERA MODE
                Me.DoneCmd.Text = "Done"

                Me.Icon1.Visible = True
                Me.Icon2.Visible = False

                Me.TakePhotoCmd.Text = "Take Photo"
                Me.ReTakeCmd.Text = "-"
                Me.ReTakeCmd.Visible = False
                Me.SaveCmd.Visible = False
                Me.ColourPane.Visible = False
            Else
                Me.Icon1.Visible = False
                Me.Icon2.Visible = True
                'PREVIEW MODE
                Me.DoneCmd.Text = ">"
                Me.TakePhotoCmd.Text = "<"
                Me.ReTakeCmd.Text = "Menu"
                Me.ReTakeCmd.Visible = True
                Me.SaveCmd.Visible = (Images.Count > 0)
                Me.ColourPane.Visible = Me.SaveCmd.Visible
            End If
            Me.ReTakeCmdSeperator1.Visible = Me.ReTakeCmd.Visible

            CameraController_Resize(Nothing, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Wraps the index at both ends, so with 3 images an index of 3 shows image 1 and an index of
    ''' -1 shows image 3. It then stretches the sidecar (or the source) to PB's size, so mouse
    ''' coordinates map one-to-one onto CurrentDisplayedImage pixels.
    ''' </summary>
    Private Sub DisplayImageAtSelectedIndex()
        ' The picture box is detached before the old bitmap is disposed, so it never paints a
        ' disposed image.
        PB.Image = Nothing
        If Not IsNothing(CurrentDisplayedImage) Then
            CurrentDisplayedImage.Dispose()
            CurrentDisplayedImage = Nothing
        End If
        If Images.Count = 0 Then
            ImageCountLbl.Text = "No Images"
        Else
            If SelectedImageIndex < 0 Then
                SelectedImageIndex = Images.Count - 1
            ElseIf SelectedImageIndex > Images.Count - 1 Then
                SelectedImageIndex = 0
            End If
            ImageCountLbl.Text = String.Format("Image {0} of {1}", SelectedImageIndex + 1, Images.Count)

            Dim FilePath As String = Images.Item(SelectedImageIndex)
            PB.Image = Nothing
            If System.IO.File.Exists(FilePath & ".ant") Then FilePath &= ".ant"
            Me.CurrentDisplayedImage = New Bitmap(PB.ClientRectangle.Width, PB.ClientRectangle.Height)
            Dim G As Graphics = Graphics.FromImage(Me.CurrentDisplayedImage)
            ' Image files go through managed streams: GDI+ opens paths itself, where Mono's
            ' MONO_IOMAP does not reach device paths such as \Cache\.
            Dim MIMG As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(FilePath)))

            G.DrawImage(MIMG, New Rectangle(0, 0, Me.CurrentDisplayedImage.Width, Me.CurrentDisplayedImage.Height), New Rectangle(0, 0, MIMG.Width, MIMG.Height), GraphicsUnit.Pixel)

            MIMG.Dispose()
            G.Dispose()

            PB.Image = Me.CurrentDisplayedImage 'to refresh the parent image

        End If
    End Sub

    ''' <summary>
    ''' In camera mode this stops capture and either moves to review or finishes the session. In
    ''' preview mode it saves the current ink and advances one image. Both non-exit paths fall
    ''' through to SecondInstance, which re-enables the button disabled at the start.
    ''' </summary>
    Private Sub DoneCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneCmd.Click 'CAM

        If CamMode() = True Then

            BaseContainer.Visible = False
            DoneCmd.Enabled = False
            Application.DoEvents()
            If Images.Count = 0 Then
                ' Answering No skips the event and drops to the label below, showing the empty
                ' review screen instead; the camera stops until Take Again starts it.
                If MsgBox(Me.TopLevelControl, "No photos where taken do you wish to Proceed?", "", {"Yes", "No"}, Nothing) = "No" Then
                    Cam.StopCamera()
                    GoTo SecondInstance
                Else
                    'save/raise event
                    SaveCmd_Click(Nothing, Nothing)
                    Exit Sub
                End If
            ElseIf Images.Count > 0 Then
                ' The review starts on the newest photo.
                SelectedImageIndex = Images.Count - 1
            Else
                SelectedImageIndex = 0
            End If

            If AllowAnnotate Then
                If MsgBox(Me.TopLevelControl, ImageCountLbl.Text & vbCrLf & vbCrLf & "Review Photos?", "Camera", {"Yes", "No"}, Nothing) = "Yes" Then
                    Cam.StopCamera()
                    BaseContainer.Visible = True
                    CamMode = False

                    Application.DoEvents()
                    CameraController_Resize(Nothing, Nothing)
                    DisplayImageAtSelectedIndex()
                Else
                    Cam.StopCamera()
                    'raise event
                    SaveCmd_Click(Nothing, Nothing)
                    Exit Sub
                End If

            Else
                Cam.StopCamera()
                'Done!
                SaveCmd_Click(Nothing, Nothing)
                Exit Sub
            End If

        Else
            'annotation mode
            DoneCmd.Enabled = False
            Application.DoEvents()
            ' The save must run before the index changes, because SaveAnnotation writes
            ' CurrentDisplayedImage to the sidecar of the currently selected image.
            SaveAnnotation()
            SelectedImageIndex = SelectedImageIndex + 1
            DisplayImageAtSelectedIndex()
        End If

SecondInstance:
        BaseContainer.Visible = True
        CamMode = False
        DoneCmd.Enabled = True
        Application.DoEvents()
        CameraController_Resize(Nothing, Nothing)
    End Sub

    'This will start the camera, or restart after a return
    Public Sub Init()

        'resume
        InitializeAnnotations(False)

        ImageCountLbl.Text = "Waiting for Camera.."
        Application.DoEvents()
        CamMode = True
        ' Init runs InitializeAnnotations, but the HasInitializedAnnotations flag means the
        ' swatches are built only on the first call. Images is not cleared, so photos taken after
        ' a restart are appended.
        Cam.StartCamera(Me.PB)
        ImageCountLbl.Text = "Images Collected: " & Me.Images.Count
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' In camera mode this captures into a file named from the current tick count. In preview mode
    ''' it saves the ink and steps back one image, wrapping from the first image to the last.
    ''' </summary>
    Private Sub TakePhotoCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TakePhotoCmd.Click
        TakePhotoCmd.Enabled = False
        Dim CameraRetryCount As Integer = 0
        Dim CameraRetryMaxTries As Integer = 3
        Application.DoEvents()

TakeAnotherPhoto:
        If CamMode() = True Then

            CameraRetryCount += 1
            ' The count is checked before each attempt, so with a maximum of 3 there are at most
            ' two TakePicture calls: count 1 fails, count 2 fails, and count 3 reports "Camera
            ' Failed!".
            If CameraRetryCount = CameraRetryMaxTries Then
                ImageCountLbl.Text = "Camera Failed!"
                Application.DoEvents()
                System.Threading.Thread.Sleep(1000)
                GoTo PhotoDone
            End If
            ImageCountLbl.Text = "Capturing Photo.."
            Application.DoEvents()
            Dim SavedFile As String

            Try
                SavedFile = Cam.TakePicture(TempDirectory & System.DateTime.Now.Ticks & ".jpg")
            Catch ex As Exception
                ' An exception and an empty returned path are handled the same way, as a failed
                ' capture.
                SavedFile = String.Empty
            End Try

            If Len(SavedFile) > 0 Then
                'PREVIEW THE IMAGE
                Images.Add(SavedFile)

                Me.PreviewBox.Top = 0
                Me.PreviewBox.Left = 0
                Me.PreviewBox.Width = Me.ClientRectangle.Width
                Me.PreviewBox.Height = Me.ClientRectangle.Height
                PreviewBox.Visible = True
                Application.DoEvents()
                ' The preview is painted directly on the control's surface rather than assigned as
                ' its Image, so it is never persisted and a repaint can erase it.
                Dim G As Graphics = PreviewBox.CreateGraphics()
                G.Clear(Color.Black)

                Dim M As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(SavedFile)))
                G.DrawImage(M, New Rectangle(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height), New Rectangle(0, 0, M.Width, M.Height), GraphicsUnit.Pixel)

                M.Dispose()
                G.Dispose()


                Dim CancelCount As Integer = 0
                Dim CancelTimeout As Integer = 20
                CancelPreview = False
                ' The preview waits 20 × 100 ms, about two seconds, unless a click on PreviewBox
                ' sets CancelPreview first; DoEvents keeps that click reachable during the wait.
                While Not CancelPreview
                    System.Threading.Thread.Sleep(100)
                    Application.DoEvents()
                    CancelCount += 1
                    If CancelCount = CancelTimeout Then CancelPreview = True
                End While
                PreviewBox.Visible = False
                PreviewBox.Image = Nothing

            Else
                ImageCountLbl.Text = String.Format("Capture Failed! Retry ({0})", CameraRetryCount)
                Application.DoEvents()
                System.Threading.Thread.Sleep(1000)
                GoTo TakeAnotherPhoto
            End If
PhotoDone:
            ImageCountLbl.Text = "Images Collected: " & Me.Images.Count

        Else
            'preview mode
            SaveAnnotation()
            SelectedImageIndex = SelectedImageIndex - 1
            DisplayImageAtSelectedIndex()
        End If
        TakePhotoCmd.Enabled = True
    End Sub

    Dim CancelPreview As Boolean = False

    ''' <summary>
    ''' Toggles the full-size submenu. Take Again is enabled only in preview mode, and Delete and
    ''' Clear also require at least one image.
    ''' </summary>
    Private Sub ReTakeCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReTakeCmd.Click
        SubMenu.Dock = DockStyle.Fill
        SubMenu.BringToFront()

        If SubMenu.Visible = True Then
            SubMenu.Visible = False
            Me.ColourPane.Visible = True
            Me.Footer.Visible = True
            Me.SaveCmd.Visible = True
        Else
            Me.SaveCmd.Visible = False
            SubMenu.Visible = True
            ColourPane.Visible = False
            Me.Footer.Visible = False 'no annotations lo menu
            TakeAgainCmd.Enabled = Not CamMode
            DeleteCmd.Enabled = (Images.Count > 0 And Not CamMode)
            ClearCmd.Enabled = (Images.Count > 0 And Not CamMode)
        End If
    End Sub
    Public Sub Release()
        Cam.StopCamera()
    End Sub
    ''' <summary>
    ''' This finishes the session. After the event it deletes the files unless the handler kept
    ''' them, with per-file errors ignored, stops the camera and disposes the control, so the
    ''' instance cannot be reused.
    ''' </summary>
    Private Sub SaveCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCmd.Click
        SaveAnnotation()

        'raise save
        'delete the deleted files
        Dim FilesToDelete As New List(Of String)
        For Each ImageFile In Me.Images
            ' Sidecars are listed only for photos that still exist.
            If System.IO.File.Exists(ImageFile) Then
                FilesToDelete.Add(ImageFile) 'delete the src files too - incase they are saved
                If System.IO.File.Exists(ImageFile & ".ant") Then FilesToDelete.Add(ImageFile & ".ant")
            End If
        Next

        Dim KeepImages As Boolean = False
        RaiseEvent ImagesReady(Me, KeepImages, FilesToDelete)
        If Not KeepImages Then
            For Each ImageFile In FilesToDelete
                Try
                    System.IO.File.Delete(ImageFile)
                Catch ex As Exception

                End Try
            Next
        End If
        Images.Clear()
        Release()

        PB.Image = Nothing
        PreviewBox.Image = Nothing
        If Not IsNothing(CurrentDisplayedImage) Then
            CurrentDisplayedImage.Dispose()
            CurrentDisplayedImage = Nothing
        End If

        Me.Dispose()
    End Sub

    Private Sub CameraController_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim UseWidth As Integer
        If ReTakeCmd.Visible Then
            ' Three buttons share the width minus 30 pixels when the menu button is shown,
            ' otherwise two do; a 330-pixel width gives 100 each or 150 each, and the division
            ' result is rounded to Integer on assignment.
            UseWidth = ((Me.ClientRectangle.Width - 30) / 3)
        Else
            UseWidth = ((Me.ClientRectangle.Width - 30) / 2)
        End If
        If ReTakeCmd.Visible Then ReTakeCmd.Width = UseWidth
        TakePhotoCmd.Width = UseWidth
        DoneCmd.Width = UseWidth
    End Sub

    ''' <summary>
    ''' LastCord and isFirstPoint link successive mouse moves into one stroke; CurrentPen carries
    ''' the chosen colour and is rebuilt at BrushSize width.
    ''' </summary>
    Dim HasInitializedAnnotations As Boolean = False, LastCord As Point = Nothing, isFirstPoint As Boolean = True, CurrentPen As Pen = New Pen(Color.Black, 4)

    Public Sub InitializeAnnotations(ByVal ClearTmpDirectory As Boolean) 'add the build for annotation stuff

        ' Runs once per instance, so later calls neither add duplicate swatches nor clear the
        ' folder.
        If HasInitializedAnnotations = True Then Exit Sub
        Try
            ' Errors, such as a folder that does not exist yet, are ignored.
            If ClearTmpDirectory Then System.IO.Directory.Delete(TempDirectory, True)
        Catch ex As Exception

        End Try

        BrushSize = 4
        CurrentPen = New Pen(CurrentPen.Color, BrushSize)
        Dim colours As New List(Of Color)
        colours.Add(Color.Teal)
        colours.Add(Color.Pink)
        colours.Add(Color.Orange)
        colours.Add(Color.Yellow)
        colours.Add(Color.Red)
        colours.Add(Color.Green)
        colours.Add(Color.Blue)
        colours.Add(Color.Black)
        ' Each swatch is a square panel as tall as the pane, docked left.
        For Each c In colours
            Dim p As New Panel
            p.BackColor = c
            p.Height = Me.ColourPane.Height
            p.Width = p.Height
            p.Dock = DockStyle.Left
            Me.ColourPane.Controls.Add(p)
        Next
        For Each p As Panel In Me.ColourPane.Controls
            AddHandler p.Click, AddressOf Colour_Click
        Next
        HasInitializedAnnotations = True
    End Sub
    ''' <summary>
    ''' The sender's background colour becomes the ink colour; the old pen is disposed before it is
    ''' replaced.
    ''' </summary>
    Private Sub Colour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim c As Panel = sender
        CurrentPen.Dispose()
        CurrentPen = New Pen(c.BackColor, BrushSize)
    End Sub

    Dim isDwn As Boolean
    Dim BrushSize As Integer = 4, hasAnnotation As Boolean = False
    Private Sub Base_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseDown
        If _CamMode = True Then Exit Sub

        isDwn = True

    End Sub

    Private Sub Base_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Annotation ink on the reviewed photo; SaveAnnotation writes it out once drawn.
        If _CamMode = True OrElse Not isDwn OrElse IsNothing(CurrentDisplayedImage) Then Exit Sub
        ' The first move of a stroke starts from the pointer's own position, so the stroke is not
        ' joined to where the previous stroke ended.
        If isFirstPoint Then LastCord = e.Location
        isFirstPoint = False
        Dim G As Graphics = Graphics.FromImage(CurrentDisplayedImage)
        G.DrawLine(CurrentPen, LastCord, e.Location)
        G.Dispose()
        LastCord = e.Location
        ' This flag is what makes SaveAnnotation write a sidecar; if no move occurred, nothing is
        ' saved.
        hasAnnotation = True
        PB.Invalidate()
    End Sub

    Private Sub Base_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseUp
        If _CamMode = True Then Exit Sub
        isDwn = False
        ' Resetting the flag here starts the next stroke afresh.
        isFirstPoint = True
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Writes the shown composite, the scaled photo plus ink at PB's size, as JPEG to the selected
    ''' photo's sidecar. It then clears hasAnnotation so that unchanged images are not rewritten.
    ''' </summary>
    Private Sub SaveAnnotation()
        If Images.Count = 0 Then Exit Sub
        If SelectedImageIndex = -1 Then hasAnnotation = False
        If Not hasAnnotation Then Exit Sub
        If SelectedImageIndex > Images.Count Then Exit Sub
        If SelectedImageIndex < 0 Then Exit Sub

        Cam.SetStatus("Saving Annotation..")
        Dim FilePath As String = String.Empty
        FilePath = Me.Images(SelectedImageIndex) & ".ant"
        If System.IO.File.Exists(FilePath) Then System.IO.File.Delete(FilePath)
        Using Target As IO.FileStream = IO.File.Create(FilePath)
            CurrentDisplayedImage.Save(Target, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using

        hasAnnotation = False
    End Sub
    ''' <summary>
    ''' Reuses the toggle to close the submenu.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ReTakeCmd_Click(Nothing, Nothing)
    End Sub

    Private Sub ClearCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCmd.Click
        If MsgBox(Me.TopLevelControl, "Confirm clear annotation?", "", {"Yes", "No"}, Nothing) = "Yes" Then
            If SelectedImageIndex > Images.Count Then Exit Sub
            If SelectedImageIndex < 0 Then Exit Sub

            ' Only the sidecar is removed; redisplaying then loads the untouched source photo.
            If System.IO.File.Exists(Me.Images(SelectedImageIndex) & ".ant") Then System.IO.File.Delete(Me.Images(SelectedImageIndex) & ".ant")

            ' Clearing the flag stops the discarded ink from being saved again by a later
            ' navigation.
            hasAnnotation = False
            DisplayImageAtSelectedIndex()
            ReTakeCmd_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Closes the menu and keeps any ink on the current image before restarting the camera; the
    ''' existing images stay in the list.
    ''' </summary>
    Private Sub TakeAgainCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TakeAgainCmd.Click

        ReTakeCmd_Click(Nothing, Nothing)

        SaveAnnotation()

        Init()
        CamMode = True
    End Sub

    Private Sub DeleteCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCmd.Click
        If MsgBox(Me.TopLevelControl, "Confirm delete photo?", "Delete Photo", {"Yes", "No"}, Nothing) = "Yes" Then
            If SelectedImageIndex > Images.Count Then Exit Sub
            If SelectedImageIndex < 0 Then Exit Sub
            If System.IO.File.Exists(Me.Images(SelectedImageIndex)) Then System.IO.File.Delete(Me.Images(SelectedImageIndex))
            If System.IO.File.Exists(Me.Images(SelectedImageIndex) & ".ant") Then System.IO.File.Delete(Me.Images(SelectedImageIndex) & ".ant")
            ' After removal the same index points at the following photo; if the last photo was
            ' removed, the display wraps to the first.
            Images.RemoveAt(SelectedImageIndex)
            hasAnnotation = False
            DisplayImageAtSelectedIndex()
            ReTakeCmd_Click(Nothing, Nothing)
        End If


        If Me.Images.Count = 0 Then
            Me.PB.BackColor = Color.White
            Me.PB.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Ends the post-capture preview wait early.
    ''' </summary>
    Private Sub PreviewBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewBox.Click
        CancelPreview = True
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel dim gray rule along the top edge as a separator.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        e.Graphics.Clear(Panel2.BackColor)
        Using Line As New Pen(Color.DimGray, 2)
            e.Graphics.DrawLine(Line, 0, 0, Me.ClientRectangle.Width, 0)
        End Using
    End Sub


End Class
