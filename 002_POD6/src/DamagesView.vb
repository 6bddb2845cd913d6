' Records damage against a scanned barcode: the user scans, then presses Done or Enter, and photos
' are taken either through the Windows Mobile camera dialog or through an embedded
' CameraController whose ImagesReady event returns the files. Both paths pass the file paths to
' SaveTransaction. SaveTransaction moves the files into the attachments folder, appends one entry
' to Damages.xml and asks whether to record more. ScanTx text decides whether Done is enabled, and
' the form disposes itself once capture ends, whether or not anything was saved.
Imports POD6.Core.Elements
Imports System.IO
Imports System.Drawing.Imaging

Public Class DamagesView

    Private WithEvents Cam As CameraController

    ''' <summary>
    ''' Chooses the capture path from configuration. The dialog path blocks and saves inline, while
    ''' the controller path returns at once and carries on in Cam_ImagesReady.
    ''' </summary>
    Private Sub ShowCamera()

        If Globals.Config.UseWindowsCam Then

            Application.DoEvents()
            Me.Show()
            Dim img As String = GetCameraSnap
            ' An empty path means the dialog was cancelled or failed, so nothing is saved.
            If Len(img) > 0 Then
                Dim ary As New List(Of String)
                ary.Add(img)
                SaveTransaction(ary.ToArray)
                Me.Dispose()
            Else
                Me.Dispose()
            End If


        Else

            ' The controller is added to the main form's base panel, not to this form, and is
            ' brought to the front before Init starts capture.
            Cam = New CameraController
            Cam.Dock = DockStyle.Fill
            MainFrm.Base.Controls.Add(Cam)
            Cam.BringToFront()
            Me.Show()
            Application.DoEvents()
            Cam.Init()

        End If

    End Sub

    ''' <summary>
    ''' Returns the captured file path, or an empty string when the dialog throws or gives no file.
    ''' Errors here are swallowed.
    ''' </summary>
    Private Function GetCameraSnap() As String
        Dim fp As String = String.Empty
        Dim camDlg As New Microsoft.WindowsMobile.Forms.CameraCaptureDialog
        camDlg.Mode = Microsoft.WindowsMobile.Forms.CameraCaptureMode.Still
        camDlg.Owner = Me
        camDlg.InitialDirectory = Paths.Attachments
        camDlg.Title = "Record Damage"
        Try
            camDlg.ShowDialog()
            fp = camDlg.FileName
            camDlg.Dispose()
        Catch ex As Exception

        End Try

        'if something was attached, then resize and save as jpg
        If Len(fp) > 0 Then
            Try
                ' The photo is stretched onto a fixed 400 by 400 canvas whatever its aspect ratio,
                ' so a 640 by 480 shot is squeezed horizontally. It is then written back as JPEG
                ' over the original file under the same name.
                Dim bmp As New Bitmap(fp)
                Dim small As New Bitmap(400, 400)
                Dim g As Graphics = Graphics.FromImage(small)
                g.Clear(Color.White)
                g.DrawImage(bmp, New Rectangle(0, 0, 400, 400), New Rectangle(0, 0, bmp.Width, bmp.Height), GraphicsUnit.Pixel)
                g.Dispose()
                bmp.Dispose()
                small.Save(fp, Imaging.ImageFormat.Jpeg)
                small.Dispose()
            Catch ex As Exception

            End Try

        End If

        Return fp

    End Function

    Public Sub Init()
        Me.Show()
        Application.DoEvents()
        ScanTx.Focus()
    End Sub

