''' <summary>
''' The GPS strip reading the stand-in receiver on COM2 (GetSettings turns the GPS port COM1 into
''' COM2 at 96 DPI), and the searches that rest on its position. 0.00001 degree of latitude is
''' about 3.65 feet.
''' </summary>
Public Class GpsTests

    Private Shared ReadOnly Valves As String() = {"ValveID^Location", "NEAR^Elm St", "MID^Oak St", "FAR^Main St"}
    ''' <summary>
    ''' Each line holds latitude, longitude and valve ID, separated by tabs. Measured from the
    ''' receiver's -33.5, NEAR is 0.00003 degree away (3 × 3.65 ≈ 11.0 feet), MID 0.00008 (29.2
    ''' feet) and FAR 0.0002 (73 feet).
    ''' </summary>
    Private Shared ReadOnly Positions As String() = {
        "-33.49992" & vbTab & "-70.25" & vbTab & "MID",
        "-33.5002" & vbTab & "-70.25" & vbTab & "FAR",
        "-33.49997" & vbTab & "-70.25" & vbTab & "NEAR"}

    <Fact>
    Public Sub TheStripReadsTheFixAndGpsSearchListsValvesInTheRadiusNearestFirst()
        ProgramRun.WriteData("valves.txt", Valves, "gps.txt", Positions)
        Using receiver As New StandIn("COM2", "gps -33.5 -70.25 1.2"), run As New ProgramRun
            ' LatDec stays 0 until the first sentence from the receiver has been read.
            ProgramRun.WaitFor(Function() fMain.GpsControl1.LatDec <> 0)
            Assert.True(fMain.GpsControl1.Connected)
            Assert.Equal(-33.5, fMain.GpsControl1.LatDec, 6)
            Assert.Equal(-70.25, fMain.GpsControl1.LonDec, 6)
            Assert.Equal(1.2, fMain.GpsControl1.HDOP)

            ProgramRun.Ui(Sub() frmMain.btnGPSSearch.PerformClick())
            Dim search As GPSSearchControl = frmMain.GPSSearchControl1
            Assert.Same(search, ProgramRun.Front())
            ' The search radius comes from GPSRadius=50 in the settings.
            Assert.Equal("50", ProgramRun.Ui(Function() search.txtRadius.Text))
            Dim found As String() = ProgramRun.Ui(Function() search.tvGPS.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).ToArray())
            ' FAR, at 73 feet, lies outside the 50-foot radius and is left out; the rest are
            ' listed nearest first.
            Assert.Equal({"NEAR - 11.0 feet", "MID - 29.2 feet"}, found)
            ' Under each valve node the second detail line shows the receiver's HDOP.
            Assert.Equal("HDOP 1.2", ProgramRun.Ui(Function() search.tvGPS.Nodes(1).Nodes(1).Text))

            ' OK on a detail line opens its valve.
            ProgramRun.Ui(Sub() search.tvGPS.SelectedNode = search.tvGPS.Nodes(1).Nodes(0))
            ProgramRun.Ui(Sub() search.btnOK.PerformClick())
            Assert.Same(frmMain.DataForm, ProgramRun.Front())
            Assert.Equal("MID", ProgramRun.Ui(Function() frmMain.DataForm.lblValveID.Text))
            Assert.Equal("Distance 29.2 feet", ProgramRun.Ui(Function() frmMain.DataForm.lblDistance.Text))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAFixTheDistanceIsMinus9999AndTheSearchFindsNothing()
        ProgramRun.WriteData("valves.txt", Valves, "gps.txt", Positions)
        Using run As New ProgramRun
            ' With nothing on COM2 there is no position, so each distance falls back to -9999 and
            ' the radius search matches no valve.
            Assert.False(fMain.GpsControl1.Connected)
            ProgramRun.Ui(Sub() frmMain.txtFind.Text = "ne")
            ProgramRun.Ui(Sub() frmMain.btnFind.PerformClick())
            ProgramRun.Ui(Sub() frmMain.lstFind.SelectedIndex = 0)
            Assert.Equal("Distance -9999 feet", ProgramRun.Ui(Function() frmMain.DataForm.lblDistance.Text))

            ProgramRun.Ui(Sub() frmMain.DataForm.btnMenu.PerformClick())
            ProgramRun.Ui(Sub() frmMain.btnGPSSearch.PerformClick())
            Assert.Equal("No records found", ProgramRun.Ui(Function() frmMain.GPSSearchControl1.tvGPS.Nodes(0).Text))
            ProgramRun.Ui(Sub() frmMain.GPSSearchControl1.btnCancel.PerformClick())
            Assert.Same(frmMain.pnlMenu, ProgramRun.Front())
        End Using
    End Sub

End Class
