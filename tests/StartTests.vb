Public Class StartTests

    <Fact>
    Public Sub MainShowsTheMenuWithItsScreensSettingsAndData()
        ProgramRun.WriteData("settings.txt", {"[Settings]", "Language=English", "ControllerPort=COM7", "GPSPort=COM1", "GPSRadius=75", "DefaultLimit=200"},
                             "valves.txt", {"ValveID^Location", "V1^Main St", "V2^Oak St"},
                             "activities.txt", {"ValveID^Date", "V1^2026/01/02 10:00^5^150"})
        Using run As New ProgramRun
            Assert.Same(frmMain.pnlMenu, ProgramRun.Front())
            Assert.Equal(8, ProgramRun.Ui(Function() frmMain.Controls.Count))
            Assert.Equal("COM7", Settings.ControllerPort)
            Assert.Equal("COM2", Settings.GPSPort)
            Assert.Equal("75", Settings.GPSRadius)
            Assert.Equal(200, Settings.DefaultLimit)
            Assert.Equal(2, NumValves)
            Assert.Equal(1, nbrActivities)
            Assert.True(File.Exists(ProgramRun.DataFolder & "db.lock"))
        End Using
        Assert.False(File.Exists(ProgramRun.DataFolder & "db.lock"))
    End Sub

End Class
