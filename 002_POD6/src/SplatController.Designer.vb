<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplatController
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PB = New System.Windows.Forms.PictureBox
        Me.Footer = New System.Windows.Forms.Panel
        Me.AddNoteCmd = New POD6.GDIButton
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.ClearCmd = New POD6.GDIButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.DoneCmd = New POD6.GDIButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.PBContainer = New System.Windows.Forms.Panel
        Me.SubMenu = New System.Windows.Forms.Panel
        Me.NotesColorPane = New System.Windows.Forms.Panel
        Me.NotesTx = New TextBox
        Me.AttachmentsTx = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PhotoCmd = New POD6.GDIButton
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.CancelAddingNotesCmd = New POD6.GDIButton
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.DoneAddingNotesCmd = New POD6.GDIButton
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.ColourPane = New System.Windows.Forms.Panel
        Me.CamContainer = New System.Windows.Forms.Panel
        Me.Footer.SuspendLayout()
        Me.PBContainer.SuspendLayout()
        Me.SubMenu.SuspendLayout()
        Me.NotesColorPane.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PB
        '
        Me.PB.BackColor = System.Drawing.Color.White
        Me.PB.Location = New System.Drawing.Point(4, 6)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(126, 139)
        Me.PB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Footer
        '
        Me.Footer.Controls.Add(Me.AddNoteCmd)
        Me.Footer.Controls.Add(Me.Panel11)
        Me.Footer.Controls.Add(Me.ClearCmd)
        Me.Footer.Controls.Add(Me.Panel4)
        Me.Footer.Controls.Add(Me.DoneCmd)
        Me.Footer.Controls.Add(Me.Panel3)
        Me.Footer.Controls.Add(Me.Panel5)
        Me.Footer.Controls.Add(Me.Panel12)
        Me.Footer.Controls.Add(Me.Panel2)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Location = New System.Drawing.Point(0, 350)
        Me.Footer.Name = "Footer"
        Me.Footer.Size = New System.Drawing.Size(281, 39)
        '
        'AddNoteCmd
        '
        Me.AddNoteCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddNoteCmd.Location = New System.Drawing.Point(78, 4)
        Me.AddNoteCmd.Name = "AddNoteCmd"
        Me.AddNoteCmd.Size = New System.Drawing.Size(125, 31)
        Me.AddNoteCmd.TabIndex = 0
        Me.AddNoteCmd.Text = "Add Note"
        Me.AddNoteCmd.Visible = False
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel11.Location = New System.Drawing.Point(74, 4)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(4, 31)
        Me.Panel11.Visible = False
        '
        'ClearCmd
        '
        Me.ClearCmd.Dock = System.Windows.Forms.DockStyle.Left
        Me.ClearCmd.Location = New System.Drawing.Point(4, 4)
        Me.ClearCmd.Name = "ClearCmd"
        Me.ClearCmd.Size = New System.Drawing.Size(70, 31)
        Me.ClearCmd.TabIndex = 12
        Me.ClearCmd.Text = "Clear"
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(203, 4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(4, 31)
        '
        'DoneCmd
        '
        Me.DoneCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoneCmd.Location = New System.Drawing.Point(207, 4)
        Me.DoneCmd.Name = "DoneCmd"
        Me.DoneCmd.Size = New System.Drawing.Size(70, 31)
        Me.DoneCmd.TabIndex = 4
        Me.DoneCmd.Text = "Done"
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(281, 4)
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(4, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(273, 4)
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(277, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(4, 35)
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 4)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(4, 35)
        '
        'PBContainer
        '
        Me.PBContainer.Controls.Add(Me.PB)
        Me.PBContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PBContainer.Location = New System.Drawing.Point(0, 28)
        Me.PBContainer.Name = "PBContainer"
        Me.PBContainer.Size = New System.Drawing.Size(281, 322)
        '
        'SubMenu
        '
        Me.SubMenu.Controls.Add(Me.NotesColorPane)
        Me.SubMenu.Controls.Add(Me.AttachmentsTx)
        Me.SubMenu.Controls.Add(Me.Label1)
        Me.SubMenu.Controls.Add(Me.Panel1)
        Me.SubMenu.Controls.Add(Me.Panel6)
        Me.SubMenu.Location = New System.Drawing.Point(18, 55)
        Me.SubMenu.Name = "SubMenu"
        Me.SubMenu.Size = New System.Drawing.Size(250, 289)
        Me.SubMenu.Visible = False
        '
        'NotesColorPane
        '
        Me.NotesColorPane.BackColor = System.Drawing.Color.Red
        Me.NotesColorPane.Controls.Add(Me.NotesTx)
        Me.NotesColorPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesColorPane.Location = New System.Drawing.Point(0, 56)
        Me.NotesColorPane.Name = "NotesColorPane"
        Me.NotesColorPane.Size = New System.Drawing.Size(250, 194)
        '
        'NotesTx
        '
        Me.NotesTx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTx.Location = New System.Drawing.Point(4, 6)
        Me.NotesTx.MultiLine = True
        Me.NotesTx.Name = "NotesTx"
        Me.NotesTx.Size = New System.Drawing.Size(242, 183)
        Me.NotesTx.TabIndex = 3
        '
        'AttachmentsTx
        '
        Me.AttachmentsTx.Dock = System.Windows.Forms.DockStyle.Top
        Me.AttachmentsTx.Location = New System.Drawing.Point(0, 36)
        Me.AttachmentsTx.Name = "AttachmentsTx"
        Me.AttachmentsTx.Size = New System.Drawing.Size(250, 20)
        Me.AttachmentsTx.TabIndex = 8
        Me.AttachmentsTx.Text = "0 Attachment(s)"
        Me.AttachmentsTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.AttachmentsTx.Visible = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 21)
        Me.Label1.Text = "Add notes for the selected area:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PhotoCmd)
        Me.Panel1.Controls.Add(Me.Panel14)
        Me.Panel1.Controls.Add(Me.CancelAddingNotesCmd)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.DoneAddingNotesCmd)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.Panel10)
        Me.Panel1.Controls.Add(Me.Panel13)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 250)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(250, 39)
        '
        'PhotoCmd
        '
        Me.PhotoCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PhotoCmd.Location = New System.Drawing.Point(89, 4)
        Me.PhotoCmd.Name = "PhotoCmd"
        Me.PhotoCmd.Size = New System.Drawing.Size(67, 31)
        Me.PhotoCmd.TabIndex = 9
        Me.PhotoCmd.Text = "Photo"
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel14.Location = New System.Drawing.Point(85, 4)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(4, 31)
        '
        'CancelAddingNotesCmd
        '
        Me.CancelAddingNotesCmd.Dock = System.Windows.Forms.DockStyle.Left
        Me.CancelAddingNotesCmd.Location = New System.Drawing.Point(4, 4)
        Me.CancelAddingNotesCmd.Name = "CancelAddingNotesCmd"
        Me.CancelAddingNotesCmd.Size = New System.Drawing.Size(81, 31)
        Me.CancelAddingNotesCmd.TabIndex = 0
        Me.CancelAddingNotesCmd.Text = "Cancel"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(156, 4)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(4, 31)
        '
        'DoneAddingNotesCmd
        '
        Me.DoneAddingNotesCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoneAddingNotesCmd.Enabled = False
        Me.DoneAddingNotesCmd.Location = New System.Drawing.Point(160, 4)
        Me.DoneAddingNotesCmd.Name = "DoneAddingNotesCmd"
        Me.DoneAddingNotesCmd.Size = New System.Drawing.Size(86, 31)
        Me.DoneAddingNotesCmd.TabIndex = 4
        Me.DoneAddingNotesCmd.Text = "Done"
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(4, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(242, 4)
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel9.Location = New System.Drawing.Point(4, 35)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(242, 4)
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel10.Location = New System.Drawing.Point(246, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(4, 39)
        '
        'Panel13
        '
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(4, 39)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(250, 15)
        '
        'ColourPane
        '
        Me.ColourPane.BackColor = System.Drawing.Color.Silver
        Me.ColourPane.Dock = System.Windows.Forms.DockStyle.Top
        Me.ColourPane.Location = New System.Drawing.Point(0, 0)
        Me.ColourPane.Name = "ColourPane"
        Me.ColourPane.Size = New System.Drawing.Size(281, 28)
        '
        'CamContainer
        '
        Me.CamContainer.Location = New System.Drawing.Point(0, 0)
        Me.CamContainer.Name = "CamContainer"
        Me.CamContainer.Size = New System.Drawing.Size(100, 100)
        Me.CamContainer.Visible = False
        '
        'SplatController
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.CamContainer)
        Me.Controls.Add(Me.SubMenu)
        Me.Controls.Add(Me.PBContainer)
        Me.Controls.Add(Me.ColourPane)
        Me.Controls.Add(Me.Footer)
        Me.Name = "SplatController"
        Me.Size = New System.Drawing.Size(281, 389)
        Me.Footer.ResumeLayout(False)
        Me.PBContainer.ResumeLayout(False)
        Me.SubMenu.ResumeLayout(False)
        Me.NotesColorPane.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PB As System.Windows.Forms.PictureBox
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents AddNoteCmd As POD6.GDIButton
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents ClearCmd As POD6.GDIButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents DoneCmd As POD6.GDIButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents PBContainer As System.Windows.Forms.Panel
    Friend WithEvents ColourPane As System.Windows.Forms.Panel
    Friend WithEvents SubMenu As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CancelAddingNotesCmd As POD6.GDIButton
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents DoneAddingNotesCmd As POD6.GDIButton
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents NotesTx As TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents NotesColorPane As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents PhotoCmd As POD6.GDIButton
    Friend WithEvents CamContainer As System.Windows.Forms.Panel
    Friend WithEvents AttachmentsTx As System.Windows.Forms.LinkLabel

End Class
