<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GPSSearchControl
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
        Me.tvGPS = New System.Windows.Forms.TreeView()
        Me.txtRadius = New System.Windows.Forms.TextBox()
        Me.lblGPSRadius = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblCurrentLatLabel = New System.Windows.Forms.Label()
        Me.lblCurrentLonLabel = New System.Windows.Forms.Label()
        Me.lblCurrentLat = New System.Windows.Forms.Label()
        Me.lblCurrentLon = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'tvGPS
        '
        Me.tvGPS.Location = New System.Drawing.Point(9, 39)
        Me.tvGPS.Name = "tvGPS"
        Me.tvGPS.Size = New System.Drawing.Size(218, 181)
        Me.tvGPS.TabIndex = 0
        '
        'txtRadius
        '
        Me.txtRadius.BackColor = System.Drawing.SystemColors.Control
        Me.txtRadius.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRadius.Enabled = False
        Me.txtRadius.Location = New System.Drawing.Point(120, 10)
        Me.txtRadius.Name = "txtRadius"
        Me.txtRadius.Size = New System.Drawing.Size(40, 23)
        Me.txtRadius.TabIndex = 1
        '
        'lblGPSRadius
        '
        Me.lblGPSRadius.Location = New System.Drawing.Point(9, 11)
        Me.lblGPSRadius.Name = "lblGPSRadius"
        Me.lblGPSRadius.Size = New System.Drawing.Size(117, 20)
        Me.lblGPSRadius.Text = "Search Radius (ft)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(142, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 27)
        Me.btnCancel.TabIndex = 65
        Me.btnCancel.Text = "Back"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(9, 269)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 27)
        Me.btnOK.TabIndex = 64
        Me.btnOK.Text = "OK"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(166, 7)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(61, 27)
        Me.btnRefresh.TabIndex = 67
        Me.btnRefresh.Text = "Refresh"
        '
        'lblCurrentLatLabel
        '
        Me.lblCurrentLatLabel.Location = New System.Drawing.Point(9, 223)
        Me.lblCurrentLatLabel.Name = "lblCurrentLatLabel"
        Me.lblCurrentLatLabel.Size = New System.Drawing.Size(109, 20)
        Me.lblCurrentLatLabel.Text = "Current Lat."
        '
        'lblCurrentLonLabel
        '
        Me.lblCurrentLonLabel.Location = New System.Drawing.Point(9, 245)
        Me.lblCurrentLonLabel.Name = "lblCurrentLonLabel"
        Me.lblCurrentLonLabel.Size = New System.Drawing.Size(85, 20)
        Me.lblCurrentLonLabel.Text = "Current Lon."
        '
        'lblCurrentLat
        '
        Me.lblCurrentLat.Location = New System.Drawing.Point(100, 223)
        Me.lblCurrentLat.Name = "lblCurrentLat"
        Me.lblCurrentLat.Size = New System.Drawing.Size(127, 20)
        '
        'lblCurrentLon
        '
        Me.lblCurrentLon.Location = New System.Drawing.Point(100, 245)
        Me.lblCurrentLon.Name = "lblCurrentLon"
        Me.lblCurrentLon.Size = New System.Drawing.Size(127, 20)
        '
        'GPSSearchControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.lblCurrentLon)
        Me.Controls.Add(Me.lblCurrentLat)
        Me.Controls.Add(Me.lblCurrentLonLabel)
        Me.Controls.Add(Me.lblCurrentLatLabel)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtRadius)
        Me.Controls.Add(Me.lblGPSRadius)
        Me.Controls.Add(Me.tvGPS)
        Me.Name = "GPSSearchControl"
        Me.Size = New System.Drawing.Size(240, 300)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvGPS As System.Windows.Forms.TreeView
    Friend WithEvents txtRadius As System.Windows.Forms.TextBox
    Friend WithEvents lblGPSRadius As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblCurrentLatLabel As System.Windows.Forms.Label
    Friend WithEvents lblCurrentLonLabel As System.Windows.Forms.Label
    Friend WithEvents lblCurrentLat As System.Windows.Forms.Label
    Friend WithEvents lblCurrentLon As System.Windows.Forms.Label

End Class
