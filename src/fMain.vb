Option Compare Text

''' <summary>
''' The main window, the size of the device's screen: the menu and the screens stacked on one
''' another, the GPS strip beneath them. A screen comes up with BringToFront; its Back sends it
''' behind the others.
''' </summary>
Public Class fMain

    Public Enum FlashDTStatus
        noflashnopendingtransfer
        flashnopendingtransfer
        flashcopying
        complete
        completeinstallvm
    End Enum

    Public Shared fDTstatus As FlashDTStatus = FlashDTStatus.noflashnopendingtransfer

    Private Sub fMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using screen As Graphics = Me.CreateGraphics()
            Machine.DPI = screen.DpiX
        End Using
        Settings.GetSettings(False)
        LoadData()
        GpsControl1.OpenGPS()
    End Sub

    Private Sub fMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CleanUp()
    End Sub

    ''' <summary>
    ''' Stops the controller and saves the settings and the log before the program ends.
    ''' </summary>
    Public Shared Sub CleanUp()
        Controller.tmrControl.Enabled = False
        Settings.SaveSettings()
        Settings.SaveSettingsForOldVersion()
        WriteLog()
    End Sub

    Private Sub btnController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnController.Click
        Controller.tmrControl.Enabled = True
        Controller.BringToFront()
    End Sub

    Private Sub btnActivities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivities.Click
        ActivityList1.RefreshList()
        ActivityList1.BringToFront()
    End Sub

    Private Sub btnGPSSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGPSSearch.Click
        GPSSearchControl1.txtRadius.Text = Settings.GPSRadius
        GPSSearchControl1.Search()
        GPSSearchControl1.BringToFront()
    End Sub

    Private Sub btnDataTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataTransfer.Click
        ' The controller pauses while the transfer screen is up; its Back restarts it.
        If Controller.tmrControl.Enabled Then
            Controller.tmrControl.Enabled = False
            Controller.fromController = True
        End If
        DataTransfer1.ShowStatus()
        DataTransfer1.BringToFront()
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Using about As New fAbout
            If about.ShowDialog() = Windows.Forms.DialogResult.OK Then ShowValve(about.SelectedValveID)
        End Using
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        lstFind.Items.Clear()
        lstFind.Items.AddRange(IDSearch(txtFind.Text))
    End Sub

    Private Sub lstFind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFind.SelectedIndexChanged
        If lstFind.SelectedIndex > -1 Then ShowValve(lstFind.SelectedItem)
    End Sub

    Private Sub HideGPSSearch(ByVal Cancel As Boolean) Handles GPSSearchControl1.HideGPSSearch
        If Not Cancel And GPSSearchControl1.SelectedValve <> "" Then ShowValve(GPSSearchControl1.SelectedValve)
    End Sub

    Private Sub ShowValve(ByVal valveID As String)
        DataForm.LoadValve(valveID)
        DataForm.BringToFront()
    End Sub

End Class
