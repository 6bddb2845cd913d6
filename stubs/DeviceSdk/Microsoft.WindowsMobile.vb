' Stand-ins for Windows Mobile's Microsoft.WindowsMobile.Configuration (device provisioning) and
' Microsoft.WindowsMobile.Forms (the camera capture dialog). Nothing here provisions a device; the
' capture dialog has no camera and saves a blank JPEG as its photo.
Imports System.Xml

Namespace Microsoft.WindowsMobile.Configuration
    Public Class ConfigurationManager
        Public Shared Function ProcessConfiguration(ByVal ConfigDoc As XmlDocument, ByVal Metadata As Boolean) As XmlDocument
            Return ConfigDoc
        End Function
    End Class
End Namespace

Namespace Microsoft.WindowsMobile.Forms
    Public Enum CameraCaptureMode
        Still = 0
    End Enum

    Public Class CameraCaptureDialog
        Implements IDisposable

        Public Mode As CameraCaptureMode
        Public Owner As Control
        Public InitialDirectory As String = String.Empty
        Public Title As String
        Public FileName As String = String.Empty

        Public Function ShowDialog() As DialogResult
            FileName = IO.Path.Combine(InitialDirectory, DateTime.Now.Ticks & ".jpg")
            Call New Global.NativeCameraDll.Camera.Camera().stillImage(FileName)
            Return DialogResult.OK
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
