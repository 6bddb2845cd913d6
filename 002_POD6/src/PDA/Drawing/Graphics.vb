' Wraps a System.Drawing.Graphics with drawing helpers for a coredll platform. Shared factories
' build the wrapper from a Graphics, an image, a device context, a control or the whole screen,
' and the instance then draws aligned text, images and PNGs. LoadPng fills the shared ImageCache
' by resource name and the instance DrawPNG reads from it. PNGs go through the COM imaging factory
' until GDICompatability is set, and after that through GDI bitmaps with a color key. Dispose
' frees the wrapped Graphics and, for FromWindowDC, the screen device context.
Imports System.Runtime.InteropServices

Namespace PDA.Drawing
    Friend MustInherit Class Graphics
        ''' <summary>
        ''' The only concrete subclass, and it is private, so instances come only from the shared
        ''' factories.
        ''' </summary>
        Private Class Construct
            Inherits Graphics
        End Class
        Private Gfx As System.Drawing.Graphics
        Public Property BaseGraphics() As System.Drawing.Graphics
            Get
                Return Me.Gfx
            End Get
            Set(ByVal value As System.Drawing.Graphics)
                Me.Gfx = value
            End Set
        End Property

        Public Shared Function FromGraphics(ByVal Gfx As System.Drawing.Graphics) As Graphics
            Dim CGfx As New Construct
            CGfx.BaseGraphics = gfx
            Return CGfx
        End Function

        ''' <summary>
        ''' A Nothing image gives Nothing. Transparent means no clear; any other color fills the
        ''' image first.
        ''' </summary>
        Public Shared Function FromImage(ByRef Image As System.Drawing.Image, ByVal Clear As Color) As Graphics
            If IsNothing(Image) Then Return Nothing
            Dim CGfx As New Construct
            CGfx.BaseGraphics = System.Drawing.Graphics.FromImage(Image)
            If Clear <> System.Drawing.Color.Transparent Then CGfx.Clear(Clear)
            Return CGfx
        End Function

        Public Shared Function FromHdc(ByRef Hdc As IntPtr) As Graphics
            Dim CGfx As New Construct
            CGfx.BaseGraphics = System.Drawing.Graphics.FromHdc(Hdc)
            Return CGfx
        End Function

        Public Shared Function FromControl(ByVal Control As System.Windows.Forms.Control) As Graphics
            Dim CGfx As New Construct
            CGfx.BaseGraphics = Control.CreateGraphics
            Return CGfx
        End Function

        Public Enum WindowHandles
            Desktop
        End Enum

        <DllImport("coredll", EntryPoint:="GetWindowDC", SetLastError:=True)> _
        Private Shared Function GetWindowDC( _
                    ByVal hWnd As IntPtr) _
                    As IntPtr
        End Function
        <DllImport("coredll", EntryPoint:="ReleaseDC", SetLastError:=True)> _
        Private Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        End Function
        ''' <summary>
        ''' The screen device context taken by FromWindowDC, given back by Dispose.
        ''' </summary>
        Private WindowDC As IntPtr
        Public Shared Function FromWindowDC(ByVal Window As WindowHandles) As Graphics
            Dim CGfx As New Construct

            ' A zero window handle takes the device context for the whole screen. It is kept in
            ' WindowDC so Dispose can give it back.
            CGfx.WindowDC = GetWindowDC(IntPtr.Zero)
            CGfx.BaseGraphics = System.Drawing.Graphics.FromHdc(CGfx.WindowDC)
            Return CGfx
        End Function

        Public Sub Clear(ByVal Color As Color)
            ' Errors from the wrapped Clear are ignored.
            On Error Resume Next

            Gfx.Clear(Color)
        End Sub

        Public Enum TextAlignment

            TopLeft
            TopRight
            TopCenter
            ''' <summary>
            ''' With these explicit values the members are TopLeft 0, TopRight 1, TopCenter 2,
            ''' BottomLeft to CenterLeft 3 to 7, and the two offset members 12 and 13, so no two
            ''' members share a value.
            ''' </summary>
            OffsetTopCenter = 12
            OffsetCenterLeft = 13
            BottomLeft = 3
            BottomRight
            BottomCenter
            Center
            CenterLeft

        End Enum
        ''' <summary>
        ''' Measures the text once and shifts the top-left point inside Dest. Fractional results are
        ''' rounded when assigned back to the Integer X and Y. For TopCenter with Dest width 100 and
        ''' text 30 wide, X += 50 - 15 = 35.
        ''' </summary>
        Public Sub DrawString(ByVal s As String, ByVal Font As Font, ByVal Color As Color, ByVal Dest As Rectangle, Optional ByVal Alignment As TextAlignment = TextAlignment.TopLeft, Optional ByVal Offset As Integer = 0)
            Dim X = Dest.X
            Dim Y = Dest.Y
            Dim Position As SizeF = Gfx.MeasureString(s, Font)
            Select Case Alignment
                Case TextAlignment.TopLeft : ' Go ahead and leave it
                Case TextAlignment.TopRight : X += Dest.Width - Position.Width

                Case TextAlignment.TopCenter : X += (Dest.Width / 2) - (Position.Width / 2)
                ' Offset moves the centered text down from Dest's top edge.
                Case TextAlignment.OffsetTopCenter : X += (Dest.Width / 2) - (Position.Width / 2) : Y += Offset

                Case TextAlignment.BottomCenter : X += (Dest.Width / 2) - (Position.Width / 2) : Y += Dest.Height - (Position.Height)
                Case TextAlignment.BottomLeft : Y += Dest.Height - (Position.Height)
                Case TextAlignment.BottomRight : Y += Dest.Height - (Position.Height) : X += (Dest.Width) - (Position.Width)


                Case TextAlignment.Center : X += (Dest.Width / 2) - (Position.Width / 2) : Y += (Dest.Height / 2) - (Position.Height / 2)
                Case TextAlignment.CenterLeft : Y += (Dest.Height / 2) - (Position.Height / 2)
                ' Here Offset replaces X outright instead of moving it within Dest.
                Case TextAlignment.OffsetCenterLeft : Y += (Dest.Height / 2) - (Position.Height / 2) : X = Offset
            End Select
            Gfx.DrawString(s, Font, New SolidBrush(Color), X, Y)

        End Sub

        Public Shared Sub LoadPng(ByVal ResourceName As String, Optional ByVal NamespaceStr$ = "", Optional ByVal Reload As Boolean = False)
            ' A cached name returns at once unless Reload asks for it to be replaced.
            If ImageCache.Contains(ResourceName) Then
                If Reload Then
                    ImageCache.Remove(ResourceName)
                Else
                    Exit Sub
                End If
            End If
            Dim Stream As System.IO.Stream = GetEmbeddedResource(NamespaceStr & "." & ResourceName)
            ' A missing resource leaves nothing cached, so DrawPNG for that name draws nothing.
            If IsNothing(Stream) Then
                Exit Sub
            End If

            Try
                Dim dImg As IImage = Nothing
                Dim Imaging As IImagingFactory = IImaging.ImagingFactory.GetImaging

                ' The whole stream is read into one buffer sized by its length.
                ' BufferDisposalFlagNone leaves the buffer with the managed side.
                Dim imgData() As Byte = New Byte(CInt(Stream.Length) - 1) {}


                Stream.Read(imgData, 0, imgData.Length)

                Imaging.CreateImageFromBuffer( _
                    imgData, CUInt(imgData.Length), _
                    BufferDisposalFlag.BufferDisposalFlagNone, dImg)


                ImageCache.Add(ResourceName, dImg)
            Catch ex As Exception
                ' Any failure on the imaging path switches every later DrawPNG to the GDI path,
                ' and this resource is loaded as a Bitmap instead.
                GDICompatability = True
                GoTo GDIMETHOD
            End Try
            Exit Sub
GDIMETHOD:
            ' The imaging attempt may have read the stream to its end.
            Stream.Position = 0
            Dim Bitmap As New Bitmap(Stream)
            ImageCache.Add(ResourceName, Bitmap)

        End Sub
        Public Shared Function GetEmbeddedResource(ByVal FullResourceName As String) As System.IO.Stream

            'HOW TO EMBED .PNG IMAGES OR ANY OTHER FILES:
            '   - Open properties window
            '   - Resources
            '   - "Add existing File"
            '   - Properties > Action: "Embedded Resource"

            Return _
            System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream( _
                    FullResourceName)

        End Function

        ''' <summary>
        ''' On Error GoTo NOPE makes any failure, such as a name LoadPng never cached, end the call
        ''' with nothing drawn.
        ''' </summary>
        Public Sub DrawPNG(ByVal ResourceName As String, ByVal Dest As Rectangle)
            On Error GoTo NOPE
            If Not GDICompatability Then
                Dim ResourceImage As IImage = ImageCache(ResourceName)
                Dim Hdc As IntPtr = Gfx.GetHdc()

                On Error Resume Next
                If IsNothing(ResourceImage) Then Gfx.ReleaseHdc(Hdc) : Exit Sub
                ' The third and fourth values carry the right and bottom edges, not a size, so
                ' Dest (10, 20, 30, 40) goes in as 10, 20, 40, 60.
                ResourceImage.Draw(Hdc, New Rectangle(Dest.X, Dest.Y, Dest.X + Dest.Width, Dest.Y + Dest.Height), IntPtr.Zero)
                Gfx.ReleaseHdc(Hdc)
            Else
                Dim ResourceImage As Bitmap = ImageCache(ResourceName)
                Dim img As New System.Drawing.Imaging.ImageAttributes
                ' The top-left pixel's color is keyed out, so every pixel of that color is drawn
                ' as transparent.
                img.SetColorKey(ResourceImage.GetPixel(0, 0), ResourceImage.GetPixel(0, 0))
                Gfx.DrawImage(ResourceImage, New Rectangle(Dest.X, Dest.Y, Dest.Width, Dest.Height), 0, 0, ResourceImage.Width, ResourceImage.Height, GraphicsUnit.Pixel, img)
            End If

NOPE:
        End Sub
        ''' <summary>
        ''' Draws the image, then the caption in the same rectangle, so Alignment places the text
        ''' over the picture.
        ''' </summary>
        Public Sub DrawPNG(ByVal ResourceName As String, ByVal Dest As Rectangle, ByVal Caption As String, ByVal CaptionFont As Font, ByVal CaptionColor As Color, ByVal Alignment As TextAlignment, Optional ByVal Offset As Integer = 0)
            DrawPNG(ResourceName, Dest)
            DrawString(Caption, CaptionFont, CaptionColor, Dest, Alignment, Offset)
        End Sub
        Public Sub DrawImage(ByVal filename As String, ByVal Dest As Rectangle)
            ' The file is loaded for this one draw and disposed straight after.
            Dim img As Bitmap = New Bitmap(filename)
            Me.DrawImage(img, Dest.X, Dest.Y, Dest.Width, Dest.Height)
            img.Dispose()
        End Sub
        Public Sub DrawImage(ByRef image As Image)
            Me.BaseGraphics.DrawImage(image, 0, 0)
        End Sub
        Public Sub DrawImage(ByRef image As Image, ByVal x As Integer, ByVal y As Integer)
            Me.BaseGraphics.DrawImage(image, x, y)
        End Sub
        Public Sub DrawImage(ByRef image As Image, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal H As Integer)
            Me.BaseGraphics.DrawImage(image, New Rectangle(x, y, w, H), New Rectangle(0, 0, image.Width, image.Height), GraphicsUnit.Pixel)
        End Sub
        ''' <summary>
        ''' The wrapped Graphics is disposed before the device context it was made from is released.
        ''' Only FromWindowDC sets WindowDC.
        ''' </summary>
        Public Sub Dispose()
            Me.BaseGraphics.Dispose()
            If WindowDC <> IntPtr.Zero Then ReleaseDC(IntPtr.Zero, WindowDC)
        End Sub

        Public Shared ReadOnly Property ScreenRect() As Rectangle
            Get
                ' The working area leaves out taskbars, unlike the screen bounds.
                Return Screen.PrimaryScreen.WorkingArea
            End Get
        End Property


        ''' <summary>
        ''' Loads the file again on every call, with no cache. Any failure, such as a missing file,
        ''' is swallowed and nothing is drawn. The rectangle uses the same right-and-bottom
        ''' convention as the instance DrawPNG.
        ''' </summary>
        Public Shared Sub DrawPNG(ByVal FileName As String, ByVal Hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer, ByVal ClearColor As Color)
            Try

                Dim FileImage As IImage = Nothing
                IImaging.ImagingFactory.GetImaging.CreateImageFromFile(FileName, FileImage)

                FileImage.Draw(Hdc, New Rectangle(X, Y, X + W, Y + H), IntPtr.Zero)
            Catch ex As Exception
                ' Nothing

            End Try
        End Sub

        ''' <summary>
        ''' Paints a PNG file directly onto a bitmap, as MenuView does for the icon glow.
        ''' Transparent leaves the bitmap's own pixels under the image.
        ''' </summary>
        Public Shared Sub DrawPNG(ByVal FileName As String, ByRef Dest As Bitmap, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer, ByVal ClearColor As Color)
            Dim Gfx As PDA.Drawing.Graphics = Nothing
            Dim Hdc As IntPtr
            Try
                Gfx = FromImage(Dest, ClearColor)
                Dim FileImage As IImage = Nothing
                If Not ClearColor = Color.Transparent Then Gfx.Clear(ClearColor)
                ' The image is made before the device context is taken, so a failure leaves the
                ' Graphics free to be disposed.
                IImaging.ImagingFactory.GetImaging.CreateImageFromFile(FileName, FileImage)

                Hdc = Gfx.BaseGraphics.GetHdc

                FileImage.Draw(Hdc, New Rectangle(X, Y, X + W, Y + H), IntPtr.Zero)
                Gfx.BaseGraphics.ReleaseHdc(Hdc)
                Gfx.Dispose()

            Catch ex As Exception
                ' Nothing is drawn; the device context and the Graphics are still let go.
                If Hdc <> IntPtr.Zero Then Gfx.BaseGraphics.ReleaseHdc(Hdc)
                If Not IsNothing(Gfx) Then Gfx.Dispose()
            End Try
        End Sub
    End Class
End Namespace
