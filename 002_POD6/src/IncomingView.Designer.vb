<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncomingView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IncomingView))
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TitleTx = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Footer = New System.Windows.Forms.Panel
        Me.CancelCmd = New POD6.GDIButton
        Me.ReTakeCmdSeperator = New System.Windows.Forms.Panel
        Me.NextCmd = New POD6.GDIButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Base = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.PacksLbl = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.EmailAddrLbl = New System.Windows.Forms.Label
        Me.PhoneNumLbl = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lastNameLbl = New System.Windows.Forms.Label
        Me.FirstNameLbl = New System.Windows.Forms.Label
        Me.LocationTx = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.TextBox1 = New POD6.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.EmailLbl = New System.Windows.Forms.Label
        Me.PhoneLbl = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LastNameTx = New System.Windows.Forms.Label
        Me.FirstNameTx = New System.Windows.Forms.Label
        Me.LocationLblTx = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ScanConPanel = New System.Windows.Forms.Panel
        Me.ScanTx = New System.Windows.Forms.TextBox
        Me.ScanListTx = New System.Windows.Forms.ListBox
        Me.ScanLbl = New System.Windows.Forms.Label
        Me.SenderPanel = New System.Windows.Forms.Panel
        Me.SenderPB = New System.Windows.Forms.PictureBox
        Me.SenderTx = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.PackageTypePanel = New System.Windows.Forms.Panel
        Me.PackagePB = New System.Windows.Forms.PictureBox
        Me.PackageTypeTx = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ServiceLevelPanel = New System.Windows.Forms.Panel
        Me.ServiceLevelPB = New System.Windows.Forms.PictureBox
        Me.ServiceLevelTx = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CourierPanel = New System.Windows.Forms.Panel
        Me.CourierPB = New System.Windows.Forms.PictureBox
        Me.CourierTx = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.RectAtPanel = New System.Windows.Forms.Panel
        Me.RecvPB = New System.Windows.Forms.PictureBox
        Me.RecvAt = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.RecptPanel = New System.Windows.Forms.Panel
        Me.SearchCmd = New System.Windows.Forms.Button
        Me.SearchTx = New POD6.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Grid = New System.Windows.Forms.DataGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4.SuspendLayout()
        Me.Footer.SuspendLayout()
        Me.Base.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.ScanConPanel.SuspendLayout()
        Me.SenderPanel.SuspendLayout()
        Me.PackageTypePanel.SuspendLayout()
        Me.ServiceLevelPanel.SuspendLayout()
        Me.CourierPanel.SuspendLayout()
        Me.RectAtPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.RecptPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TitleTx)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(296, 39)
        '
        'TitleTx
        '
        Me.TitleTx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TitleTx.Location = New System.Drawing.Point(10, 10)
        Me.TitleTx.Name = "TitleTx"
        Me.TitleTx.Size = New System.Drawing.Size(273, 19)
        Me.TitleTx.Text = "Receive Incoming Item"
        Me.TitleTx.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Silver
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 37)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(296, 2)
        '
        'Footer
        '
        Me.Footer.Controls.Add(Me.CancelCmd)
        Me.Footer.Controls.Add(Me.ReTakeCmdSeperator)
        Me.Footer.Controls.Add(Me.NextCmd)
        Me.Footer.Controls.Add(Me.Panel3)
        Me.Footer.Controls.Add(Me.Panel5)
        Me.Footer.Controls.Add(Me.Panel12)
        Me.Footer.Controls.Add(Me.Panel2)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Location = New System.Drawing.Point(0, 1241)
        Me.Footer.Name = "Footer"
        Me.Footer.Size = New System.Drawing.Size(296, 39)
        '
        'CancelCmd
        '
        Me.CancelCmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelCmd.Location = New System.Drawing.Point(4, 4)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.Size = New System.Drawing.Size(150, 31)
        Me.CancelCmd.TabIndex = 0
        Me.CancelCmd.Text = "Cancel"
        '
        'ReTakeCmdSeperator
        '
        Me.ReTakeCmdSeperator.Dock = System.Windows.Forms.DockStyle.Right
        Me.ReTakeCmdSeperator.Location = New System.Drawing.Point(154, 4)
        Me.ReTakeCmdSeperator.Name = "ReTakeCmdSeperator"
        Me.ReTakeCmdSeperator.Size = New System.Drawing.Size(4, 31)
        '
        'NextCmd
        '
        Me.NextCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.NextCmd.Location = New System.Drawing.Point(158, 4)
        Me.NextCmd.Name = "NextCmd"
        Me.NextCmd.Size = New System.Drawing.Size(134, 31)
        Me.NextCmd.TabIndex = 4
        Me.NextCmd.Text = "Next"
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(4, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(288, 4)
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(292, 4)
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
        Me.Panel2.Size = New System.Drawing.Size(296, 4)
        '
        'Base
        '
        Me.Base.AutoScroll = True
        Me.Base.Controls.Add(Me.Panel14)
        Me.Base.Controls.Add(Me.Panel15)
        Me.Base.Controls.Add(Me.Panel13)
        Me.Base.Controls.Add(Me.ScanConPanel)
        Me.Base.Controls.Add(Me.SenderPanel)
        Me.Base.Controls.Add(Me.PackageTypePanel)
        Me.Base.Controls.Add(Me.ServiceLevelPanel)
        Me.Base.Controls.Add(Me.CourierPanel)
        Me.Base.Controls.Add(Me.RectAtPanel)
        Me.Base.Controls.Add(Me.Panel1)
        Me.Base.Controls.Add(Me.RecptPanel)
        Me.Base.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Base.Location = New System.Drawing.Point(0, 39)
        Me.Base.Name = "Base"
        Me.Base.Size = New System.Drawing.Size(296, 1202)
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.PacksLbl)
        Me.Panel14.Controls.Add(Me.Label24)
        Me.Panel14.Controls.Add(Me.EmailAddrLbl)
        Me.Panel14.Controls.Add(Me.PhoneNumLbl)
        Me.Panel14.Controls.Add(Me.Label15)
        Me.Panel14.Controls.Add(Me.Label16)
        Me.Panel14.Controls.Add(Me.lastNameLbl)
        Me.Panel14.Controls.Add(Me.FirstNameLbl)
        Me.Panel14.Controls.Add(Me.LocationTx)
        Me.Panel14.Controls.Add(Me.Label20)
        Me.Panel14.Controls.Add(Me.Label21)
        Me.Panel14.Controls.Add(Me.Label22)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 1046)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(283, 220)
        Me.Panel14.Tag = "5"
        '
        'PacksLbl
        '
        Me.PacksLbl.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PacksLbl.Location = New System.Drawing.Point(88, 42)
        Me.PacksLbl.Name = "PacksLbl"
        Me.PacksLbl.Size = New System.Drawing.Size(165, 20)
        Me.PacksLbl.Text = "0"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.Location = New System.Drawing.Point(11, 42)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(71, 20)
        Me.Label24.Text = "Packages:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EmailAddrLbl
        '
        Me.EmailAddrLbl.Location = New System.Drawing.Point(88, 131)
        Me.EmailAddrLbl.Name = "EmailAddrLbl"
        Me.EmailAddrLbl.Size = New System.Drawing.Size(165, 20)
        Me.EmailAddrLbl.Text = "john.smith@mail.example"
        '
        'PhoneNumLbl
        '
        Me.PhoneNumLbl.Location = New System.Drawing.Point(88, 109)
        Me.PhoneNumLbl.Name = "PhoneNumLbl"
        Me.PhoneNumLbl.Size = New System.Drawing.Size(165, 20)
        Me.PhoneNumLbl.Text = "01234567890"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(11, 131)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 20)
        Me.Label15.Text = "Email:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(11, 109)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 20)
        Me.Label16.Text = "Phone:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lastNameLbl
        '
        Me.lastNameLbl.Location = New System.Drawing.Point(88, 87)
        Me.lastNameLbl.Name = "lastNameLbl"
        Me.lastNameLbl.Size = New System.Drawing.Size(165, 20)
        Me.lastNameLbl.Text = "Smith"
        '
        'FirstNameLbl
        '
        Me.FirstNameLbl.Location = New System.Drawing.Point(88, 65)
        Me.FirstNameLbl.Name = "FirstNameLbl"
        Me.FirstNameLbl.Size = New System.Drawing.Size(165, 20)
        Me.FirstNameLbl.Text = "John"
        '
        'LocationTx
        '
        Me.LocationTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocationTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LocationTx.Location = New System.Drawing.Point(23, 159)
        Me.LocationTx.Name = "LocationTx"
        Me.LocationTx.Size = New System.Drawing.Size(238, 43)
        Me.LocationTx.Text = "Unknown Location"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(11, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 20)
        Me.Label20.Text = "Last Name:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(11, 65)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 20)
        Me.Label21.Text = "First Name:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.Location = New System.Drawing.Point(9, 14)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(243, 20)
        Me.Label22.Text = "Summary"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.TextBox1)
        Me.Panel15.Controls.Add(Me.CheckBox1)
        Me.Panel15.Controls.Add(Me.Label12)
        Me.Panel15.Controls.Add(Me.Label31)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 826)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(283, 220)
        Me.Panel15.Tag = "4"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(14, 105)
        Me.TextBox1.MultiLine = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(255, 95)
        Me.TextBox1.TabIndex = 16
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.Location = New System.Drawing.Point(11, 44)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(208, 20)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "Recipient To Collect"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(11, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 20)
        Me.Label12.Text = "Remarks:"
        '
        'Label31
        '
        Me.Label31.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label31.Location = New System.Drawing.Point(9, 14)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(243, 20)
        Me.Label31.Text = "Finally"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.EmailLbl)
        Me.Panel13.Controls.Add(Me.PhoneLbl)
        Me.Panel13.Controls.Add(Me.Label13)
        Me.Panel13.Controls.Add(Me.Label14)
        Me.Panel13.Controls.Add(Me.LastNameTx)
        Me.Panel13.Controls.Add(Me.FirstNameTx)
        Me.Panel13.Controls.Add(Me.LocationLblTx)
        Me.Panel13.Controls.Add(Me.Label10)
        Me.Panel13.Controls.Add(Me.Label9)
        Me.Panel13.Controls.Add(Me.Label7)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 627)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(283, 199)
        Me.Panel13.Tag = "1"
        '
        'EmailLbl
        '
        Me.EmailLbl.Location = New System.Drawing.Point(88, 110)
        Me.EmailLbl.Name = "EmailLbl"
        Me.EmailLbl.Size = New System.Drawing.Size(178, 31)
        Me.EmailLbl.Text = "john.smith@mail.example"
        '
        'PhoneLbl
        '
        Me.PhoneLbl.Location = New System.Drawing.Point(88, 88)
        Me.PhoneLbl.Name = "PhoneLbl"
        Me.PhoneLbl.Size = New System.Drawing.Size(178, 20)
        Me.PhoneLbl.Text = "01234567890"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(11, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 20)
        Me.Label13.Text = "Email:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(11, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 20)
        Me.Label14.Text = "Phone:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LastNameTx
        '
        Me.LastNameTx.Location = New System.Drawing.Point(88, 66)
        Me.LastNameTx.Name = "LastNameTx"
        Me.LastNameTx.Size = New System.Drawing.Size(178, 20)
        Me.LastNameTx.Text = "Smith"
        '
        'FirstNameTx
        '
        Me.FirstNameTx.Location = New System.Drawing.Point(88, 44)
        Me.FirstNameTx.Name = "FirstNameTx"
        Me.FirstNameTx.Size = New System.Drawing.Size(178, 20)
        Me.FirstNameTx.Text = "John"
        '
        'LocationLblTx
        '
        Me.LocationLblTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocationLblTx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LocationLblTx.Location = New System.Drawing.Point(23, 144)
        Me.LocationLblTx.Name = "LocationLblTx"
        Me.LocationLblTx.Size = New System.Drawing.Size(238, 43)
        Me.LocationLblTx.Text = "Unknown Location"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(11, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 20)
        Me.Label10.Text = "Last Name:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(11, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 20)
        Me.Label9.Text = "First Name:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(9, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(243, 20)
        Me.Label7.Text = "Confirm Recipient"
        '
        'ScanConPanel
        '
        Me.ScanConPanel.Controls.Add(Me.ScanTx)
        Me.ScanConPanel.Controls.Add(Me.ScanListTx)
        Me.ScanConPanel.Controls.Add(Me.ScanLbl)
        Me.ScanConPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScanConPanel.Location = New System.Drawing.Point(0, 428)
        Me.ScanConPanel.Name = "ScanConPanel"
        Me.ScanConPanel.Size = New System.Drawing.Size(283, 199)
        Me.ScanConPanel.Tag = "3"
        '
        'ScanTx
        '
        Me.ScanTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanTx.Location = New System.Drawing.Point(9, 43)
        Me.ScanTx.Name = "ScanTx"
        Me.ScanTx.Size = New System.Drawing.Size(266, 21)
        Me.ScanTx.TabIndex = 5
        '
        'ScanListTx
        '
        Me.ScanListTx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanListTx.Location = New System.Drawing.Point(9, 71)
        Me.ScanListTx.Name = "ScanListTx"
        Me.ScanListTx.Size = New System.Drawing.Size(266, 114)
        Me.ScanListTx.TabIndex = 4
        '
        'ScanLbl
        '
        Me.ScanLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanLbl.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ScanLbl.Location = New System.Drawing.Point(9, 14)
        Me.ScanLbl.Name = "ScanLbl"
        Me.ScanLbl.Size = New System.Drawing.Size(243, 20)
        Me.ScanLbl.Text = "Scan Consignments"
        '
        'SenderPanel
        '
        Me.SenderPanel.Controls.Add(Me.SenderPB)
        Me.SenderPanel.Controls.Add(Me.SenderTx)
        Me.SenderPanel.Controls.Add(Me.Label6)
        Me.SenderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SenderPanel.Location = New System.Drawing.Point(0, 397)
        Me.SenderPanel.Name = "SenderPanel"
        Me.SenderPanel.Size = New System.Drawing.Size(283, 31)
        Me.SenderPanel.Tag = "2"
        '
        'SenderPB
        '
        Me.SenderPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SenderPB.Image = CType(resources.GetObject("SenderPB.Image"), System.Drawing.Image)
        Me.SenderPB.Location = New System.Drawing.Point(258, 9)
        Me.SenderPB.Name = "SenderPB"
        Me.SenderPB.Size = New System.Drawing.Size(16, 16)
        Me.SenderPB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'SenderTx
        '
        Me.SenderTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SenderTx.Location = New System.Drawing.Point(100, 5)
        Me.SenderTx.Name = "SenderTx"
        Me.SenderTx.Size = New System.Drawing.Size(152, 22)
        Me.SenderTx.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 20)
        Me.Label6.Text = "Sender:"
        '
        'PackageTypePanel
        '
        Me.PackageTypePanel.Controls.Add(Me.PackagePB)
        Me.PackageTypePanel.Controls.Add(Me.PackageTypeTx)
        Me.PackageTypePanel.Controls.Add(Me.Label5)
        Me.PackageTypePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PackageTypePanel.Location = New System.Drawing.Point(0, 366)
        Me.PackageTypePanel.Name = "PackageTypePanel"
        Me.PackageTypePanel.Size = New System.Drawing.Size(283, 31)
        Me.PackageTypePanel.Tag = "2"
        '
        'PackagePB
        '
        Me.PackagePB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PackagePB.Image = CType(resources.GetObject("PackagePB.Image"), System.Drawing.Image)
        Me.PackagePB.Location = New System.Drawing.Point(258, 6)
        Me.PackagePB.Name = "PackagePB"
        Me.PackagePB.Size = New System.Drawing.Size(16, 16)
        Me.PackagePB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PackageTypeTx
        '
        Me.PackageTypeTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PackageTypeTx.Location = New System.Drawing.Point(100, 4)
        Me.PackageTypeTx.Name = "PackageTypeTx"
        Me.PackageTypeTx.Size = New System.Drawing.Size(152, 22)
        Me.PackageTypeTx.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 20)
        Me.Label5.Text = "Package Type:"
        '
        'ServiceLevelPanel
        '
        Me.ServiceLevelPanel.Controls.Add(Me.ServiceLevelPB)
        Me.ServiceLevelPanel.Controls.Add(Me.ServiceLevelTx)
        Me.ServiceLevelPanel.Controls.Add(Me.Label4)
        Me.ServiceLevelPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ServiceLevelPanel.Location = New System.Drawing.Point(0, 335)
        Me.ServiceLevelPanel.Name = "ServiceLevelPanel"
        Me.ServiceLevelPanel.Size = New System.Drawing.Size(283, 31)
        Me.ServiceLevelPanel.Tag = "2"
        '
        'ServiceLevelPB
        '
        Me.ServiceLevelPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServiceLevelPB.Image = CType(resources.GetObject("ServiceLevelPB.Image"), System.Drawing.Image)
        Me.ServiceLevelPB.Location = New System.Drawing.Point(258, 9)
        Me.ServiceLevelPB.Name = "ServiceLevelPB"
        Me.ServiceLevelPB.Size = New System.Drawing.Size(16, 16)
        Me.ServiceLevelPB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ServiceLevelTx
        '
        Me.ServiceLevelTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServiceLevelTx.Location = New System.Drawing.Point(100, 5)
        Me.ServiceLevelTx.Name = "ServiceLevelTx"
        Me.ServiceLevelTx.Size = New System.Drawing.Size(152, 22)
        Me.ServiceLevelTx.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 20)
        Me.Label4.Text = "Service Level:"
        '
        'CourierPanel
        '
        Me.CourierPanel.Controls.Add(Me.CourierPB)
        Me.CourierPanel.Controls.Add(Me.CourierTx)
        Me.CourierPanel.Controls.Add(Me.Label3)
        Me.CourierPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CourierPanel.Location = New System.Drawing.Point(0, 304)
        Me.CourierPanel.Name = "CourierPanel"
        Me.CourierPanel.Size = New System.Drawing.Size(283, 31)
        Me.CourierPanel.Tag = "2"
        '
        'CourierPB
        '
        Me.CourierPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CourierPB.Image = CType(resources.GetObject("CourierPB.Image"), System.Drawing.Image)
        Me.CourierPB.Location = New System.Drawing.Point(258, 8)
        Me.CourierPB.Name = "CourierPB"
        Me.CourierPB.Size = New System.Drawing.Size(16, 16)
        Me.CourierPB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'CourierTx
        '
        Me.CourierTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CourierTx.Location = New System.Drawing.Point(100, 5)
        Me.CourierTx.Name = "CourierTx"
        Me.CourierTx.Size = New System.Drawing.Size(151, 22)
        Me.CourierTx.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 20)
        Me.Label3.Text = "Courier:"
        '
        'RectAtPanel
        '
        Me.RectAtPanel.Controls.Add(Me.RecvPB)
        Me.RectAtPanel.Controls.Add(Me.RecvAt)
        Me.RectAtPanel.Controls.Add(Me.Label2)
        Me.RectAtPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RectAtPanel.Location = New System.Drawing.Point(0, 273)
        Me.RectAtPanel.Name = "RectAtPanel"
        Me.RectAtPanel.Size = New System.Drawing.Size(283, 31)
        Me.RectAtPanel.Tag = "2"
        '
        'RecvPB
        '
        Me.RecvPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RecvPB.Image = CType(resources.GetObject("RecvPB.Image"), System.Drawing.Image)
        Me.RecvPB.Location = New System.Drawing.Point(258, 7)
        Me.RecvPB.Name = "RecvPB"
        Me.RecvPB.Size = New System.Drawing.Size(16, 16)
        Me.RecvPB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'RecvAt
        '
        Me.RecvAt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RecvAt.Location = New System.Drawing.Point(100, 4)
        Me.RecvAt.Name = "RecvAt"
        Me.RecvAt.Size = New System.Drawing.Size(152, 22)
        Me.RecvAt.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 20)
        Me.Label2.Text = "Received At:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 242)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(283, 31)
        Me.Panel1.Tag = "2"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(9, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 20)
        '
        'RecptPanel
        '
        Me.RecptPanel.Controls.Add(Me.SearchCmd)
        Me.RecptPanel.Controls.Add(Me.SearchTx)
        Me.RecptPanel.Controls.Add(Me.Label11)
        Me.RecptPanel.Controls.Add(Me.Grid)
        Me.RecptPanel.Controls.Add(Me.Label1)
        Me.RecptPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RecptPanel.Location = New System.Drawing.Point(0, 0)
        Me.RecptPanel.Name = "RecptPanel"
        Me.RecptPanel.Size = New System.Drawing.Size(283, 242)
        Me.RecptPanel.Tag = "0"
        '
        'SearchCmd
        '
        Me.SearchCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchCmd.Location = New System.Drawing.Point(222, 26)
        Me.SearchCmd.Name = "SearchCmd"
        Me.SearchCmd.Size = New System.Drawing.Size(58, 25)
        Me.SearchCmd.TabIndex = 5
        Me.SearchCmd.Text = "Search"
        '
        'SearchTx
        '
        Me.SearchTx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTx.Location = New System.Drawing.Point(63, 26)
        Me.SearchTx.Name = "SearchTx"
        Me.SearchTx.Size = New System.Drawing.Size(155, 27)
        Me.SearchTx.TabIndex = 4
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
        Me.Grid.Size = New System.Drawing.Size(277, 182)
        Me.Grid.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 20)
        Me.Label1.Text = "Search / Select Recipient"
        '
        'IncomingView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Base)
        Me.Controls.Add(Me.Footer)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "IncomingView"
        Me.Size = New System.Drawing.Size(296, 1280)
        Me.Panel4.ResumeLayout(False)
        Me.Footer.ResumeLayout(False)
        Me.Base.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.ScanConPanel.ResumeLayout(False)
        Me.SenderPanel.ResumeLayout(False)
        Me.PackageTypePanel.ResumeLayout(False)
        Me.ServiceLevelPanel.ResumeLayout(False)
        Me.CourierPanel.ResumeLayout(False)
        Me.RectAtPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.RecptPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TitleTx As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents CancelCmd As POD6.GDIButton
    Friend WithEvents ReTakeCmdSeperator As System.Windows.Forms.Panel
    Friend WithEvents NextCmd As POD6.GDIButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Base As System.Windows.Forms.Panel
    Friend WithEvents ScanConPanel As System.Windows.Forms.Panel
    Friend WithEvents ScanTx As System.Windows.Forms.TextBox
    Friend WithEvents ScanListTx As System.Windows.Forms.ListBox
    Friend WithEvents ScanLbl As System.Windows.Forms.Label
    Friend WithEvents SenderPanel As System.Windows.Forms.Panel
    Friend WithEvents SenderTx As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PackageTypePanel As System.Windows.Forms.Panel
    Friend WithEvents PackageTypeTx As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ServiceLevelPanel As System.Windows.Forms.Panel
    Friend WithEvents ServiceLevelTx As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CourierPanel As System.Windows.Forms.Panel
    Friend WithEvents CourierTx As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RectAtPanel As System.Windows.Forms.Panel
    Friend WithEvents RecvAt As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RecptPanel As System.Windows.Forms.Panel
    Friend WithEvents Grid As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents LastNameTx As System.Windows.Forms.Label
    Friend WithEvents FirstNameTx As System.Windows.Forms.Label
    Friend WithEvents LocationLblTx As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents EmailLbl As System.Windows.Forms.Label
    Friend WithEvents PhoneLbl As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents PacksLbl As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents EmailAddrLbl As System.Windows.Forms.Label
    Friend WithEvents PhoneNumLbl As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lastNameLbl As System.Windows.Forms.Label
    Friend WithEvents FirstNameLbl As System.Windows.Forms.Label
    Friend WithEvents LocationTx As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents SenderPB As System.Windows.Forms.PictureBox
    Friend WithEvents PackagePB As System.Windows.Forms.PictureBox
    Friend WithEvents ServiceLevelPB As System.Windows.Forms.PictureBox
    Friend WithEvents CourierPB As System.Windows.Forms.PictureBox
    Friend WithEvents RecvPB As System.Windows.Forms.PictureBox
    Friend WithEvents SearchTx As POD6.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SearchCmd As System.Windows.Forms.Button
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As POD6.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
