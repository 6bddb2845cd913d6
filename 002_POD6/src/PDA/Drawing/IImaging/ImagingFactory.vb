' Creates the COM imaging factory once, on the first GetImaging call, and hands that same instance
' to every later caller, so LoadPng and the DrawPNG overloads share it. The private constructor
' leaves only the shared method as a way in.
Namespace PDA.Drawing.IImaging
    Friend NotInheritable Class ImagingFactory
        Private Sub New()
            MyBase.New()
        End Sub

        Private Shared factory As IImagingFactory

        Public Shared Function GetImaging() As IImagingFactory
            If (factory Is Nothing) Then
                ' Mono has no COM: creating the class there aborts the runtime instead of throwing.
                If Environment.OSVersion.Platform = PlatformID.Unix Then Throw New PlatformNotSupportedException("COM imaging")
                Dim imgFactoryCLSID As New Guid("327ABDA8-072B-11D3-9D7B-0000F81EF32E")
                Dim Imaging As Type = Type.GetTypeFromCLSID(imgFactoryCLSID)
                factory = CType(Activator.CreateInstance(Imaging), IImagingFactory)
            End If
            Return factory
        End Function
    End Class
End Namespace
