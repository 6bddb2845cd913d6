Namespace Drawing.IImaging
    ''' <summary>
    ''' Lazily creates one shared factory from a fixed COM class ID. Later calls return that same
    ''' instance.
    ''' </summary>
    NotInheritable Class ImagingFactory

        Private Shared factory As IImagingFactory

        Private Sub New()
        End Sub

        Public Shared Function GetImaging() As Object
            If factory Is Nothing Then
                ' Mono has no COM: creating the class there aborts the runtime instead of throwing.
                If Environment.OSVersion.Platform = PlatformID.Unix Then Throw New PlatformNotSupportedException("COM imaging")
                Dim ClassId As New Guid("327ABDA8-072B-11D3-9D7B-0000F81EF32E")
                factory = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(ClassId)), IImagingFactory)
            End If
            Return factory
        End Function

    End Class
End Namespace
