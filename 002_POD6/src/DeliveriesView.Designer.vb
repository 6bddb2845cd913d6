<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeliveriesView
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
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TitleTx = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Footer = New System.Windows.Forms.Panel
        Me.CancelCmd = New POD6.GDIButton
        Me.ReTakeCmdSeperator = New System.Windows.Forms.Panel
        Me.DoneCmd = New POD6.GDIButton
        Me.Page1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.LocationTx = New POD6.TextBox
        Me.BrowseCmd = New POD6.GDIButton
        Me.Page2 = New System.Windows.Forms.Panel
        Me.LocTx = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ScanTx = New POD6.TextBox
        Me.ItemsScanned = New System.Windows.Forms.ListBox
        Me.BottomTx = New System.Windows.Forms.Label
        Me.Panel4.SuspendLayout()
        Me.Footer.SuspendLayout()
        Me.Page1.SuspendLayout()
        Me.Page2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TitleTx)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(231, 39)
        '
        'TitleTx
        '
        Me.TitleTx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TitleTx.Location = New System.Drawing.Point(8, 11)
        Me.TitleTx.Name = "TitleTx"
        Me.TitleTx.Size = New System.Drawing.Size(216, 19)
        Me.TitleTx.Text = "Deliveries"
        Me.TitleTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Silver
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(231, 2)
        '
        'Footer
        '
        Me.Footer.Controls.Add(Me.CancelCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator)
        Me.Footer.Controls.Add(Me.DoneCmd)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Name = "Footer"
        Me.Footer.Padding = New System.Windows.Forms.Padding(4)
        Me.Footer.Size = New System.Drawing.Size(231, 39)
        '
        'CancelCmd
        '
        Me.CancelCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.TabIndex = 0
        Me.CancelCmd.Text = "Cancel"
        '
        'ReTakeCmdSeperator
        '
        Me.ReTakeCmdSeperator.Dock = System.Windows.Forms.DockStyle.Right
        Me.ReTakeCmdSeperator.Name = "ReTakeCmdSeperator"
        Me.ReTakeCmdSeperator.Size = New System.Drawing.Size(4, 31)
        '
        'DoneCmd
        '
        Me.DoneCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoneCmd.Name = "DoneCmd"
        Me.DoneCmd.Size = New System.Drawing.Size(112, 31)
        Me.DoneCmd.TabIndex = 4
        Me.DoneCmd.Text = "Next"
        '
        'Page1
        '
        Me.Page1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Page1.Controls.Add(Me.BrowseCmd)
        Me.Page1.Controls.Add(Me.LocationTx)
        Me.Page1.Controls.Add(Me.Label1)
        Me.Page1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Page1.Location = New System.Drawing.Point(0, 39)
        Me.Page1.Name = "Page1"
        Me.Page1.Size = New System.Drawing.Size(231, 181)
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 19)
        Me.Label1.Text = "Scan / Enter Location Barcode:"
        '
        'LocationTx
        '
        Me.LocationTx.ActivationByButton = False
        Me.LocationTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocationTx.Location = New System.Drawing.Point(7, 39)
        Me.LocationTx.Name = "LocationTx"
        Me.LocationTx.Size = New System.Drawing.Size(218, 28)
        Me.LocationTx.TabIndex = 8
        '
        'BrowseCmd
        '
        Me.BrowseCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.BrowseCmd.Location = New System.Drawing.Point(139, 73)
        Me.BrowseCmd.Name = "BrowseCmd"
        Me.BrowseCmd.Size = New System.Drawing.Size(86, 36)
        Me.BrowseCmd.TabIndex = 10
        Me.BrowseCmd.Text = "Browse"
        '
        'Page2
        '
        Me.Page2.Controls.Add(Me.LocTx)
        Me.Page2.Controls.Add(Me.Label2)
        Me.Page2.Controls.Add(Me.ScanTx)
        Me.Page2.Controls.Add(Me.ItemsScanned)
        Me.Page2.Controls.Add(Me.BottomTx)
        Me.Page2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Page2.Location = New System.Drawing.Point(0, 39)
        Me.Page2.Name = "Page2"
        Me.Page2.Size = New System.Drawing.Size(231, 181)
        Me.Page2.Visible = False
        '
        'LocTx
        '
        Me.LocTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LocTx.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LocTx.Location = New System.Drawing.Point(8, 8)
        Me.LocTx.Name = "LocTx"
        Me.LocTx.Size = New System.Drawing.Size(218, 19)
        Me.LocTx.Text = "Location:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(218, 19)
        Me.Label2.Text = "Scan / Enter Package Barcode:"
        '
        'ScanTx
        '
        Me.ScanTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanTx.Location = New System.Drawing.Point(7, 54)
        Me.ScanTx.Name = "ScanTx"
        Me.ScanTx.Size = New System.Drawing.Size(218, 28)
        Me.ScanTx.TabIndex = 8
        '
        'ItemsScanned
        '
        Me.ItemsScanned.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemsScanned.Location = New System.Drawing.Point(7, 90)
        Me.ItemsScanned.Name = "ItemsScanned"
        Me.ItemsScanned.Size = New System.Drawing.Size(217, 62)
        Me.ItemsScanned.TabIndex = 10
        '
        'BottomTx
        '
        Me.BottomTx.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BottomTx.Name = "BottomTx"
        Me.BottomTx.Size = New System.Drawing.Size(231, 19)
        Me.BottomTx.Text = "0 Items Scanned"
        Me.BottomTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DeliveriesView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Controls.Add(Me.Page2)
        Me.Controls.Add(Me.Page1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Footer)
        Me.Name = "DeliveriesView"
        Me.Size = New System.Drawing.Size(231, 259)
        Me.Panel4.ResumeLayout(False)
        Me.Footer.ResumeLayout(False)
        Me.Page1.ResumeLayout(False)
        Me.Page2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TitleTx As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents CancelCmd As POD6.GDIButton
    Friend WithEvents ReTakeCmdSeperator As System.Windows.Forms.Panel
    Friend WithEvents DoneCmd As POD6.GDIButton
    Friend WithEvents Page1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LocationTx As POD6.TextBox
    Friend WithEvents BrowseCmd As POD6.GDIButton
    Friend WithEvents Page2 As System.Windows.Forms.Panel
    Friend WithEvents LocTx As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ScanTx As POD6.TextBox
    Friend WithEvents ItemsScanned As System.Windows.Forms.ListBox
    Friend WithEvents BottomTx As System.Windows.Forms.Label

End Class
