' Wraps a System.Drawing.Graphics surface behind an abstract class whose shared factories each
' build the private Construct subclass and set BaseGraphics, so every drawing method works on that
' one wrapped object. DrawString places text inside a rectangle by measuring it and applying a
' TextAlignment case. LoadPng must run for a resource before DrawPng can draw it: it decodes an
' embedded resource into the shared ImageCache, first through the COM imaging factory as an
' IImage, falling back to a GDI Bitmap and setting GDICompatability when that fails. DrawPng reads
' the same flag to decide which type it casts a cache entry to.
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports SmartUI.API
Imports SmartUI.Drawing.IImaging
Imports System
Namespace Drawing


#Region "SharedGraphics"
    ''' <summary>
    ''' State shared by every Graphics instance. ImageCache maps a resource name to either an IImage
    ''' or a Bitmap, depending on GDICompatability at load time.
    ''' </summary>
    Module SharedGraphics
        ''' <summary>
        ''' Keyed by the bare ResourceName passed to LoadPng, without its namespace prefix, so equal
        ''' names from different namespaces share one entry.
        ''' </summary>
        Public ImageCache As New Collections.Specialized.ListDictionary
        ''' <summary>
        ''' Nothing in this class sets it back to False, so after one failed imaging load every
        ''' later load and draw takes the Bitmap path.
        ''' </summary>
        Public GDICompatability As Boolean = False

    End Module
#End Region

#Region "GraphicsClass"
    ''' <summary>
    ''' MustInherit, so callers cannot create it with New and must go through the shared From
    ''' factories.
    ''' </summary>
    MustInherit Class Graphics
        ''' <summary>
        ''' An empty concrete subclass that exists only so the factories can create instances of the
        ''' abstract class.
        ''' </summary>
        Private Class Construct
            Inherits Graphics
        End Class


#Region "Alignment"
        ''' <summary>
        ''' OffsetTopCenter and OffsetCenterLeft are the only cases in which DrawString uses its
        ''' Offset argument.
        ''' </summary>
        Public Enum TextAlignment
            TopLeft = 0
            TopRight = 1
            TopCenter = 2
            OffsetTopCenter = 12
            OffsetCenterLeft = 13
            BottomLeft = 3
            BottomRight = 4
            BottomCenter = 5
            Center = 6
            CenterLeft = 7
        End Enum
#End Region

#Region "Global Variables"
        <DllImport("coredll", EntryPoint:="GetWindowDC", SetLastError:=True)> _
      Private Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' Nothing until a factory sets it; Clear, DrawString and DrawPng all draw through this
        ''' field.
        ''' </summary>
        Private Gfx As System.Drawing.Graphics
        Public Property BaseGraphics() As System.Drawing.Graphics
            Get
                Return Gfx
            End Get
            Set(ByVal Value As System.Drawing.Graphics)
                Gfx = Value
            End Set
        End Property
#End Region

#Region "FromGraphics"

        ''' <summary>
        ''' Dispose on the returned wrapper also disposes the Graphics passed in here, because
        ''' Dispose forwards to BaseGraphics.
        ''' </summary>
        Shared Function FromGraphics(ByVal Gfx As System.Drawing.Graphics) As Graphics
            Dim newgraph As New Construct
            newgraph.BaseGraphics = Gfx
            Return newgraph
        End Function
        Enum WindowHandles
            Desktop = 0
        End Enum
#End Region

