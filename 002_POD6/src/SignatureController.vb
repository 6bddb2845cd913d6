''' <summary>
''' A signature-capture control: Init fills the body text and the signatory box, then creates a
''' bitmap the size of the picture box, and pen strokes are drawn straight onto that bitmap.
''' Base_MouseDown, Base_MouseMove and Base_MouseUp share isDwn, isFirstPoint and LastCord to join
''' each stroke into line segments, and CleanState records whether anything has been drawn since the
''' last clear. Done checks for ink and a signatory, stamps the name and time, saves a JPEG and
''' raises SignatureReady with its path. Cancel raises the same event with empty strings. Both then
''' dispose the control, so Init must come first and each instance serves one signature.
''' </summary>
Public Class SignatureController
    ''' <summary>
    ''' A device-root path. The TempDirectory getter creates this folder on every read, so each save
    ''' finds it in place.
    ''' </summary>
    Private _TempDirectory As String = "\Cache\SignatureTmp\"
    Private _AllowOrientation As Boolean = False
    Private SubText As String
    Public Sub New()
        InitializeComponent()
        AddHandler PB.MouseMove, AddressOf Base_MouseMove
    End Sub
    Private ReadOnly Property TempDirectory() As String
        Get
            IO.Directory.CreateDirectory(_TempDirectory)
            Return _TempDirectory
        End Get
    End Property
    Private ReadOnly Property AllowOrientation() As Boolean
        Get
            Return _AllowOrientation
        End Get
    End Property
    ''' <summary>
    ''' The drawing surface and the image that gets saved. It is Nothing before InitBit succeeds and
    ''' after Done or Release.
    ''' </summary>
    Private CurrentDisplayedImage As Bitmap
    ''' <summary>
    ''' True while only the template shows. Done refuses to save in this state, and the first
    ''' pen-down clears it.
    ''' </summary>
    Private CleanState As Boolean = True
    Public Sub Init(ByVal Body As String, ByVal SignedByItems As List(Of String), ByVal AllowOrientation As Boolean, Optional ByVal SubText As String = "")
        ' When both badge limits are zero, badge scanning is hidden and the name is entered by
        ' hand.
        If Config.tblSystem.IDBadgeMaxLength = 0 And Config.tblSystem.IDBadgeMinLength = 0 Then BadgePanel.Visible = False
        Me.SubText = SubText
        _AllowOrientation = AllowOrientation
        BodyTx.Text = Body
        ' With zero or one signatory a free-text box is used, prefilled when one name is given.
        ' With more names a drop-down lists them.
        If SignedByItems.Count <= 1 Then
            SigPaneDD.Visible = False
            SigPaneTx.Visible = True
            If SignedByItems.Count = 0 Then
                SignatoryTx.Text = String.Empty
            Else
                SignatoryTx.Text = SignedByItems(0)
            End If
            SignatoryTx.SelectionStart = Len(SignatoryTx.Text)
            SignatoryTx.SelectionLength = 0

            ' Showing the control and pumping pending messages first lets the focus call below
            ' land on a visible box.
            Me.Show()
            Application.DoEvents()
            If BadgePanel.Visible Then
                ScanBadgeTx.Focus()
            Else
                SignatoryTx.Focus()
            End If

        Else
            SignatoryDD.Items.Clear()
            For Each Item As String In SignedByItems
                SignatoryDD.Items.Add(Item)
            Next
            SigPaneTx.Visible = False
            SigPaneDD.Visible = True
        End If
        ' InitBit exits without a bitmap if the form has no client area. Done then does nothing
        ' until a bitmap exists.
        Call InitBit()
        ' The 180-degree rotation is undone by both Cancel and Done before they raise
        ' SignatureReady.
        If AllowOrientation Then
            Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle180
        End If
    End Sub
    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        If Me.AllowOrientation Then
            Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle0
        End If
        ' Empty strings mark a cancelled signature. The control is disposed straight after and
        ' cannot be reused.
        RaiseEvent SignatureReady(Me, String.Empty, String.Empty, String.Empty)
        Call Release()
    End Sub
    ''' <summary>
    ''' Wipes the bitmap to white and always draws the baseline. With Clear it also adds the dashed
    ''' frame and the centred hint. Example: a 240x200 box gives TextRect 20,20,200,160, and a hint
    ''' 30 high puts the baseline at Y2 = 20 + (80 + 15) = 115.
    ''' </summary>
    Private Sub DrawBaseBit(Optional ByVal Clear As Boolean = True)
        If IsNothing(CurrentDisplayedImage) Then Exit Sub
        Dim TextFont As Font
        Dim G As Graphics = System.Drawing.Graphics.FromImage(CurrentDisplayedImage)
        Dim Y2 As Integer
        Dim PenA As New Pen(Color.DimGray, 1)
        Dim PenB As New Pen(Color.DimGray, 2)
        Dim Margin As Integer = 20

        G.Clear(Color.White)
        PenA.DashStyle = Drawing2D.DashStyle.Dash
        If Clear Then G.DrawRectangle(PenA, Margin, Margin, PB.ClientRectangle.Width - (Margin * 2), PB.ClientRectangle.Height - (Margin * 2))

        '******************************************************************************************
        Dim TextSize As SizeF
        Dim TextRect As Rectangle
        Dim SignText As String = "Sign Here"

        TextFont = New Font("Arial", 20, FontStyle.Bold)
        ' The text is measured even when Clear is False, because the baseline position Y2 depends
        ' on its height.
        TextSize = G.MeasureString(SignText, TextFont)

        TextRect = New Rectangle(Margin, Margin, PB.ClientRectangle.Width - (Margin * 2), PB.ClientRectangle.Height - (Margin * 2))
        If Clear Then G.DrawString(SignText, TextFont, New SolidBrush(Color.LightGray), CSng(TextRect.X + ((TextRect.Width / 2) - (TextSize.Width / 2))), CSng(TextRect.Y + (TextRect.Height / 2 - TextSize.Height / 2)))
        Y2 = TextRect.Y + (TextRect.Height / 2 + TextSize.Height / 2)
        '******************************************************************************************

        G.DrawLine(PenB, Margin * 2, Y2, PB.ClientRectangle.Width - (Margin * 2), Y2)
        G.Dispose()
        PB.Image = CurrentDisplayedImage
    End Sub
    ''' <summary>
    ''' On a size mismatch the bitmap is disposed and the method calls itself. That call builds a
    ''' new bitmap from the current box size, so the recursion stops after one level.
    ''' </summary>
    Private Sub InitBit()
        If Me.ClientRectangle.Height = 0 Or Me.ClientRectangle.Width = 0 Then Exit Sub
        If IsNothing(CurrentDisplayedImage) Then
            CurrentDisplayedImage = New Bitmap(PB.ClientRectangle.Width, PB.ClientRectangle.Height)
            Call DrawBaseBit(CleanState)
        End If
        If (CurrentDisplayedImage.Width <> PB.ClientRectangle.Width) Or (CurrentDisplayedImage.Height <> PB.ClientRectangle.Height) Then
            PB.Image = Nothing
            CurrentDisplayedImage.Dispose()
            CurrentDisplayedImage = Nothing
            Call InitBit()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Restores the template. The next pen-down wipes the hint again.
    ''' </summary>
    Private Sub ClearCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCmd.Click
        CleanState = True
        Call DrawBaseBit(CleanState)
    End Sub
    ''' <summary>
    ''' Raised once, by Done or Cancel, just before the control disposes itself.
    ''' </summary>
    Public Event SignatureReady(ByVal Sender As SignatureController, ByVal Body As String, ByVal SignedBy As String, ByVal ImagePath As String)
    ''' <summary>
    ''' Draws a 2-pixel separator line along the top edge of the panel.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        e.Graphics.Clear(Panel2.BackColor)
        e.Graphics.DrawLine(New Pen(Color.DimGray, 2), 0, 0, Me.ClientRectangle.Width, 0)
    End Sub
    Private Sub DoneCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        If IsNothing(CurrentDisplayedImage) Then Exit Sub
        If CleanState Then
            MsgBox(Me.TopLevelControl, "Please draw your signature in the box provided.", "", Nothing, Nothing)
            Exit Sub
        End If
        Dim Signatory As String

        ' The name comes from whichever signatory pane Init made visible.
        If SigPaneDD.Visible Then
            If Len(SignatoryDD.Text) = 0 Then
                MsgBox(Me.TopLevelControl, "Please enter your name in the signatory box.", "", Nothing, Nothing)
                Exit Sub
            End If
            Signatory = SignatoryDD.Text
        Else
            If Len(SignatoryTx.Text) = 0 Then
                MsgBox(Me.TopLevelControl, "Please enter your name in the signatory box.", "", Nothing, Nothing)
                Exit Sub
            End If
            Signatory = SignatoryTx.Text
        End If

        Dim SigG As Graphics = System.Drawing.Graphics.FromImage(CurrentDisplayedImage)
        Dim TextFont As Font
        TextFont = New Font("Arial", 8, FontStyle.Regular)
        ' A two-line stamp: the signatory, then the local short date and time.
        Dim Stamp As String = "Signed: " & Signatory & vbNewLine & DateTime.Now.ToShortDateString & " " & DateTime.Now.ToShortTimeString

        Dim TextSize As SizeF
        TextSize = SigG.MeasureString(Stamp, TextFont)

        If Len(SubText) > 0 Then
            Call SigG.DrawString(SubText, TextFont, New SolidBrush(Color.DimGray), 10, 10)
        End If
        ' Measuring the stamp lets it sit 10 pixels in from the bottom-right corner. For example,
        ' a 240-wide box and a stamp 100 wide gives x = 130.
        Call SigG.DrawString(Stamp, TextFont, New SolidBrush(Color.DimGray), PB.ClientRectangle.Width - TextSize.Width - 10, PB.ClientRectangle.Height - TextSize.Height - 10)
        ' Width and height minus 2 keep the 2-pixel border inside the bitmap.
        Call SigG.DrawRectangle(New Pen(Color.DimGray, 2), 0, 0, CurrentDisplayedImage.Width - 2, CurrentDisplayedImage.Height - 2)
        SigG.Dispose()

        ' The file name is the current tick count, followed by .sig.jpg, inside the temp folder.
        Dim NewFilePath As String = TempDirectory & DateTime.Now.Ticks & ".sig.jpg"
        ' Saved through a managed stream: GDI+ opens paths itself, where Mono's MONO_IOMAP does
        ' not reach device paths such as \Cache\.
        Using Target As IO.FileStream = IO.File.Create(NewFilePath)
            CurrentDisplayedImage.Save(Target, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        ' The image is detached and disposed once saved, so Release finds nothing left to free.
        PB.Image = Nothing
        CurrentDisplayedImage.Dispose()
        CurrentDisplayedImage = Nothing

        If Me.AllowOrientation Then
            Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle0
        End If
        ' Listeners receive the body text, the chosen name and the saved JPEG path.
        RaiseEvent SignatureReady(Me, BodyTx.Text, Signatory, NewFilePath)
        Call Release()
    End Sub
    ''' <summary>
    ''' Frees any remaining bitmap, then disposes the whole control.
    ''' </summary>
    Private Sub Release()
        If IsNothing(CurrentDisplayedImage) = False Then
            PB.Image = Nothing
            CurrentDisplayedImage.Dispose()
            CurrentDisplayedImage = Nothing
        End If
        Me.Dispose()
    End Sub
    Private Sub SignatureController_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Three buttons share the width less 30 pixels of gaps. A width of 240 gives 70 each.
        Dim W As Integer = ((Me.ClientRectangle.Width - 30) / 3)
        CancelCmd.Width = W
        ClearCmd.Width = W
        DoneCmd.Width = W
    End Sub
    Private LastCord As New Point
    Private isFirstPoint As Boolean = True
    Private CurrentPen As Pen = New Pen(Color.Red, 2)
    ''' <summary>
    ''' The first pen-down after a clear erases the hint and frame but keeps the baseline.
    ''' </summary>
    Private Sub Base_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseDown
        If CleanState Then
            DrawBaseBit(False)
            CleanState = False
        End If
        isDwn = True
    End Sub
    Private Sub Base_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Ink follows the pen while it is down, one line from the last point to this one.
        If Not isDwn OrElse IsNothing(CurrentDisplayedImage) Then Exit Sub
        ' Starting the stroke at the current point stops it from joining onto the end of the
        ' previous stroke.
        If isFirstPoint Then LastCord = e.Location
        isFirstPoint = False
        Dim G As Graphics = System.Drawing.Graphics.FromImage(CurrentDisplayedImage)
        G.DrawLine(CurrentPen, LastCord, e.Location)
        G.Dispose()
        LastCord = e.Location
        ' Forces the picture box to repaint from the changed bitmap.
        PB.Invalidate()
    End Sub
    Private Sub Base_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseUp
        isDwn = False
        ' Resetting isFirstPoint makes the next stroke start fresh.
        isFirstPoint = True
        GC.Collect()
    End Sub
    Private BrushSize As Integer = 2
    Private isDwn As Boolean
    Private Sub ScanBadgeTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ScanBadgeTx.KeyPress
        ' A carriage return, typically sent at the end of a badge scan, triggers the lookup.
        If e.KeyChar = vbCr Then
            ' Single quotes are stripped from the badge ID before the lookup. Its length must lie
            ' within the limits, as CollectionsView reads a badge.
            Dim BadgeID As String = Replace(ScanBadgeTx.Text, "'", String.Empty)
            ' Both bounds are inclusive. With a minimum of 6 and a maximum of 10, a 5-character ID
            ' is rejected and 6 to 10 characters pass.
            If Len(BadgeID) < Config.tblSystem.IDBadgeMinLength Or Len(BadgeID) > Config.tblSystem.IDBadgeMaxLength Then
                MsgBox("Invalid Badge ID", MsgBoxStyle.Exclamation, "ElroLor")
                ScanBadgeTx.Focus()
                Exit Sub
            End If
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Cursor.Show()
            Try
                ' A parameterised query that returns at most one recipient row.
                Dim DT As DataTable = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select LastName,FirstName from tblRecipient where badgeno=@badgeno limit 1", New System.Data.SQLite.SQLiteParameter() {New System.Data.SQLite.SQLiteParameter("@badgeno", BadgeID)})
                If DT.Rows.Count = 0 Then
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    Cursor.Hide()
                    MsgBox("Badge ID Not Found!", MsgBoxStyle.Exclamation, "ElroLor")
                    ScanBadgeTx.Focus()
                Else
                    ' Appending an empty string turns a null database value into an empty string.
                    Dim FN As String = DT.Rows(0)("FirstName") & ""
                    Dim LN As String = DT.Rows(0)("LastName") & ""

                    ' "Ann" and "Lee" give "Ann Lee". An empty first name gives "Lee". An empty
                    ' last name gives "Ann " with a trailing space.
                    Dim nFullName As String = String.Empty
                    If Len(FN) > 0 Then
                        nFullName = FN
                    End If
                    If Len(nFullName) > 0 Then
                        nFullName = FN & " " & LN
                    End If
                    If Len(nFullName) = 0 Then
                        nFullName = LN
                    End If
                    SignatoryTx.Text = nFullName
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    Cursor.Hide()
                End If
            Catch ex As Exception
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Cursor.Hide()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ElroLor")
                ScanBadgeTx.Focus()
            End Try
        End If
    End Sub

    Private Sub ScanBadgeTx_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
