<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimePicker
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
        Me.HH = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MM = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'HH
        '
        Me.HH.Dock = System.Windows.Forms.DockStyle.Left
        Me.HH.Location = New System.Drawing.Point(0, 0)
        Me.HH.Name = "HH"
        Me.HH.Size = New System.Drawing.Size(61, 22)
        Me.HH.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(61, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(5, 23)
        '
        'MM
        '
        Me.MM.Dock = System.Windows.Forms.DockStyle.Left
        Me.MM.Location = New System.Drawing.Point(66, 0)
        Me.MM.Name = "MM"
        Me.MM.Size = New System.Drawing.Size(56, 22)
        Me.MM.TabIndex = 2
        '
        'TimePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.MM)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.HH)
        Me.Name = "TimePicker"
        Me.Size = New System.Drawing.Size(126, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HH As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MM As System.Windows.Forms.ComboBox
End Class
