Imports System.Runtime.InteropServices

Namespace Drawing.IImaging
    ''' <summary>
    ''' Windows CE imaging COM interfaces. Methods sit in their vtable order, so the slots before a
    ''' called method are declared too.
    ''' </summary>
    <ComImport(), Guid("327ABDA7-072B-11D3-9D7B-0000F81EF32E"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IImagingFactory
        Sub CreateImageFromStream(ByVal stream As IntPtr, ByRef image As IImage)
        Sub CreateImageFromFile(<MarshalAs(UnmanagedType.LPWStr)> ByVal filename As String, ByRef image As IImage)
        Sub CreateImageFromBuffer(<MarshalAs(UnmanagedType.LPArray)> ByVal buffer As Byte(), ByVal size As UInteger, ByVal disposalFlag As BufferDisposalFlag, ByRef image As IImage)
    End Interface

    ''' <summary>
    ''' Draw takes the destination as a RECT, so the Rectangle passed carries right and bottom in
    ''' its Width and Height.
    ''' </summary>
    <ComImport(), Guid("327ABDA9-072B-11D3-9D7B-0000F81EF32E"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IImage
        Sub GetPhysicalDimension(ByRef size As Size)
        Sub GetImageInfo(ByVal info As IntPtr)
        Sub SetImageFlags(ByVal flags As UInteger)
        Sub Draw(ByVal hdc As IntPtr, ByRef dstRect As Rectangle, ByVal srcRect As IntPtr)
    End Interface

    Public Enum BufferDisposalFlag
        BufferDisposalFlagNone = 0
        BufferDisposalFlagGlobalFree = 1
        BufferDisposalFlagCoTaskMemFree = 2
        BufferDisposalFlagUnmapView = 3
    End Enum
End Namespace
