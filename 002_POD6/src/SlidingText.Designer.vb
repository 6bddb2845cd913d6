<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SlidingText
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
        Me.TextLabel = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.BackColor = System.Drawing.Color.White
        Me.TextLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextLabel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TextLabel.Location = New System.Drawing.Point(0, 0)
        Me.TextLabel.Multiline = True
        Me.TextLabel.Name = "TextLabel"
        Me.TextLabel.ReadOnly = True
        Me.TextLabel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextLabel.Size = New System.Drawing.Size(150, 150)
        Me.TextLabel.TabIndex = 0
        Me.TextLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SlidingText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TextLabel)
        Me.Name = "SlidingText"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextLabel As System.Windows.Forms.TextBox

End Class
