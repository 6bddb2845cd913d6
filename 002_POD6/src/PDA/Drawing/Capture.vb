' Copies screen pixels into new bitmaps with the coredll BitBlt call. CaptureScreen reads the
' whole primary screen through the desktop window device context from PDA.Drawing.Graphics.
' CaptureCtl reads a control's client area through the control's own Graphics. Each method takes a
' source and a destination device context, copies with SRCCOPY, then releases both contexts before
' disposing either Graphics. The caller owns the returned bitmap.
Imports System.Runtime.InteropServices
Imports POD6.PDA.Drawing

Namespace PDA.Drawing
    Public Class Capture
        Const SRCCOPY = &HCC0020 ' (DWORD) dest = source



        ' ** Internals
        <DllImport("coredll.dll", EntryPoint:="BitBlt", SetLastError:=True)> _
        Private Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
        End Function


        Public Shared Function CaptureScreen() As Bitmap
            Dim ShotGraphics As System.Drawing.Graphics
            Dim DestHdc As IntPtr

            Dim Screen = PDA.Drawing.Graphics.FromWindowDC(PDA.Drawing.Graphics.WindowHandles.Desktop)

            Dim WindowDc As IntPtr = Screen.BaseGraphics.GetHdc
            Dim Sz As Size = New Size(Windows.Forms.Screen.PrimaryScreen.Bounds.Width, Windows.Forms.Screen.PrimaryScreen.Bounds.Height)


            Dim ScreenShot As New Bitmap(Sz.Width, Sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
            ShotGraphics = System.Drawing.Graphics.FromImage(ScreenShot)
            ' While this device context is held, the bitmap's Graphics is locked for GDI use. It
            ' must be released before that Graphics is disposed.
            DestHdc = ShotGraphics.GetHdc

            BitBlt(DestHdc, 0, 0, Sz.Width, Sz.Height, WindowDc, 0, 0, SRCCOPY)

            ShotGraphics.ReleaseHdc(DestHdc)
            ' Both device contexts are released, and both Graphics disposed, before the bitmap is
            ' handed out.
            Screen.BaseGraphics.ReleaseHdc(WindowDc)
            ShotGraphics.Dispose()
            ' Disposing the wrapper also returns the desktop device context that FromWindowDC
            ' took.
            Screen.Dispose()

            Return ScreenShot

        End Function

        ' NOTE: Version_6 Toggle Highlight
        Public Shared Function CaptureCtl(ByVal Ctl As Windows.Forms.Control) As Bitmap

            Dim Screen = Ctl.CreateGraphics

            Dim WindowDc As IntPtr = Screen.GetHdc
            ' The size comes from the client rectangle, so the control's border is not part of the
            ' capture.
            Dim Sz As Size = New Size(Ctl.ClientRectangle.Width, Ctl.ClientRectangle.Height)
            Dim ScreenShot As New Bitmap(Sz.Width, Sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
            Dim ShotGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ScreenShot)
            Dim DestHdc As IntPtr = ShotGraphics.GetHdc

            BitBlt(DestHdc, 0, 0, Sz.Width, Sz.Height, WindowDc, 0, 0, SRCCOPY)

            ' Release order matches CaptureScreen: both device contexts go back before either
            ' Graphics is disposed.
            ShotGraphics.ReleaseHdc(DestHdc)
            Screen.ReleaseHdc(WindowDc)
            ShotGraphics.Dispose()
            Screen.Dispose()

            Return ScreenShot

        End Function

        ' NOTE: Version_6 Toggle Highlight END
    End Class
End Namespace
