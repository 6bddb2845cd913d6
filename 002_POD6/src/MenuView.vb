''' <summary>
''' Shows a scrollable grid of icons with centered labels and reports which one the user taps. Items
''' go into the MenuCollection. DrawMenu then lays them out in CellCount columns on one off-screen
''' bitmap, records each item's hit region and hands the bitmap to the slider control. When the
''' slider reports a click inside a region, that icon is repainted with a glow overlay and the
''' bitmap is pushed again. MenuItemSelected is raised later through setTimeout with a delay of 100.
''' Padding is set once in the constructor and used by both the height calculation and the drawing
''' loop, which must step rows the same way.
''' </summary>
Public Class MenuView
    ''' <summary>
    ''' A value type, so reading an item from MenuItems yields a copy and DrawMenu has to write each
    ''' changed item back by index. HitRegion, Dest and WHBound stay empty until DrawMenu has run.
    ''' </summary>
    Structure MenuItem
        Dim Text As String
        Dim Img As Image
        Dim HitRegion As Region
        Dim Dest As Rectangle
        Dim WHBound As Integer
        Dim FileName As String
    End Structure

    ''' <summary>
    ''' Holds the items in drawing order and owns their images. Sender is the view that is redrawn
    ''' and scrolled back when the list is cleared.
    ''' </summary>
    Public Class MenuCollection
        Private Sender As MenuView

        Public MenuItems As New Generic.List(Of MenuItem)
        Public Sub New(ByVal SetSender As MenuView)
            Sender = SetSender
        End Sub
        ''' <summary>
        ''' Disposes every item's image before emptying the list, so an image passed to Add must not
        ''' be used elsewhere afterwards. It then redraws and resets the slider's CurrentY to 0.
        ''' </summary>
        Public Sub Clear()
            For I As Integer = 0 To Me.MenuItems.Count - 1
                If Not IsNothing(MenuItems(I).Img) Then MenuItems(I).Img.Dispose()
            Next
            MenuItems.Clear()
            sender.DrawMenu()
            sender.Slider.CurrentY = 0
        End Sub

        ''' <summary>
        ''' Only stores the item; nothing is drawn until DrawMenu runs. The image is required, since
        ''' DrawMenu reads its width and height.
        ''' </summary>
        Public Sub Add(ByVal Text As String, ByVal Img As Image)
            Dim NewItem As MenuItem
            NewItem = New MenuItem
            NewItem.Text = Text
            NewItem.Img = Img
            Me.MenuItems.Add(NewItem)
        End Sub


    End Class

    Dim _Items As New MenuCollection(Me)

    Property Items() As MenuCollection
        Get
            Return Me._Items
        End Get
        Set(ByVal value As MenuCollection)
            Me._Items = value
        End Set
    End Property

    Dim Thread As New Core.Threading.Thread

    ''' <summary>
    ''' Releases the canvas, the items with their images, and the slider, then disposes the view,
    ''' which also runs MenuView_Disposed.
    ''' </summary>
    Public Sub DisposeMenu()
        If Not IsNothing(CanvasImg) Then CanvasImg.Dispose()
        Me.Items.Clear()
        Me.Slider.Dispose()
        Me.Dispose()
    End Sub


    Public Event MenuItemSelected(ByVal Sender As MenuView, ByVal Item As MenuItem)

    Public Padding As Integer
    Dim CanvasImg As Bitmap

    ''' <summary>
    ''' Runs for both DisposeMenu and a plain Dispose. The IsDisposed check stops the slider being
    ''' disposed a second time when DisposeMenu already did it.
    ''' </summary>
    Private Sub MenuView_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not IsNothing(Me.CanvasImg) Then CanvasImg.Dispose()
        If Not Me.Slider.IsDisposed Then Me.Slider.Dispose()

    End Sub


    ''' <summary>
    ''' The key is built as width &amp; "x" &amp; height, so only an exact working-area size gets
    ''' one of the smaller paddings.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        ' Set Base
        'Version_6
        Select Case System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width & "x" & System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            Case "240x294"
                Me.Padding = 40
            Case "240x382"
                Me.Padding = 40
            Case "240x302"
                Me.Padding = 35
            Case Else
                Me.Padding = 70
        End Select
    End Sub


    ''' <summary>
    ''' Adds one row step, as DrawMenu steps its rows, each time a row of CellCount items fills. With
    ''' Padding 40, ItemHeight 100 and four items in two columns, the loop adds one step of 143, when
    ''' the third item starts row two.
    ''' </summary>
    Private ReadOnly Property CalculateHeight(ByVal ItemHeight As Integer) As Integer
        Get
            Dim Beta = Me.Padding
            Dim Alpha As Integer = 0
            For I As Integer = 0 To Me.Items.MenuItems.Count - 1
                If Me.CellCount = Alpha Then
                    Alpha = 0 : Beta += ItemHeight + Me.Padding + 3
                End If
                Alpha += 1
            Next

            If Me.Items.MenuItems.Count & 2 <> 0 Then Beta += ItemHeight + Me.Padding + 3
            Beta += Me.Padding
            Return Beta + Me.Padding

        End Get
    End Property

    ' NOTE: Version_6
    Public CellCount As Integer = 2
    ''' <summary>
    ''' Returns the canvas height and keeps CanvasImg matched to the slider's width and that height.
    ''' A matching bitmap is reused. Otherwise it is disposed and the call repeats once with
    ''' CanvasImg set to Nothing, which builds a new one.
    ''' </summary>
    Private Function CreateCanvas(ByVal ItemHeight As Integer) As Integer
        Dim Calc As Integer = CalculateHeight(ItemHeight)

        If Calc = 0 Then Return 0
        ' Create Canvas
        If IsNothing(CanvasImg) Then
            CanvasImg = New Bitmap(Me.Slider.ClientRectangle.Width, Calc)
        Else
            If (CanvasImg.Width <> Me.Slider.ClientRectangle.Width) Or (CanvasImg.Height <> Calc) Then

                CanvasImg.Dispose()
                CanvasImg = Nothing : Return CreateCanvas(ItemHeight)


            End If
        End If
        Return Calc

    End Function

    Public Sub DrawMenu()

        ' Any exception, such as an item without an image, ends drawing silently before
        ' SetContent, so the slider keeps its previous content.
        Try

            Dim Alpha As Integer = 0
            Dim Bound As Integer

            ' This is the width left after CellCount + 1 paddings, shared between the columns and
            ' used as both width and height of each icon. With width 240, Padding 35 and two
            ' columns, (240 - 105) / 2 = 67.5, which the Integer assignment rounds to even, giving
            ' 68.
            Bound = (Me.Slider.ClientRectangle.Width - (Me.Padding * (Me.CellCount + 1))) / Me.CellCount
            ' The canvas is sized with the same per-row step the loop below uses, so every row
            ' fits on it.
            Dim Height As Integer = Me.CreateCanvas(Bound)

            Dim Gfx As Drawing.Graphics = Drawing.Graphics.FromImage(CanvasImg)


            Dim beta As Integer
            Dim y As Integer
            y = Me.Padding
            beta = Me.Padding
            Gfx.Clear(Me.Slider.BackColor)
            ' beta is the current column's left edge and y the row's top. After CellCount items,
            ' beta returns to Padding and y moves down by Bound + Padding + 3.
            For i As Integer = 0 To Me.Items.MenuItems.Count - 1
                ' ----------------------------------------------------------------------------------------------
                ' Version_6
                ' Item Draw
                Dim V6_Item As MenuItem = Me.Items.MenuItems(i)
                Dim Src As New Rectangle(0, 0, V6_Item.Img.Width, V6_Item.Img.Height)
                Dim Dest As New Rectangle(beta, y, Bound, Bound)
                V6_Item.HitRegion = New Region(Dest)
                V6_Item.Dest = Dest
                V6_Item.WHBound = Bound
                Gfx.DrawImage(V6_Item.Img, Dest, Src, Drawing.GraphicsUnit.Pixel)

                ' V6 Label
                Dim TextSize As Drawing.SizeF = Gfx.MeasureString(Me.Items.MenuItems.Item(i).Text, Me.Font)
                ' Centers the label under its icon. With beta 40, Bound 60 and text 30 wide, x =
                ' 40 + 30 - 15 = 55. The label sits 10 below the icon's bottom edge.
                Dim x As Integer = beta + ((Bound / 2) - (TextSize.Width / 2))
                Dim y2 = y + Bound + 10
                Gfx.DrawString(Me.Items.MenuItems.Item(i).Text, Me.Font, New SolidBrush(Drawing.Color.White), x, y2)

                ' ----------------------------------------------------------------------------------------------
                beta += Bound + Me.Padding
                Alpha += 1

                If Me.CellCount = Alpha Then
                    Alpha = 0 : beta = Me.Padding : y += Bound + Me.Padding + 3
                End If
                ' Without this write-back, the hit region and Dest set above would be lost with
                ' the copy.
                Me.Items.MenuItems(i) = V6_Item
            Next
            Gfx.Dispose()
            Me.Slider.SetContent(CanvasImg)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Relies on DrawMenu having run since the last Add, because only DrawMenu sets HitRegion.
    ''' </summary>
    Private Sub Slider_RegionClicked(ByVal Sender As POD6.CanvasSlider, ByVal X As Integer, ByVal Y As Integer) Handles Slider.RegionClicked
        If IsNothing(CanvasImg) Then Exit Sub

        ' Loop through all menuitems
        For i As Integer = 0 To Me.Items.MenuItems.Count - 1
            ' Detect the clicked menu item
            If Me.Items.MenuItems(i).HitRegion.IsVisible(X, Y) Then

                Dim Gfx As Drawing.Graphics = Drawing.Graphics.FromImage(CanvasImg)

                '**** IconGlow Ver 2

                Dim Cache As Bitmap = DirectCast(Me.Items.MenuItems.Item(i).Img.Clone, Bitmap)
                Dim G As Graphics = Graphics.FromImage(Cache)
                ' The glow is painted over a clone, so the item's own image stays unchanged.
                ' Passing Transparent keeps DrawPNG from clearing the clone first.
                PDA.Drawing.Graphics.DrawPNG(Paths.ApplicationPath & "Resources\POD5_IconGlow.png", Cache, 0, 0, Cache.Width, Cache.Height, Color.Transparent)

                ' The glowing copy replaces the icon on the canvas and stays there until DrawMenu
                ' runs again.
                Gfx.DrawImage(Cache, Me.Items.MenuItems.Item(i).Dest, New Rectangle(0, 0, Me.Items.MenuItems.Item(i).Img.Width, Me.Items.MenuItems.Item(i).Img.Height), Drawing.GraphicsUnit.Pixel)

                G.Dispose()
                Cache.Dispose()
                '**** IconGlow Ver 2 End


                Gfx.Dispose()


                Me.Slider.SetContent(CanvasImg)

                ' Lets the slider repaint with the glow before the selection is reported.
                Application.DoEvents()

                ' Passes the item's current copy to Raise_MenuItemSelected. Exit For limits this
                ' to the first item whose region contains the point.
                Me.Thread.setTimeout(Me, AddressOf Raise_MenuItemSelected, Me.Items.MenuItems.Item(i), 100)

                Exit For

            End If
        Next


    End Sub

    Public Sub Raise_MenuItemSelected(ByVal Item As MenuItem)
        RaiseEvent MenuItemSelected(Me, Item)
    End Sub
End Class
