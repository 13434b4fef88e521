<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrqChart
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.HScroll = New System.Windows.Forms.HScrollBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(190, 132)
        '
        'HScroll
        '
        Me.HScroll.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScroll.LargeChange = 1
        Me.HScroll.Location = New System.Drawing.Point(0, 132)
        Me.HScroll.Name = "HScroll"
        Me.HScroll.Size = New System.Drawing.Size(190, 18)
        Me.HScroll.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 20)
        Me.Label1.Text = Translation.Translate("TRQ Chart")
        '
        'TrqChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.HScroll)
        Me.Controls.Add(Me.Label1)
        Me.Name = "TrqChart"
        Me.Size = New System.Drawing.Size(190, 150)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents HScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