#Region "Events"

    Private Sub DoneCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        ' One camera per record: Done stays off while it runs.
        DoneCmd.Enabled = False
        ShowCamera()
    End Sub

    Private Sub CancelCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Zero paths aborts with a message; otherwise the list is saved. Either way the form closes,
    ''' and KeepImages is left untouched.
    ''' </summary>
    Private Sub Cam_ImagesReady(ByVal Sender As CameraController, ByRef KeepImages As Boolean, ByVal ImageFilePaths As System.Collections.Generic.List(Of String)) Handles Cam.ImagesReady
        If ImageFilePaths.Count = 0 Then
            MsgBox(Me.TopLevelControl, "No damage photos were captured for the damage record.", "Record Damage Aborted", Nothing, Nothing)
            Me.Dispose()
        Else
            SaveTransaction(ImageFilePaths.ToArray)
            Me.Dispose()
        End If
    End Sub

    Private Sub ScanTx_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ScanTx.KeyPress
        ' Enter does what Done does, and only while Done is enabled: with a barcode, and not
        ' while the camera runs.
        If e.KeyChar = Chr(Keys.Enter) AndAlso DoneCmd.Enabled Then DoneCmd_Click(Nothing, Nothing)
    End Sub

    Private Sub ScanTx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanTx.TextChanged
        If Len(ScanTx.Text) > 0 Then
            DoneCmd.Enabled = True
        Else
            DoneCmd.Enabled = False
        End If
    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' Loads the existing transactions first so the new entry is appended rather than replacing the
    ''' file. Returns True only when the save succeeds.
    ''' </summary>
    Private Function SaveTransaction(ByVal MyImages As String()) As Boolean

        Dim t As New Core.Elements.Damages
        Dim det As Core.Elements.Damages.DamagePhoto

        If IO.File.Exists(Paths.Transactions & "Damages.xml") Then
            Try
                t = t.Load(Paths.Transactions & "Damages.xml")
            Catch ex As Exception
                ' Nothing is saved over a file that could not be read.
                MsgBox(Me.TopLevelControl, ex.Message, "Exception", Nothing, Nothing)
                Return False
            End Try
        End If

        det.Barcode = ScanTx.Text
        If IsNothing(det.ImagesPath) Then det.ImagesPath = New ArrayList

        Dim PhotoCount As Integer = 0
        For Each img In MyImages
            'move images to attachments folder
            'rebase image path to just filename in attachments path
            If Len(img) > 0 Then
                If System.IO.File.Exists(img) Then
                    Try

                        ' Files with a .ant extension are moved as thumbnails and are not counted
                        ' in PhotoCount. If that move fails, the outer catch skips the file
                        ' entirely.
                        If LCase(Path.GetExtension(img)) = ".ant" Then
                            'remap file extension of thumb from .ant to .ant.jpg
                            Dim newfn As String = Paths.Attachments & Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(img)) & ".ant.jpg"
                            File.Move(img, newfn)
                            det.ImagesPath.Add(Path.GetFileName(newfn))

                        Else

                            ' A failed move is ignored, and the file name is still recorded and
                            ' counted.
                            Try
                                File.Move(img, Paths.Attachments & Path.GetFileName(img))
                            Catch ex As Exception

                            End Try

                            det.ImagesPath.Add(Path.GetFileName(img))

                            PhotoCount += 1
                        End If

                    Catch ex As Exception

                    End Try
                End If
            End If
        Next


        ' The entry is added even when no image was kept.
        t.Items.Add(det)

        Try

            t.Save(Paths.Transactions & "Damages.xml")
            Dim s As String = MsgBox(Me.TopLevelControl, "Transaction Saved" & vbCrLf & vbCrLf & ScanTx.Text & vbCrLf & vbCrLf & PhotoCount & " Photos Attached", "Damage Recorded", New String() {"Record More", "Finish"}, My.Resources.OmniDesigner_Damage)
            If s = "Record More" Then
                ' The next record is started by the main form; this form is still disposed by the
                ' caller of SaveTransaction.
                MainFrm.StartDamage()
            Else
                If s = "Finished" Then
                    'constructed to fall through
                End If
            End If

            Return True

        Catch ex As Exception
            MsgBox(Me.TopLevelControl, ex.Message, "Exception", Nothing, Nothing)
        End Try

        Return False

    End Function

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
