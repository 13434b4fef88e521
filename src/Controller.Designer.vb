<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Controller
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
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrControl = New System.Windows.Forms.Timer(Me.components)
        Me.lblMachine = New System.Windows.Forms.Label
        Me.TurnGauge = New Vitals_Mobile.TurnGauge
        Me.lblTorque = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.cbMode = New Vitals_Mobile.CapButton
        Me.cbLimit = New Vitals_Mobile.CapButton
        Me.btnLeft = New Vitals_Mobile.TapButton
        Me.btnStart = New Vitals_Mobile.StartButton
        Me.btnRight = New Vitals_Mobile.TapButton
        Me.btnDown = New Vitals_Mobile.TapButton
        Me.btnUp = New Vitals_Mobile.TapButton
        Me.btnReset = New Vitals_Mobile.TapButton
        Me.btnChart = New Vitals_Mobile.TapButton
        Me.btnMenu = New Vitals_Mobile.TapButton
        Me.SuspendLayout()
        '
        'SerialPort
        '
        Me.SerialPort.BaudRate = 9600
        '
        'tmrControl
        '
        Me.tmrControl.Interval = 200
        '
        'lblMachine
        '
        Me.lblMachine.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblMachine.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblMachine.Location = New System.Drawing.Point(0, 2)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(240, 20)
        '
        'TurnGauge
        '
        Me.TurnGauge.Location = New System.Drawing.Point(0, 25)
        Me.TurnGauge.Name = "TurnGauge"
        Me.TurnGauge.Size = New System.Drawing.Size(240, 28)
        '
        'lblTorque
        '
        Me.lblTorque.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblTorque.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTorque.Location = New System.Drawing.Point(0, 56)
        Me.lblTorque.Name = "lblTorque"
        Me.lblTorque.Size = New System.Drawing.Size(240, 30)
        '
        'lblStatus
        '
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblStatus.Location = New System.Drawing.Point(0, 88)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(240, 20)
        '
        'cbMode
        '
        Me.cbMode.Caption = "Mode"
        Me.cbMode.Location = New System.Drawing.Point(5, 110)
        Me.cbMode.Name = "cbMode"
        Me.cbMode.Size = New System.Drawing.Size(109, 50)
        '
        'cbLimit
        '
        Me.cbLimit.Caption = "Limit"
        Me.cbLimit.Location = New System.Drawing.Point(126, 110)
        Me.cbLimit.Name = "cbLimit"
        Me.cbLimit.Size = New System.Drawing.Size(109, 50)
        '
        'btnLeft
        '
        Me.btnLeft.Caption = "Left"
        Me.btnLeft.BackColor = System.Drawing.Color.Gainsboro
        Me.btnLeft.Location = New System.Drawing.Point(5, 165)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(75, 45)
        '
        'btnStart
        '
        Me.btnStart.Caption = "Start"
        Me.btnStart.BackColor = System.Drawing.Color.Gainsboro
        Me.btnStart.Location = New System.Drawing.Point(82, 165)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(76, 45)
        '
        'btnRight
        '
        Me.btnRight.Caption = "Right"
        Me.btnRight.BackColor = System.Drawing.Color.Gainsboro
        Me.btnRight.Location = New System.Drawing.Point(160, 165)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(75, 45)
        '
        'btnDown
        '
        Me.btnDown.Caption = "Down"
        Me.btnDown.BackColor = System.Drawing.Color.Gainsboro
        Me.btnDown.Location = New System.Drawing.Point(5, 215)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(55, 35)
        '
        'btnUp
        '
        Me.btnUp.Caption = "Up"
        Me.btnUp.BackColor = System.Drawing.Color.Gainsboro
        Me.btnUp.Location = New System.Drawing.Point(62, 215)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(55, 35)
        '
        'btnReset
        '
        Me.btnReset.Caption = "Reset"
        Me.btnReset.BackColor = System.Drawing.Color.Gainsboro
        Me.btnReset.Location = New System.Drawing.Point(119, 215)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(55, 35)
        '
        'btnChart
        '
        Me.btnChart.Caption = "Chart"
        Me.btnChart.BackColor = System.Drawing.Color.Gainsboro
        Me.btnChart.Location = New System.Drawing.Point(176, 215)
        Me.btnChart.Name = "btnChart"
        Me.btnChart.Size = New System.Drawing.Size(59, 35)
        '
        'btnMenu
        '
        Me.btnMenu.Caption = "Menu"
        Me.btnMenu.BackColor = System.Drawing.Color.Gainsboro
        Me.btnMenu.Location = New System.Drawing.Point(5, 255)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(230, 35)
        '
        'Controller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.TurnGauge)
        Me.Controls.Add(Me.lblTorque)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cbMode)
        Me.Controls.Add(Me.cbLimit)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnChart)
        Me.Controls.Add(Me.btnMenu)
        Me.Name = "Controller"
        Me.Size = New System.Drawing.Size(240, 300)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents tmrControl As System.Windows.Forms.Timer
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents TurnGauge As Vitals_Mobile.TurnGauge
    Friend WithEvents lblTorque As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cbMode As Vitals_Mobile.CapButton
    Friend WithEvents cbLimit As Vitals_Mobile.CapButton
    Friend WithEvents btnLeft As Vitals_Mobile.TapButton
    Friend WithEvents btnStart As Vitals_Mobile.StartButton
    Friend WithEvents btnRight As Vitals_Mobile.TapButton
    Friend WithEvents btnDown As Vitals_Mobile.TapButton
    Friend WithEvents btnUp As Vitals_Mobile.TapButton
    Friend WithEvents btnReset As Vitals_Mobile.TapButton
    Friend WithEvents btnChart As Vitals_Mobile.TapButton
    Friend WithEvents btnMenu As Vitals_Mobile.TapButton

End Class
