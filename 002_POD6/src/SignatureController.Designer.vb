<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignatureController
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
        Me.Footer = New System.Windows.Forms.Panel
        Me.ClearCmd = New POD6.GDIButton
        Me.ReTakeCmdSeperator1 = New System.Windows.Forms.Panel
        Me.CancelCmd = New POD6.GDIButton
        Me.ReTakeCmdSeperator = New System.Windows.Forms.Panel
        Me.DoneCmd = New POD6.GDIButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.BodyTx = New System.Windows.Forms.Label
        Me.SigPaneTx = New System.Windows.Forms.Panel
        Me.SignatoryTx = New POD6.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.SigPaneDD = New System.Windows.Forms.Panel
        Me.SignatoryDD = New System.Windows.Forms.ComboBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PBContainer = New System.Windows.Forms.Panel
        Me.PB = New System.Windows.Forms.PictureBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.BadgePanel = New System.Windows.Forms.Panel
        Me.ScanBadgeTx = New POD6.TextBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Footer.SuspendLayout()
        Me.SigPaneTx.SuspendLayout()
        Me.SigPaneDD.SuspendLayout()
        Me.PBContainer.SuspendLayout()
        Me.BadgePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Footer
        '
        Me.Footer.Controls.Add(Me.ClearCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator1)
        Me.Footer.Controls.Add(Me.CancelCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator)
        Me.Footer.Controls.Add(Me.DoneCmd)
        Me.Footer.Controls.Add(Me.Panel3)
        Me.Footer.Controls.Add(Me.Panel5)
        Me.Footer.Controls.Add(Me.Panel12)
        Me.Footer.Controls.Add(Me.Panel2)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Location = New System.Drawing.Point(0, 236)
        Me.Footer.Name = "Footer"
        Me.Footer.Size = New System.Drawing.Size(316, 39)
        '
        'ClearCmd
        '
        Me.ClearCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClearCmd.Location = New System.Drawing.Point(78, 4)
        Me.ClearCmd.Name = "ClearCmd"
        Me.ClearCmd.Size = New System.Drawing.Size(160, 31)
        Me.ClearCmd.TabIndex = 0
        Me.ClearCmd.Text = "Clear"
        '
        'ReTakeCmdSeperator1
        '
        Me.ReTakeCmdSeperator1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ReTakeCmdSeperator1.Location = New System.Drawing.Point(74, 4)
        Me.ReTakeCmdSeperator1.Name = "ReTakeCmdSeperator1"
        Me.ReTakeCmdSeperator1.Size = New System.Drawing.Size(4, 31)
        '
        'CancelCmd
        '
        Me.CancelCmd.Dock = System.Windows.Forms.DockStyle.Left
        Me.CancelCmd.Location = New System.Drawing.Point(4, 4)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.Size = New System.Drawing.Size(70, 31)
        Me.CancelCmd.TabIndex = 12
        Me.CancelCmd.Text = "Back"
        '
        'ReTakeCmdSeperator
        '
        Me.ReTakeCmdSeperator.Dock = System.Windows.Forms.DockStyle.Right
        Me.ReTakeCmdSeperator.Location = New System.Drawing.Point(238, 4)
        Me.ReTakeCmdSeperator.Name = "ReTakeCmdSeperator"
        Me.ReTakeCmdSeperator.Size = New System.Drawing.Size(4, 31)
        '
        'DoneCmd
        '
        Me.DoneCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoneCmd.Location = New System.Drawing.Point(242, 4)
        Me.DoneCmd.Name = "DoneCmd"
        Me.DoneCmd.Size = New System.Drawing.Size(70, 31)
        Me.DoneCmd.TabIndex = 4
        Me.DoneCmd.Text = "Done"
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(4, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(308, 4)
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(312, 4)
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
        Me.Panel2.Size = New System.Drawing.Size(316, 4)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(316, 5)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 53)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(316, 5)
        '
        'BodyTx
        '
        Me.BodyTx.BackColor = System.Drawing.Color.White
        Me.BodyTx.Dock = System.Windows.Forms.DockStyle.Top
        Me.BodyTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BodyTx.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BodyTx.Location = New System.Drawing.Point(0, 5)
        Me.BodyTx.Name = "BodyTx"
        Me.BodyTx.Size = New System.Drawing.Size(316, 48)
        Me.BodyTx.Text = "Signature"
        Me.BodyTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SigPaneTx
        '
        Me.SigPaneTx.Controls.Add(Me.SignatoryTx)
        Me.SigPaneTx.Controls.Add(Me.Panel1)
        Me.SigPaneTx.Controls.Add(Me.Label1)
        Me.SigPaneTx.Dock = System.Windows.Forms.DockStyle.Top
        Me.SigPaneTx.Location = New System.Drawing.Point(0, 88)
        Me.SigPaneTx.Name = "SigPaneTx"
        Me.SigPaneTx.Size = New System.Drawing.Size(316, 21)
        '
        'SignatoryTx
        '
        Me.SignatoryTx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SignatoryTx.Location = New System.Drawing.Point(105, 0)
        Me.SignatoryTx.Name = "SignatoryTx"
        Me.SignatoryTx.Size = New System.Drawing.Size(201, 21)
        Me.SignatoryTx.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(306, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(10, 21)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 21)
        Me.Label1.Text = "OR Signatory:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SigPaneDD
        '
        Me.SigPaneDD.Controls.Add(Me.SignatoryDD)
        Me.SigPaneDD.Controls.Add(Me.Panel7)
        Me.SigPaneDD.Controls.Add(Me.Label2)
        Me.SigPaneDD.Dock = System.Windows.Forms.DockStyle.Top
        Me.SigPaneDD.Location = New System.Drawing.Point(0, 109)
        Me.SigPaneDD.Name = "SigPaneDD"
        Me.SigPaneDD.Size = New System.Drawing.Size(316, 21)
        Me.SigPaneDD.Visible = False
        '
        'SignatoryDD
        '
        Me.SignatoryDD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SignatoryDD.Location = New System.Drawing.Point(105, 0)
        Me.SignatoryDD.Name = "SignatoryDD"
        Me.SignatoryDD.Size = New System.Drawing.Size(201, 22)
        Me.SignatoryDD.TabIndex = 4
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(306, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(10, 21)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 21)
        Me.Label2.Text = "OR Signatory:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PBContainer
        '
        Me.PBContainer.BackColor = System.Drawing.Color.Silver
        Me.PBContainer.Controls.Add(Me.PB)
        Me.PBContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PBContainer.Location = New System.Drawing.Point(0, 135)
        Me.PBContainer.Name = "PBContainer"
        Me.PBContainer.Size = New System.Drawing.Size(316, 101)
        '
        'PB
        '
        Me.PB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB.BackColor = System.Drawing.Color.White
        Me.PB.Location = New System.Drawing.Point(5, 6)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(307, 89)
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 130)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(316, 5)
        '
        'BadgePanel
        '
        Me.BadgePanel.Controls.Add(Me.ScanBadgeTx)
        Me.BadgePanel.Controls.Add(Me.Panel10)
        Me.BadgePanel.Controls.Add(Me.Label3)
        Me.BadgePanel.Controls.Add(Me.Panel11)
        Me.BadgePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BadgePanel.Location = New System.Drawing.Point(0, 58)
        Me.BadgePanel.Name = "BadgePanel"
        Me.BadgePanel.Size = New System.Drawing.Size(316, 30)
        '
        'ScanBadgeTx
        '
        Me.ScanBadgeTx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScanBadgeTx.Location = New System.Drawing.Point(105, 0)
        Me.ScanBadgeTx.Name = "ScanBadgeTx"
        Me.ScanBadgeTx.Size = New System.Drawing.Size(201, 20)
        Me.ScanBadgeTx.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel10.Location = New System.Drawing.Point(306, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(10, 20)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 20)
        Me.Label3.Text = "Scan Badge:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel11.Location = New System.Drawing.Point(0, 20)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(316, 10)
        '
        'SignatureController
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PBContainer)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.SigPaneDD)
        Me.Controls.Add(Me.SigPaneTx)
        Me.Controls.Add(Me.BadgePanel)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.BodyTx)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Footer)
        Me.Name = "SignatureController"
        Me.Size = New System.Drawing.Size(316, 275)
        Me.Footer.ResumeLayout(False)
        Me.SigPaneTx.ResumeLayout(False)
        Me.SigPaneDD.ResumeLayout(False)
        Me.PBContainer.ResumeLayout(False)
        Me.BadgePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents ClearCmd As POD6.GDIButton
    Friend WithEvents ReTakeCmdSeperator1 As System.Windows.Forms.Panel
    Friend WithEvents CancelCmd As POD6.GDIButton
    Friend WithEvents ReTakeCmdSeperator As System.Windows.Forms.Panel
    Friend WithEvents DoneCmd As POD6.GDIButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BodyTx As System.Windows.Forms.Label
    Friend WithEvents SigPaneTx As System.Windows.Forms.Panel
    Friend WithEvents SignatoryTx As POD6.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SigPaneDD As System.Windows.Forms.Panel
    Friend WithEvents SignatoryDD As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PBContainer As System.Windows.Forms.Panel
    Friend WithEvents PB As System.Windows.Forms.PictureBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents BadgePanel As System.Windows.Forms.Panel
    Friend WithEvents ScanBadgeTx As POD6.TextBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
End Class
