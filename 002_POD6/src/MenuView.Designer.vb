<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuView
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
        Me.Slider = New POD6.CanvasSlider
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Slider.SuspendLayout()
        Me.SuspendLayout()
        '
        'Slider
        '
        Me.Slider.BackColor = System.Drawing.Color.Black
        Me.Slider.Controls.Add(Me.Panel3)
        Me.Slider.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Slider.Location = New System.Drawing.Point(0, 0)
        Me.Slider.Name = "Slider"
        Me.Slider.Size = New System.Drawing.Size(150, 150)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 2)
        '
        'MenuView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.Slider)
        Me.Name = "MenuView"
        Me.Slider.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Slider As POD6.CanvasSlider
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

End Class
