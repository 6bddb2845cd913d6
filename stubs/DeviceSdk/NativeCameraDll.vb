' Stand-in for the device's native camera library (NativeCameraDll). There is no camera here:
' the preview stays blank and a still capture writes a blank JPEG to the path it is given.
Imports System.Drawing.Imaging

Namespace NativeCameraDll.Camera
    Public Enum CaptureType
        Still = 2
    End Enum

    Public Class Camera
        Public CapType As CaptureType

        Public Function getMediaTypes() As List(Of String)
            Return New List(Of String)(New String() {"640x480"})
        End Function

        Public Sub setMediaType(ByVal Index As Integer)
        End Sub

        Public Sub autoFocusOn()
        End Sub

        Public Sub flashOn()
        End Sub

        Public Sub flashOff()
        End Sub

        Public Sub init()
        End Sub

        Public Function run(ByVal Owner As IntPtr) As Boolean
            Return True
        End Function

        Public Sub [stop]()
        End Sub

        Public Sub release()
        End Sub

        Public Function stillImage(ByVal FileName As String) As Boolean
            Using Photo As New Bitmap(640, 480), Target As IO.FileStream = IO.File.Create(FileName)
                Graphics.FromImage(Photo).Clear(Color.White)
                Photo.Save(Target, ImageFormat.Jpeg)
            End Using
            Return True
        End Function
    End Class
End Namespace
