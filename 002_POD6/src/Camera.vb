' Wraps a native camera that shows a live preview in a PictureBox and saves still images to files.
' StartCamera records the PictureBox, shuts down any running camera, then sets up and runs a new
' one. StopCamera releases it and drops any cached still. TakePicture2 captures a still, waits for
' the file, stops the camera and shows a scaled copy in the PictureBox through BitCache, which
' StopCamera later disposes. SetStatus paints messages onto the same PictureBox. The Flash state
' lives in a field, so it applies at start and can also be changed while the camera runs.
Imports NativeCameraDll.Camera
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices


Public Class Camera
    Private NativeCam As NativeCameraDll.Camera.Camera
    Private Owner As PictureBox
    Private BitCache As Bitmap
    Private CamFont = New Font("tahoma", 11, FontStyle.Bold)

    ''' <summary>
    ''' Draws the text centred on white straight onto the control surface rather than into its
    ''' Image, so the next repaint overwrites it. The calls to DoEvents and the 200 ms pause give
    ''' the message time to appear. Does nothing until StartCamera has set Owner.
    ''' </summary>
    Sub SetStatus(ByVal Tx As String)
        If IsNothing(Owner) Then Exit Sub
        Application.DoEvents()
        Dim gr As Graphics = Owner.CreateGraphics()
        gr.Clear(Color.White)
        Dim M As SizeF = gr.MeasureString(Tx, CamFont)
        gr.DrawString(Tx, CamFont, New SolidBrush(Color.Black), Owner.ClientRectangle.Width / 2 - M.Width / 2, Owner.ClientRectangle.Height / 2 - M.Height / 2)
        Application.DoEvents()
        Threading.Thread.Sleep(200)
    End Sub


    ''' <summary>
    ''' Errors during setup, including run returning False, are caught and only shown through
    ''' SetStatus. Callers get no exception, and NativeCam stays assigned even when the camera
    ''' fails.
    ''' </summary>
    Sub StartCamera(ByVal Owner As PictureBox)
        Me.Owner = Owner

        If Not IsNothing(NativeCam) Then
            StopCamera()
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
        End If
        SetStatus("Starting Camera..")
        Try
            NativeCam = New NativeCameraDll.Camera.Camera
            NativeCam.CapType = CType(2, CaptureType)
            ' Uses media type index 1 when at least two are offered and index 0 when only one is
            ' offered. With an empty list the default is left unchanged.
            If NativeCam.getMediaTypes.Count > 1 Then
                NativeCam.setMediaType(1)
            ElseIf NativeCam.getMediaTypes.Count > 0 Then
                NativeCam.setMediaType(0)
            End If
            NativeCam.autoFocusOn()
            If Flash = True Then
                NativeCam.flashOn()
            Else
                NativeCam.flashOff()
            End If

            NativeCam.init()

            If NativeCam.run(Owner.Handle) = False Then Throw New Exception("Camera Not Available")
        Catch ex As Exception
            SetStatus("Camera Failed, Hardware Error")
        End Try
    End Sub


    ''' <summary>
    ''' Opens HKLM\Software\ExPD_NativeCamera, creating it if it is absent. Returns DefaultValue
    ''' when the value is missing or any registry error occurs, for example when there is no write
    ''' access for CreateSubKey.
    ''' </summary>
    Function ReadReg(ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
        Dim ret As String

        Try
            ret = Registry.LocalMachine.CreateSubKey("Software").CreateSubKey("ExPD_NativeCamera").GetValue(Key, DefaultValue)

        Catch
            ret = DefaultValue
        End Try
        ReadReg = ret
    End Function

    Overloads Shared Sub WriteReg(ByVal Key As String, ByVal Value As String)
        Try
            Registry.LocalMachine.CreateSubKey("Software").CreateSubKey("ExPD_NativeCamera").SetValue(Key, Value)
        Catch

        End Try
    End Sub

    Private FlashOn As Boolean
    Property Flash() As Boolean
        Get
            Return FlashOn
        End Get
        Set(ByVal value As Boolean)
            ' The value is always stored, but it reaches the device only once a camera and owner
            ' exist; otherwise it takes effect at the next StartCamera.
            FlashOn = value
            If IsNothing(NativeCam) Then Exit Property
            If IsNothing(Owner) Then Exit Property
            Try
                If Flash = True Then
                    NativeCam.flashOn()
                Else
                    NativeCam.flashOff()
                End If
            Catch
            End Try
        End Set
    End Property

    Sub StopCamera()
        ' Image is cleared before the bitmap is disposed, so the PictureBox never holds a disposed
        ' image.
        If Not IsNothing(BitCache) Then
            Try
                Owner.Image = Nothing
            Catch
            End Try
            Try
                BitCache.Dispose()
            Catch
            End Try
            BitCache = Nothing
        End If
        If Not IsNothing(NativeCam) Then
            ' Each native call is guarded on its own, so a failing stop does not skip release.
            Try : NativeCam.stop() : Catch : End Try
            Try : NativeCam.release() : Catch : End Try
            SetStatus(String.Empty)
            NativeCam = Nothing
        End If
    End Sub

    ''' <summary>
    ''' After the shot it waits two seconds and restarts the preview on media type 0, whether or not
    ''' the capture worked. It returns the path only when stillImage succeeded and the file exists.
    ''' </summary>
    Function TakePicture(ByVal SaveAs As String) As String
        If IsNothing(Owner) Then Return String.Empty
        If File.Exists(SaveAs) Then File.Delete(SaveAs)
        If NativeCam.stillImage(SaveAs) = False Then SaveAs = String.Empty
        Application.DoEvents()
        Threading.Thread.Sleep(2000)
        NativeCam.stop()
        NativeCam.setMediaType(0)
        NativeCam.init()
        NativeCam.run(Owner.Handle)
        If Len(SaveAs) = 0 Then Return String.Empty
        If File.Exists(SaveAs) Then Return SaveAs Else Return String.Empty
    End Function

    Function TakePicture2(ByVal SaveAs As String) As String
        If IsNothing(Owner) Then Return String.Empty
        If File.Exists(SaveAs) Then File.Delete(SaveAs)

        If IsNothing(NativeCam) Then StartCamera(Owner)

        ' stillImage gets three attempts 300 ms apart: Count goes 2, then 1, then 0, and the third
        ' failure jumps to Done with an empty path.
        Dim Count As Integer = 2
        Do While NativeCam.stillImage(SaveAs) = False
            If Count = 0 Then
                SaveAs = String.Empty
                GoTo Done
            End If
            Count -= 1
            Threading.Thread.Sleep(300)
        Loop
        ' Polls every 100 ms for up to five seconds, because the file may appear after stillImage
        ' returns.
        Dim T As Long = Date.Now.AddSeconds(5).Ticks
        Do While Not File.Exists(SaveAs)
            Threading.Thread.Sleep(100)
            If T <= Date.Now.Ticks Then Exit Do
        Loop
        If Not File.Exists(SaveAs) Then SaveAs = String.Empty
Done:
        ' The camera is stopped after every attempt, so the preview does not resume; the
        ' PictureBox shows the still or the failure message instead.
        StopCamera()
        If Len(SaveAs) > 0 Then

            ' The file is stretched to the client size into BitCache and then disposed at once,
            ' releasing the file. BitCache stays in use as Owner.Image until StopCamera disposes
            ' it.
            Dim L As New Bitmap(SaveAs)
            BitCache = New Bitmap(Owner.ClientRectangle.Width, Owner.ClientRectangle.Height)
            Dim blt As Graphics = Graphics.FromImage(BitCache)
            blt.DrawImage(L, New Rectangle(0, 0, BitCache.Width, BitCache.Height), New Rectangle(0, 0, L.Width, L.Height), GraphicsUnit.Pixel)
            L.Dispose()
            L = Nothing

            Owner.Image = BitCache
        End If
        If Len(SaveAs) = 0 Then SetStatus("Camera Not Responding.")
        Return SaveAs
    End Function


End Class
