<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegForm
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
        Me.ProdID = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CancelCmd = New System.Windows.Forms.Button
        Me.OKCmd = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Serialtx = New SmartUI.KeyBoardTextBox
        Me.Base = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'ProdID
        '
        Me.ProdID.Location = New System.Drawing.Point(17, 145)
        Me.ProdID.Name = "ProdID"
        Me.ProdID.ReadOnly = True
        Me.ProdID.Size = New System.Drawing.Size(209, 21)
        Me.ProdID.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(17, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(188, 100)
        Me.Label4.Text = "Northwind Input Devices" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tel: +(0)1632 960000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fax: +(0)1632 960001" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E-Mail:" & _
            " enquiries@northwind-input.example"
        '
        'CancelCmd
        '
        Me.CancelCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelCmd.Location = New System.Drawing.Point(4, 256)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.Size = New System.Drawing.Size(115, 35)
        Me.CancelCmd.TabIndex = 16
        Me.CancelCmd.Text = "Cancel"
        '
        'OKCmd
        '
        Me.OKCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKCmd.Location = New System.Drawing.Point(124, 256)
        Me.OKCmd.Name = "OKCmd"
        Me.OKCmd.Size = New System.Drawing.Size(113, 35)
        Me.OKCmd.TabIndex = 15
        Me.OKCmd.Text = "OK"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(17, 181)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Product Key:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(17, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Product ID:"
        '
        'Serialtx
        '
        Me.Serialtx.Location = New System.Drawing.Point(17, 205)
        Me.Serialtx.Name = "Serialtx"
        Me.Serialtx.Size = New System.Drawing.Size(209, 28)
        Me.Serialtx.TabIndex = 21
        Me.Serialtx.Tag = "PRODUCT_KEY_PLACEHOLDER"
        '
        'Base
        '
        Me.Base.Location = New System.Drawing.Point(224, 14)
        Me.Base.Name = "Base"
        Me.Base.Size = New System.Drawing.Size(10, 10)
        Me.Base.Visible = False
        '
        'RegForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.Base)
        Me.Controls.Add(Me.Serialtx)
        Me.Controls.Add(Me.ProdID)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CancelCmd)
        Me.Controls.Add(Me.OKCmd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "RegForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProdID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CancelCmd As System.Windows.Forms.Button
    Friend WithEvents OKCmd As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Serialtx As SmartUI.KeyBoardTextBox
    Friend WithEvents Base As System.Windows.Forms.Panel
End Class
