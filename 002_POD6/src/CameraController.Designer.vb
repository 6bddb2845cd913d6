<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CameraController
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CameraController))
        Me.Footer = New System.Windows.Forms.Panel()
        Me.ReTakeCmdSeperator1 = New System.Windows.Forms.Panel()
        Me.ReTakeCmdSeperator = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PB = New System.Windows.Forms.PictureBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ImageCountLbl = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Icon2 = New System.Windows.Forms.PictureBox()
        Me.Icon1 = New System.Windows.Forms.PictureBox()
        Me.ColourPane = New System.Windows.Forms.Panel()
        Me.SubMenu = New System.Windows.Forms.Panel()
        Me.PreviewBox = New System.Windows.Forms.PictureBox()
        Me.BaseContainer = New System.Windows.Forms.Panel()
        Me.Button4 = New POD6.GDIButton()
        Me.ClearCmd = New POD6.GDIButton()
        Me.DeleteCmd = New POD6.GDIButton()
        Me.TakeAgainCmd = New POD6.GDIButton()
        Me.SaveCmd = New POD6.GDIButton()
        Me.TakePhotoCmd = New POD6.GDIButton()
        Me.ReTakeCmd = New POD6.GDIButton()
        Me.DoneCmd = New POD6.GDIButton()
        Me.Footer.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SubMenu.SuspendLayout()
        Me.BaseContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Footer
        '
        Me.Footer.Controls.Add(Me.TakePhotoCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator1)
        Me.Footer.Controls.Add(Me.ReTakeCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator)
        Me.Footer.Controls.Add(Me.DoneCmd)
        Me.Footer.Controls.Add(Me.Panel3)
        Me.Footer.Controls.Add(Me.Panel5)
        Me.Footer.Controls.Add(Me.Panel12)
        Me.Footer.Controls.Add(Me.Panel2)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Location = New System.Drawing.Point(0, 255)
        Me.Footer.Name = "Footer"
        Me.Footer.Size = New System.Drawing.Size(265, 39)
        '
        'ReTakeCmdSeperator1
        '
        Me.ReTakeCmdSeperator1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ReTakeCmdSeperator1.Location = New System.Drawing.Point(74, 4)
        Me.ReTakeCmdSeperator1.Name = "ReTakeCmdSeperator1"
        Me.ReTakeCmdSeperator1.Size = New System.Drawing.Size(4, 31)
        '
        'ReTakeCmdSeperator
        '
        Me.ReTakeCmdSeperator.Dock = System.Windows.Forms.DockStyle.Right
        Me.ReTakeCmdSeperator.Location = New System.Drawing.Point(187, 4)
        Me.ReTakeCmdSeperator.Name = "ReTakeCmdSeperator"
        Me.ReTakeCmdSeperator.Size = New System.Drawing.Size(4, 31)
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(4, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 4)
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(261, 4)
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
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(265, 4)
        '
        'PB
        '
        Me.PB.BackColor = System.Drawing.Color.Black
        Me.PB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB.Location = New System.Drawing.Point(0, 61)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(265, 194)
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.SaveCmd)
        Me.Panel6.Controls.Add(Me.ImageCountLbl)
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Controls.Add(Me.Panel8)
        Me.Panel6.Controls.Add(Me.Panel9)
        Me.Panel6.Controls.Add(Me.Panel10)
        Me.Panel6.Controls.Add(Me.Icon2)
        Me.Panel6.Controls.Add(Me.Icon1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(265, 33)
        '
        'ImageCountLbl
        '
        Me.ImageCountLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageCountLbl.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ImageCountLbl.Location = New System.Drawing.Point(57, 9)
        Me.ImageCountLbl.Name = "ImageCountLbl"
        Me.ImageCountLbl.Size = New System.Drawing.Size(174, 21)
        Me.ImageCountLbl.Text = "Images: 0"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(261, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(4, 24)
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(78, 5)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(4, 24)
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel9.Location = New System.Drawing.Point(78, 29)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(187, 4)
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(78, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(187, 5)
        '
        'Icon2
        '
        Me.Icon2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Icon2.Image = CType(resources.GetObject("Icon2.Image"), System.Drawing.Image)
        Me.Icon2.Location = New System.Drawing.Point(39, 0)
        Me.Icon2.Name = "Icon2"
        Me.Icon2.Size = New System.Drawing.Size(39, 33)
        Me.Icon2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Icon2.Visible = False
        '
        'Icon1
        '
        Me.Icon1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Icon1.Image = CType(resources.GetObject("Icon1.Image"), System.Drawing.Image)
        Me.Icon1.Location = New System.Drawing.Point(0, 0)
        Me.Icon1.Name = "Icon1"
        Me.Icon1.Size = New System.Drawing.Size(39, 33)
        Me.Icon1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'ColourPane
        '
        Me.ColourPane.BackColor = System.Drawing.Color.Silver
        Me.ColourPane.Dock = System.Windows.Forms.DockStyle.Top
        Me.ColourPane.Location = New System.Drawing.Point(0, 33)
        Me.ColourPane.Name = "ColourPane"
        Me.ColourPane.Size = New System.Drawing.Size(265, 28)
        Me.ColourPane.Visible = False
        '
        'SubMenu
        '
        Me.SubMenu.Controls.Add(Me.Button4)
        Me.SubMenu.Controls.Add(Me.ClearCmd)
        Me.SubMenu.Controls.Add(Me.DeleteCmd)
        Me.SubMenu.Controls.Add(Me.TakeAgainCmd)
        Me.SubMenu.Location = New System.Drawing.Point(31, 61)
        Me.SubMenu.Name = "SubMenu"
        Me.SubMenu.Size = New System.Drawing.Size(202, 198)
        Me.SubMenu.Visible = False
        '
        'PreviewBox
        '
        Me.PreviewBox.BackColor = System.Drawing.Color.White
        Me.PreviewBox.Location = New System.Drawing.Point(0, 0)
        Me.PreviewBox.Name = "PreviewBox"
        Me.PreviewBox.Size = New System.Drawing.Size(21, 25)
        Me.PreviewBox.Visible = False
        '
        'BaseContainer
        '
        Me.BaseContainer.BackColor = System.Drawing.Color.White
        Me.BaseContainer.Controls.Add(Me.PB)
        Me.BaseContainer.Controls.Add(Me.ColourPane)
        Me.BaseContainer.Controls.Add(Me.Panel6)
        Me.BaseContainer.Controls.Add(Me.Footer)
        Me.BaseContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaseContainer.Location = New System.Drawing.Point(0, 0)
        Me.BaseContainer.Name = "BaseContainer"
        Me.BaseContainer.Size = New System.Drawing.Size(265, 294)
        '
        'Button4
        '
        Me.Button4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.LeftImg = CType(resources.GetObject("Button4.LeftImg"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(5, 124)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(192, 34)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Back"
        '
        'ClearCmd
        '
        Me.ClearCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearCmd.LeftImg = CType(resources.GetObject("ClearCmd.LeftImg"), System.Drawing.Image)
        Me.ClearCmd.Location = New System.Drawing.Point(5, 84)
        Me.ClearCmd.Name = "ClearCmd"
        Me.ClearCmd.Size = New System.Drawing.Size(192, 34)
        Me.ClearCmd.TabIndex = 2
        Me.ClearCmd.Text = "Clear Annotation"
        '
        'DeleteCmd
        '
        Me.DeleteCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteCmd.LeftImg = CType(resources.GetObject("DeleteCmd.LeftImg"), System.Drawing.Image)
        Me.DeleteCmd.Location = New System.Drawing.Point(5, 45)
        Me.DeleteCmd.Name = "DeleteCmd"
        Me.DeleteCmd.Size = New System.Drawing.Size(192, 34)
        Me.DeleteCmd.TabIndex = 1
        Me.DeleteCmd.Text = "Delete Photo"
        '
        'TakeAgainCmd
        '
        Me.TakeAgainCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TakeAgainCmd.LeftImg = CType(resources.GetObject("TakeAgainCmd.LeftImg"), System.Drawing.Image)
        Me.TakeAgainCmd.Location = New System.Drawing.Point(5, 6)
        Me.TakeAgainCmd.Name = "TakeAgainCmd"
        Me.TakeAgainCmd.Size = New System.Drawing.Size(192, 34)
        Me.TakeAgainCmd.TabIndex = 0
        Me.TakeAgainCmd.Text = "Take another photo"
        '
        'SaveCmd
        '
        Me.SaveCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.SaveCmd.Location = New System.Drawing.Point(191, 5)
        Me.SaveCmd.Name = "SaveCmd"
        Me.SaveCmd.Size = New System.Drawing.Size(70, 24)
        Me.SaveCmd.TabIndex = 5
        Me.SaveCmd.Text = "Save"
        Me.SaveCmd.Visible = False
        '
        'TakePhotoCmd
        '
        Me.TakePhotoCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TakePhotoCmd.Location = New System.Drawing.Point(78, 4)
        Me.TakePhotoCmd.Name = "TakePhotoCmd"
        Me.TakePhotoCmd.Size = New System.Drawing.Size(109, 31)
        Me.TakePhotoCmd.TabIndex = 0
        Me.TakePhotoCmd.Text = "Take Photo"
        '
        'ReTakeCmd
        '
        Me.ReTakeCmd.Dock = System.Windows.Forms.DockStyle.Left
        Me.ReTakeCmd.Location = New System.Drawing.Point(4, 4)
        Me.ReTakeCmd.Name = "ReTakeCmd"
        Me.ReTakeCmd.Size = New System.Drawing.Size(70, 31)
        Me.ReTakeCmd.TabIndex = 12
        Me.ReTakeCmd.Text = "Menu"
        '
        'DoneCmd
        '
        Me.DoneCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoneCmd.Location = New System.Drawing.Point(191, 4)
        Me.DoneCmd.Name = "DoneCmd"
        Me.DoneCmd.Size = New System.Drawing.Size(70, 31)
        Me.DoneCmd.TabIndex = 4
        Me.DoneCmd.Text = "Done"
        '
        'CameraController
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PreviewBox)
        Me.Controls.Add(Me.SubMenu)
        Me.Controls.Add(Me.BaseContainer)
        Me.Name = "CameraController"
        Me.Size = New System.Drawing.Size(265, 294)
        Me.Footer.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.SubMenu.ResumeLayout(False)
        Me.BaseContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents TakePhotoCmd As GDIButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PB As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ReTakeCmdSeperator As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents ImageCountLbl As System.Windows.Forms.Label
    Friend WithEvents DoneCmd As GDIButton
    Friend WithEvents ReTakeCmdSeperator1 As System.Windows.Forms.Panel
    Friend WithEvents ReTakeCmd As GDIButton
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents SaveCmd As GDIButton
    Friend WithEvents ColourPane As System.Windows.Forms.Panel
    Friend WithEvents SubMenu As System.Windows.Forms.Panel
    Friend WithEvents ClearCmd As GDIButton
    Friend WithEvents DeleteCmd As GDIButton
    Friend WithEvents TakeAgainCmd As GDIButton
    Friend WithEvents Button4 As GDIButton
    Friend WithEvents PreviewBox As System.Windows.Forms.PictureBox
    Friend WithEvents BaseContainer As System.Windows.Forms.Panel
    Friend WithEvents Icon1 As System.Windows.Forms.PictureBox
    Friend WithEvents Icon2 As System.Windows.Forms.PictureBox

End Class
