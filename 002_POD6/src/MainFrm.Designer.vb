<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Header = New System.Windows.Forms.Panel
        Me.Base = New System.Windows.Forms.Panel
        Me.MenuPane = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.MenuView1 = New POD6.MenuView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.StatusTx = New System.Windows.Forms.Label
        Me.Base.SuspendLayout()
        Me.MenuPane.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.BackColor = System.Drawing.Color.SteelBlue
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(240, 30)
        '
        'Base
        '
        Me.Base.Controls.Add(Me.MenuPane)
        Me.Base.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Base.Location = New System.Drawing.Point(0, 30)
        Me.Base.Name = "Base"
        Me.Base.Size = New System.Drawing.Size(240, 264)
        '
        'MenuPane
        '
        Me.MenuPane.Controls.Add(Me.Label1)
        Me.MenuPane.Controls.Add(Me.MenuView1)
        Me.MenuPane.Controls.Add(Me.Panel2)
        Me.MenuPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuPane.Location = New System.Drawing.Point(0, 0)
        Me.MenuPane.Name = "MenuPane"
        Me.MenuPane.Size = New System.Drawing.Size(240, 264)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 209)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 20)
        Me.Label1.Text = "Build: 24/07/2015"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MenuView1
        '
        Me.MenuView1.BackColor = System.Drawing.Color.Black
        Me.MenuView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuView1.Location = New System.Drawing.Point(0, 0)
        Me.MenuView1.Name = "MenuView1"
        Me.MenuView1.Size = New System.Drawing.Size(240, 229)
        Me.MenuView1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Blue
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.StatusTx)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 229)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 35)
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(240, 1)
        '
        'StatusTx
        '
        Me.StatusTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusTx.ForeColor = System.Drawing.Color.White
        Me.StatusTx.Location = New System.Drawing.Point(6, 4)
        Me.StatusTx.Name = "StatusTx"
        Me.StatusTx.Size = New System.Drawing.Size(231, 29)
        Me.StatusTx.Tag = ""
        Me.StatusTx.Text = "Starting ElroLor.."
        Me.StatusTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.Base)
        Me.Controls.Add(Me.Header)
        Me.Name = "MainFrm"
        Me.Text = "ElroLor"
        Me.TopMost = True
        Me.Base.ResumeLayout(False)
        Me.MenuPane.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Header As System.Windows.Forms.Panel
    Friend WithEvents Base As System.Windows.Forms.Panel
    Friend WithEvents MenuPane As System.Windows.Forms.Panel
    Friend WithEvents MenuView1 As POD6.MenuView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents StatusTx As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
