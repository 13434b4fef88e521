<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GpsControl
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
        Me.components = New System.ComponentModel.Container
        Me.tmrGPS = New System.Windows.Forms.Timer(Me.components)
        Me.lblPosition = New System.Windows.Forms.Label
        Me.PictureBoxFlashIn = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'tmrGPS
        '
        Me.tmrGPS.Interval = 1000
        '
        'lblPosition
        '
        Me.lblPosition.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblPosition.Location = New System.Drawing.Point(0, 3)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(220, 16)
        Me.lblPosition.Text = "GPS"
        '
        'PictureBoxFlashIn
        '
        Me.PictureBoxFlashIn.BackColor = System.Drawing.Color.Orange
        Me.PictureBoxFlashIn.Location = New System.Drawing.Point(222, 2)
        Me.PictureBoxFlashIn.Name = "PictureBoxFlashIn"
        Me.PictureBoxFlashIn.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxFlashIn.Visible = False
        '
        'GpsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.lblPosition)
        Me.Controls.Add(Me.PictureBoxFlashIn)
        Me.Name = "GpsControl"
        Me.Size = New System.Drawing.Size(240, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrGPS As System.Windows.Forms.Timer
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents PictureBoxFlashIn As System.Windows.Forms.PictureBox

End Class
