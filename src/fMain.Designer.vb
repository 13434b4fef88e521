<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMain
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
        Me.pnlMenu = New System.Windows.Forms.Panel
        Me.btnController = New System.Windows.Forms.Button
        Me.btnActivities = New System.Windows.Forms.Button
        Me.btnGPSSearch = New System.Windows.Forms.Button
        Me.btnDataTransfer = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.btnFind = New System.Windows.Forms.Button
        Me.lstFind = New System.Windows.Forms.ListBox
        Controller = New Vitals_Mobile.Controller
        Me.ActivityList1 = New Vitals_Mobile.ActivityList
        Me.GPSSearchControl1 = New Vitals_Mobile.GPSSearchControl
        Me.DataTransfer1 = New Vitals_Mobile.DataTransfer
        Me.TrqChartForm1 = New Vitals_Mobile.TrqChartForm
        Me.DataForm = New Vitals_Mobile.DataForm
        GpsControl1 = New Vitals_Mobile.GpsControl
        Me.pnlMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMenu
        '
        Me.pnlMenu.BackColor = System.Drawing.Color.White
        Me.pnlMenu.Controls.Add(Me.btnController)
        Me.pnlMenu.Controls.Add(Me.btnActivities)
        Me.pnlMenu.Controls.Add(Me.btnGPSSearch)
        Me.pnlMenu.Controls.Add(Me.btnDataTransfer)
        Me.pnlMenu.Controls.Add(Me.btnAbout)
        Me.pnlMenu.Controls.Add(Me.txtFind)
        Me.pnlMenu.Controls.Add(Me.btnFind)
        Me.pnlMenu.Controls.Add(Me.lstFind)
        Me.pnlMenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(240, 300)
        '
        'btnController
        '
        Me.btnController.Location = New System.Drawing.Point(20, 10)
        Me.btnController.Name = "btnController"
        Me.btnController.Size = New System.Drawing.Size(200, 30)
        Me.btnController.TabIndex = 0
        Me.btnController.Text = Translation.Translate("Controller")
        '
        'btnActivities
        '
        Me.btnActivities.Location = New System.Drawing.Point(20, 45)
        Me.btnActivities.Name = "btnActivities"
        Me.btnActivities.Size = New System.Drawing.Size(200, 30)
        Me.btnActivities.TabIndex = 1
        Me.btnActivities.Text = Translation.Translate("Activities")
        '
        'btnGPSSearch
        '
        Me.btnGPSSearch.Location = New System.Drawing.Point(20, 80)
        Me.btnGPSSearch.Name = "btnGPSSearch"
        Me.btnGPSSearch.Size = New System.Drawing.Size(200, 30)
        Me.btnGPSSearch.TabIndex = 2
        Me.btnGPSSearch.Text = Translation.Translate("GPS Search")
        '
        'btnDataTransfer
        '
        Me.btnDataTransfer.Location = New System.Drawing.Point(20, 115)
        Me.btnDataTransfer.Name = "btnDataTransfer"
        Me.btnDataTransfer.Size = New System.Drawing.Size(200, 30)
        Me.btnDataTransfer.TabIndex = 3
        Me.btnDataTransfer.Text = Translation.Translate("Data Transfer")
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(20, 150)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(200, 30)
        Me.btnAbout.TabIndex = 4
        Me.btnAbout.Text = Translation.Translate("About")
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(20, 190)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(130, 23)
        Me.txtFind.TabIndex = 5
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(155, 188)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(65, 27)
        Me.btnFind.TabIndex = 6
        Me.btnFind.Text = Translation.Translate("Find")
        '
        'lstFind
        '
        Me.lstFind.Location = New System.Drawing.Point(20, 220)
        Me.lstFind.Name = "lstFind"
        Me.lstFind.Size = New System.Drawing.Size(200, 72)
        Me.lstFind.TabIndex = 7
        '
        'Controller
        '
        Controller.Location = New System.Drawing.Point(0, 0)
        Controller.Name = "Controller"
        Controller.Size = New System.Drawing.Size(240, 300)
        '
        'ActivityList1
        '
        Me.ActivityList1.Location = New System.Drawing.Point(0, 0)
        Me.ActivityList1.Name = "ActivityList1"
        Me.ActivityList1.Size = New System.Drawing.Size(240, 300)
        '
        'GPSSearchControl1
        '
        Me.GPSSearchControl1.Location = New System.Drawing.Point(0, 0)
        Me.GPSSearchControl1.Name = "GPSSearchControl1"
        Me.GPSSearchControl1.Size = New System.Drawing.Size(240, 300)
        '
        'DataTransfer1
        '
        Me.DataTransfer1.Location = New System.Drawing.Point(0, 0)
        Me.DataTransfer1.Name = "DataTransfer1"
        Me.DataTransfer1.Size = New System.Drawing.Size(240, 300)
        '
        'TrqChartForm1
        '
        Me.TrqChartForm1.Location = New System.Drawing.Point(0, 0)
        Me.TrqChartForm1.Name = "TrqChartForm1"
        Me.TrqChartForm1.Size = New System.Drawing.Size(240, 300)
        '
        'DataForm
        '
        Me.DataForm.Location = New System.Drawing.Point(0, 0)
        Me.DataForm.Name = "DataForm"
        Me.DataForm.Size = New System.Drawing.Size(240, 300)
        '
        'GpsControl1
        '
        GpsControl1.Location = New System.Drawing.Point(0, 300)
        GpsControl1.Name = "GpsControl1"
        GpsControl1.Size = New System.Drawing.Size(240, 20)
        '
        'fMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.Controls.Add(Me.pnlMenu)
        Me.Controls.Add(Controller)
        Me.Controls.Add(Me.ActivityList1)
        Me.Controls.Add(Me.GPSSearchControl1)
        Me.Controls.Add(Me.DataTransfer1)
        Me.Controls.Add(Me.TrqChartForm1)
        Me.Controls.Add(Me.DataForm)
        Me.Controls.Add(GpsControl1)
        Me.Name = "fMain"
        Me.Text = "Vitals Mobile"
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents btnController As System.Windows.Forms.Button
    Friend WithEvents btnActivities As System.Windows.Forms.Button
    Friend WithEvents btnGPSSearch As System.Windows.Forms.Button
    Friend WithEvents btnDataTransfer As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents lstFind As System.Windows.Forms.ListBox
    Public Shared Controller As Vitals_Mobile.Controller
    Friend WithEvents ActivityList1 As Vitals_Mobile.ActivityList
    Friend WithEvents GPSSearchControl1 As Vitals_Mobile.GPSSearchControl
    Friend WithEvents DataTransfer1 As Vitals_Mobile.DataTransfer
    Friend WithEvents TrqChartForm1 As Vitals_Mobile.TrqChartForm
    Friend WithEvents DataForm As Vitals_Mobile.DataForm
    Public Shared GpsControl1 As Vitals_Mobile.GpsControl

End Class
