''' <summary>
''' Starts the program over a data folder whose settings omit several keys and which holds a
''' valves.txt, a newer valves.bak and no gps.txt. It then checks the menu screen in front, the
''' window size and the settings as read, including the GPS port COM1 turned into COM2. It also
''' checks that the .bak replaced valves.txt, that its blank line was not counted, and that db.lock
''' exists only while the program runs.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainShowsTheMenuWithItsScreensSettingsAndData()
        ' An update left valves.bak, which replaces valves.txt; there is no gps.txt.
        ProgramRun.WriteData("settings.txt", {"[Settings]", "Language=English", "ControllerPort=COM7", "GPSPort=COM1", "GPSRadius=75", "DefaultLimit=200"},
                             "valves.txt", {"ValveID^Location", "V1^Main St"},
                             "valves.bak", {"ValveID^Location", "V1^Main St", "", "V2^Oak St"},
                             "activities.txt", {"ValveID^Date", "V1^2026/01/02 10:00^5^150"})
        Using run As New ProgramRun
            Assert.Same(frmMain.pnlMenu, ProgramRun.Front())
            Assert.Equal(8, ProgramRun.Ui(Function() frmMain.Controls.Count))
            Assert.Equal(New Size(240, 320), ProgramRun.Ui(Function() frmMain.ClientSize))
            Assert.Equal("COM7", Settings.ControllerPort)
            Assert.Equal("COM2", Settings.GPSPort)
            Assert.Equal("75", Settings.GPSRadius)
            Assert.Equal(200, Settings.DefaultLimit)
            Assert.Equal(2, NumValves)
            Assert.Equal("V2^Oak St", Valves(2))
            Assert.False(File.Exists(ProgramRun.DataFolder & "valves.bak"))
            Assert.Equal(1, nbrActivities)
            Assert.Empty(GPS)
            Assert.True(File.Exists(ProgramRun.DataFolder & "db.lock"))
        End Using
        Assert.False(File.Exists(ProgramRun.DataFolder & "db.lock"))
    End Sub

End Class
