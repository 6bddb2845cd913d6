<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectRcpt
    Inherits System.Windows.Forms.UserControl

    'Control overrides dispose to clean up the component list.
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
        Me.RecptPanel = New System.Windows.Forms.Panel
        Me.SearchTx = New System.Windows.Forms.TextBox
        Me.SearchCmd = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Grid = New System.Windows.Forms.DataGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TitleTx = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CancelCmd = New System.Windows.Forms.Button
        Me.NextCmd = New System.Windows.Forms.Button
        Me.RecptPanel.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RecptPanel
        '
        Me.RecptPanel.Controls.Add(Me.SearchTx)
        Me.RecptPanel.Controls.Add(Me.SearchCmd)
        Me.RecptPanel.Controls.Add(Me.Label11)
        Me.RecptPanel.Controls.Add(Me.Grid)
        Me.RecptPanel.Controls.Add(Me.Label1)
        Me.RecptPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecptPanel.Location = New System.Drawing.Point(0, 39)
        Me.RecptPanel.Name = "RecptPanel"
        Me.RecptPanel.Size = New System.Drawing.Size(254, 300)
        Me.RecptPanel.Tag = "0"
        '
        'SearchTx
        '
        Me.SearchTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTx.Location = New System.Drawing.Point(88, 28)
        Me.SearchTx.Name = "SearchTx"
        Me.SearchTx.Size = New System.Drawing.Size(99, 21)
        Me.SearchTx.TabIndex = 8
        '
        'SearchCmd
        '
        Me.SearchCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchCmd.Location = New System.Drawing.Point(193, 26)
        Me.SearchCmd.Name = "SearchCmd"
        Me.SearchCmd.Size = New System.Drawing.Size(58, 25)
        Me.SearchCmd.TabIndex = 5
        Me.SearchCmd.Text = "Search"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(7, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 20)
        Me.Label11.Text = "Search:"
        '
        'Grid
        '
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Grid.Location = New System.Drawing.Point(3, 57)
        Me.Grid.Name = "Grid"
        Me.Grid.RowHeadersVisible = False
        Me.Grid.Size = New System.Drawing.Size(248, 240)
        Me.Grid.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 20)
        Me.Label1.Text = "Search / Select Recipient"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TitleTx)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(254, 39)
        '
        'TitleTx
        '
        Me.TitleTx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TitleTx.Location = New System.Drawing.Point(8, 11)
        Me.TitleTx.Name = "TitleTx"
        Me.TitleTx.Size = New System.Drawing.Size(239, 19)
        Me.TitleTx.Text = "Unknown Barcode"
        Me.TitleTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Silver
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 37)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(254, 2)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CancelCmd)
        Me.Panel1.Controls.Add(Me.NextCmd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 339)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(254, 46)
        '
        'CancelCmd
        '
        Me.CancelCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelCmd.Location = New System.Drawing.Point(4, 3)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.Size = New System.Drawing.Size(112, 40)
        Me.CancelCmd.TabIndex = 7
        Me.CancelCmd.Text = "Cancel"
        '
        'NextCmd
        '
        Me.NextCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NextCmd.Location = New System.Drawing.Point(143, 3)
        Me.NextCmd.Name = "NextCmd"
        Me.NextCmd.Size = New System.Drawing.Size(108, 40)
        Me.NextCmd.TabIndex = 6
        Me.NextCmd.Text = "Next"
        '
        'SelectRcpt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.RecptPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "SelectRcpt"
        Me.Size = New System.Drawing.Size(254, 385)
        Me.RecptPanel.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RecptPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchCmd As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TitleTx As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents SearchTx As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CancelCmd As System.Windows.Forms.Button
    Friend WithEvents NextCmd As System.Windows.Forms.Button

End Class