#Region "FromImage"
        ''' <summary>
        ''' A Nothing image gives Nothing. Color.Transparent leaves the existing pixels untouched,
        ''' while for example Color.White fills the whole image first. Color equality also compares
        ''' names, so only the named Transparent value skips the clear.
        ''' </summary>
        Overloads Shared Function FromImage(ByRef Image As Image, ByVal Clear As Color) As Graphics
            If IsNothing(Image) Then Return Nothing
            Dim newgraph As New Construct
            newgraph.BaseGraphics = System.Drawing.Graphics.FromImage(Image)
            If Clear = Color.Transparent Then Return newgraph
            newgraph.Clear(Clear)
            Return newgraph
        End Function
#End Region

#Region "FromHdc"
        Shared Function FromHdc(ByRef Hdc As IntPtr) As Graphics
            Dim NewGraphics As New Construct
            NewGraphics.BaseGraphics = System.Drawing.Graphics.FromHdc(Hdc)
            Return NewGraphics
        End Function
#End Region

#Region "FromControl"
        Shared Function FromControl(ByVal Control As Windows.Forms.Control) As Graphics
            Dim newgraph As New Construct
            newgraph.BaseGraphics = Control.CreateGraphics
            Return newgraph
        End Function
#End Region

#Region "FromWindowDC"
        ''' <summary>
        ''' The Window argument is ignored: GetWindowDC always receives 0, which yields a device
        ''' context for the whole screen.
        ''' </summary>
        Public Shared Function FromWindowDC(ByVal Window As WindowHandles) As Graphics
            Dim NewGfx As New Construct
            NewGfx.BaseGraphics = System.Drawing.Graphics.FromHdc(GetWindowDC(0))
            Return NewGfx
        End Function
#End Region

#Region "ClearGraphicsArea"
        Sub Clear(ByVal Color As Color)
            ' Any failure, including Gfx still being Nothing, is ignored without notice.
            On Error Resume Next
            Gfx.Clear(Color)
        End Sub
#End Region

#Region "DrawString"
        ''' <summary>
        ''' X and Y start at the Dest origin and are shifted by the measured text size. For Dest
        ''' (10,20,100,40) and text measuring 30x12, Center gives X=10+50-15=45 and Y=20+20-6=34,
        ''' and TopRight gives X=10+100-30=80. Single results are rounded when stored in the
        ''' Integers, and the text is not clipped to Dest.
        ''' </summary>
        Sub DrawString(ByVal s As String, ByVal Font As Font, ByVal Color As Color, ByVal Dest As Rectangle, Optional ByVal Alignment As TextAlignment = TextAlignment.TopLeft, Optional ByVal Offset As Integer = 0)
            Dim X As Integer = Dest.X
            Dim Y As Integer = Dest.Y
            Dim size As SizeF = Gfx.MeasureString(s, Font)
            Select Case Alignment
                Case TextAlignment.TopLeft
                Case TextAlignment.TopRight
                    X += Dest.Width - size.Width
                Case TextAlignment.TopCenter
                    X = X + (Dest.Width / 2) - ((size.Width) / 2)
                Case TextAlignment.OffsetTopCenter
                    X = X + (Dest.Width / 2) - ((size.Width) / 2)
                    ' Offset moves the centered text down from the top edge of Dest.
                    Y += Offset
                Case TextAlignment.BottomCenter
                    X = X + (Dest.Width / 2) - ((size.Width) / 2)
                    Y += Dest.Height - size.Height
                Case TextAlignment.BottomLeft
                    Y += Dest.Height - size.Height
                Case TextAlignment.BottomRight
                    Y += Dest.Height - size.Height
                    X += Dest.Width - size.Width
                Case TextAlignment.Center
                    X = X + Dest.Width / 2 - (size.Width / 2)
                    Y = Y + Dest.Height / 2 - size.Height / 2
                Case TextAlignment.CenterLeft
                    Y = Y + Dest.Height / 2 - size.Height / 2
                Case TextAlignment.OffsetCenterLeft
                    Y = Y + Dest.Height / 2 - size.Height / 2
                    ' X becomes Offset itself rather than Dest.X plus Offset: with Dest.X 10 and
                    ' Offset 5, the text starts at X=5.
                    X = Offset
            End Select
            ' The brush is created and disposed on each call.
            Using Brush As New SolidBrush(Color)
                Gfx.DrawString(s, Font, Brush, X, Y)
            End Using
        End Sub
#End Region

#Region "LoadPng"
        Shared Sub LoadPng(ByVal ResourceName As String, Optional ByVal NamespaceStr As String = "", Optional ByVal Reload As Boolean = False)
            ' Because Reload is forced to True, an existing cache entry is always removed and the
            ' resource decoded again.
            Reload = True
            If ImageCache.Contains(ResourceName) Then
                If Reload = True Then
                    ImageCache.Remove(ResourceName)
                Else
                    Exit Sub
                End If
            End If
            Dim resx As IO.Stream = GetEmbeddedResource(NamespaceStr & "." & ResourceName)
            ' A missing resource caches nothing, so a later DrawPng finds no entry for this name.
            If IsNothing(resx) Then
            Else
                If GDICompatability Then
                    GoTo GDICompat
                End If
                If PlatformDetector.GetPlatform = PlatformDetector.Platform.WindowsCE Then

                End If
                Try
                    Dim img As IImage = Nothing
                    ' GetImaging creates the COM factory once and reuses it. Its failure, for
                    ' instance the Unix exception, lands in the Catch and switches to the Bitmap
                    ' path.
                    Dim factory As IImagingFactory = CType(ImagingFactory.GetImaging, IImagingFactory)
                    Dim imgBuffer() As Byte
                    ' The buffer is sized to the whole stream so the complete encoded file is
                    ' handed to CreateImageFromBuffer.
                    ReDim imgBuffer(CInt(resx.Length) - 1)
                    resx.Read(imgBuffer, 0, imgBuffer.Length)
                    factory.CreateImageFromBuffer(imgBuffer, imgBuffer.Length, BufferDisposalFlag.BufferDisposalFlagNone, img)
                    ImageCache.Add(ResourceName, img)
                Catch ex As Exception
                    ' This flips the shared flag, so this load and every later LoadPng and DrawPng
                    ' use Bitmap objects.
                    GDICompatability = True
                    GoTo GDICompat
                End Try
                ' Keeps a successful imaging load from also running the Bitmap fallback below the
                ' label.
                Exit Sub
GDICompat:
                ' The imaging attempt may have read the stream to its end.
                resx.Position = 0
                ' The Bitmap decodes from the same stream, and the stream stays open after this.
                Dim ResxImage As New Bitmap(resx)
                ImageCache.Add(ResourceName, ResxImage)
            End If
        End Sub
#End Region

#Region "GetEmbeddedResource"
        Shared Function GetEmbeddedResource(ByVal FullResourceName As String) As System.IO.Stream
            Return System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(FullResourceName)
        End Function
#End Region

#Region "DrawPng"
        ''' <summary>
        ''' The cache is read with the type chosen by GDICompatability. A name never loaded gives
        ''' Nothing from the ListDictionary.
        ''' </summary>
        Sub DrawPng(ByVal ResourceName As String, ByVal Dest As Rectangle)
            On Error GoTo DrawFailed
            If GDICompatability = False Then
                Dim ResourceImage As IImage = ImageCache.Item(ResourceName)
                ' The HDC is taken before the Nothing check, so both the early exit and the normal
                ' path must release it.
                Dim hdc As IntPtr = Gfx.GetHdc

                ' From here errors resume at the next line, so a failing Draw still reaches
                ' ReleaseHdc.
                On Error Resume Next
                If IsNothing(ResourceImage) Then Gfx.ReleaseHdc(hdc) : Exit Sub
                ' Passes right and bottom edges in place of width and height, matching the
                ' left/top/right/bottom rectangle the imaging Draw call takes: Dest (10,20,32,32)
                ' becomes (10,20,42,52).
                ResourceImage.Draw(hdc, New Rectangle(Dest.X, Dest.Y, Dest.X + Dest.Width, Dest.Y + Dest.Height), IntPtr.Zero)
                Gfx.ReleaseHdc(hdc)
            Else
                Dim ResourceImage As Bitmap = ImageCache.Item(ResourceName)
                Dim ImageAttr As New ImageAttributes
                ' The top-left pixel's color becomes transparent everywhere it occurs. If that
                ' corner is magenta, every magenta pixel is skipped.
                ImageAttr.SetColorKey(ResourceImage.GetPixel(0, 0), ResourceImage.GetPixel(0, 0))
                ' The whole bitmap is scaled into Dest.
                Gfx.DrawImage(ResourceImage, New Rectangle(Dest.X, Dest.Y, Dest.Width, Dest.Height), 0, 0, ResourceImage.Width, ResourceImage.Height, GraphicsUnit.Pixel, ImageAttr)
            End If
' An error before the Resume Next switch, such as a missing Bitmap entry, jumps here and the draw
' is skipped without notice.
DrawFailed:
        End Sub
#End Region

#Region "DrawPngEx"
        Sub DrawPng(ByVal ResourceName As String, ByVal Dest As Rectangle, ByVal Caption As String, ByVal CaptionFont As Font, ByVal CaptionColor As Color, ByVal Alignment As TextAlignment, Optional ByVal Offset As Integer = 0)
            ' The caption is aligned within the same Dest rectangle and drawn over the image.
            DrawPng(ResourceName, Dest)
            DrawString(Caption, CaptionFont, CaptionColor, Dest, Alignment, Offset)
        End Sub
#End Region

#Region "DrawImage"
        ''' <summary>
        ''' Draws at the image's native size from the surface origin.
        ''' </summary>
        Public Overloads Sub DrawImage(ByRef image As Image)
            BaseGraphics.DrawImage(image, 0, 0)
        End Sub
        Public Overloads Sub DrawImage(ByRef image As Image, ByVal x As Integer, ByVal y As Integer)
            BaseGraphics.DrawImage(image, x, y)
        End Sub
        Public Overloads Sub DrawImage(ByRef image As Image, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal H As Integer)
            ' Scales the full source image to a w by H rectangle.
            BaseGraphics.DrawImage(image, New Rectangle(x, y, w, H), New Rectangle(0, 0, image.Width, image.Height), GraphicsUnit.Pixel)
        End Sub
#End Region

#Region "Dispose"
        Public Overloads Sub Dispose()
            ' Disposes the wrapped Graphics, including one handed in through FromGraphics.
            BaseGraphics.Dispose()
        End Sub
#End Region

#Region "Properties"
        Shared ReadOnly Property ScreenRect() As Rectangle
            Get
                ' WorkingArea excludes the taskbar, unlike the Bounds that Screen.FullScreen
                ' compares against.
                Return System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
            End Get
        End Property

#End Region

    End Class
#End Region

End Namespace
