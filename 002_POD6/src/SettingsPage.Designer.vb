<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsPage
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
        Me.CancelCmd = New POD6.GDIButton
        Me.ReTakeCmdSeperator = New System.Windows.Forms.Panel
        Me.DoneCmd = New POD6.GDIButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TitleTx = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ProxyDock = New System.Windows.Forms.CheckBox
        Me.ProxyPort = New POD6.TextBox
        Me.ProxyTx = New POD6.TextBox
        Me.CustomerID = New POD6.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Footer.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Footer
        '
        Me.Footer.Controls.Add(Me.CancelCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator)
        Me.Footer.Controls.Add(Me.DoneCmd)
        Me.Footer.Controls.Add(Me.Panel3)
        Me.Footer.Controls.Add(Me.Panel5)
        Me.Footer.Controls.Add(Me.Panel12)
        Me.Footer.Controls.Add(Me.Panel2)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Location = New System.Drawing.Point(0, 284)
        Me.Footer.Name = "Footer"
        Me.Footer.Size = New System.Drawing.Size(260, 39)
        '
        'CancelCmd
        '
        Me.CancelCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelCmd.Location = New System.Drawing.Point(4, 4)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.Size = New System.Drawing.Size(130, 31)
        Me.CancelCmd.TabIndex = 0
        Me.CancelCmd.Text = "Cancel"
        '
        'ReTakeCmdSeperator
        '
        Me.ReTakeCmdSeperator.Dock = System.Windows.Forms.DockStyle.Right
        Me.ReTakeCmdSeperator.Location = New System.Drawing.Point(134, 4)
        Me.ReTakeCmdSeperator.Name = "ReTakeCmdSeperator"
        Me.ReTakeCmdSeperator.Size = New System.Drawing.Size(4, 31)
        '
        'DoneCmd
        '
        Me.DoneCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoneCmd.Location = New System.Drawing.Point(138, 4)
        Me.DoneCmd.Name = "DoneCmd"
        Me.DoneCmd.Size = New System.Drawing.Size(118, 31)
        Me.DoneCmd.TabIndex = 4
        Me.DoneCmd.Text = "Save"
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(4, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(252, 4)
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(256, 4)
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
        Me.Panel2.Size = New System.Drawing.Size(260, 4)
        '
        'TitleTx
        '
        Me.TitleTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TitleTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TitleTx.Location = New System.Drawing.Point(8, 11)
        Me.TitleTx.Name = "TitleTx"
        Me.TitleTx.Size = New System.Drawing.Size(245, 19)
        Me.TitleTx.Text = "System Settings"
        Me.TitleTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TitleTx)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(260, 39)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Silver
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 37)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(260, 2)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Customer:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.Text = "Proxy:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.Text = "Proxy Port:"
        '
        'ProxyDock
        '
        Me.ProxyDock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ProxyDock.Location = New System.Drawing.Point(8, 174)
        Me.ProxyDock.Name = "ProxyDock"
        Me.ProxyDock.Size = New System.Drawing.Size(243, 20)
        Me.ProxyDock.TabIndex = 26
        Me.ProxyDock.Text = "Only use Proxy when docked."
        '
        'ProxyPort
        '
        Me.ProxyPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ProxyPort.Location = New System.Drawing.Point(94, 122)
        Me.ProxyPort.Name = "ProxyPort"
        Me.ProxyPort.NumericOnly = True
        Me.ProxyPort.Size = New System.Drawing.Size(157, 21)
        Me.ProxyPort.TabIndex = 19
        '
        'ProxyTx
        '
        Me.ProxyTx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ProxyTx.Location = New System.Drawing.Point(94, 93)
        Me.ProxyTx.Name = "ProxyTx"
        Me.ProxyTx.Size = New System.Drawing.Size(157, 21)
        Me.ProxyTx.TabIndex = 16
        '
        'CustomerID
        '
        Me.CustomerID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CustomerID.Location = New System.Drawing.Point(94, 54)
        Me.CustomerID.Name = "CustomerID"
        Me.CustomerID.Size = New System.Drawing.Size(157, 21)
        Me.CustomerID.TabIndex = 10
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.Location = New System.Drawing.Point(8, 200)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(243, 20)
        Me.CheckBox1.TabIndex = 33
        Me.CheckBox1.Text = "Enable Incoming Deliveries"
        '
        'SettingsPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ProxyDock)
        Me.Controls.Add(Me.ProxyPort)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ProxyTx)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CustomerID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Footer)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "SettingsPage"
        Me.Size = New System.Drawing.Size(260, 323)
        Me.Footer.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents CancelCmd As POD6.GDIButton
    Friend WithEvents ReTakeCmdSeperator As System.Windows.Forms.Panel
    Friend WithEvents DoneCmd As POD6.GDIButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TitleTx As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CustomerID As POD6.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProxyTx As POD6.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ProxyPort As POD6.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProxyDock As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

End Class
