''' <summary>
''' Settings read at the start and saved at the exit, the translation file, and the log.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Runs the program from start to exit with nothing done in between, so the file read back is
    ''' exactly what the exit saved from these settings.
    ''' </summary>
    Private Shared Function SettingsAfterARun(ByVal lockValves As String) As String()
        ProgramRun.WriteData("settings.txt", {"[Settings]", "Language=English", "ControllerPort=COM5", "GPSPort=COM1", "GPSBaud=9600",
                                              "GPSRadius=40", "DataPort=", "DefaultLimit=0", "LockValves=" & lockValves, "CustomKey=kept"})
        Using run As New ProgramRun
        End Using
        Return File.ReadAllLines(ProgramRun.DataFolder & "settings.txt")
    End Function

    <Fact>
    Public Sub AnExitSavesTheSettingsReadAtTheStart()
        Dim saved As String() = SettingsAfterARun("True")
        ' The keys are taken in file order: the "[Settings]" line has no "=" and is dropped.
        Dim keys As String() = saved.Where(Function(line) line.Contains("=")).Select(Function(line) line.Split("="c)(0)).ToArray()
        ' Keys the file lacked are added in a fixed order, and the unknown CustomKey is kept at
        ' the end. In the saved lines, index 0 is "[Settings]", so Skip(2).Take(6) yields
        ' ControllerPort through DefaultLimit and saved(17) is LockValves, the 17th key.
        Assert.Equal({"Language", "ControllerPort", "GPSPort", "GPSBaud", "GPSRadius", "DataPort", "DefaultLimit", "GPSSearchRadius", "CompanyName",
                      "Version", "GPSName", "GPSInternalPort", "DesktopVersion", "ActDateLimit", "ActNoLimit", "Database", "LockValves",
                      "LastKnownServer", "DTEnabled", "DeviceID", "NumValves", "NumValvesModified", "NumActivities", "dtFirst", "CustomKey"}, keys)
        ' At 96 DPI the GPS's COM1 is COM2 at 4800 baud; an empty DataPort is NONE; a zero limit 50.
        Assert.Equal({"ControllerPort=COM5", "GPSPort=COM2", "GPSBaud=4800", "GPSRadius=40", "DataPort=NONE", "DefaultLimit=50", "LockValves=True"},
                     saved.Skip(2).Take(6).Concat({saved(17)}).ToArray())
        ' The older version reads its settings from the program's folder.
        Assert.Contains("LockValves=True", File.ReadAllLines(ProgramRun.Folder & "settings.txt"))

        ' A second run with False shows that LockValves is written back as read, not forced to one
        ' value.
        Assert.Contains("LockValves=False", SettingsAfterARun("False"))
    End Sub

    <Fact>
    Public Sub TheTranslationFileNamesTheCaptionsAndAPendingBakReplacesIt()
        Dim strings As String = ProgramRun.DataFolder & "strings.English.txt"
        Dim shipped As String() = File.ReadAllLines(strings)
        ProgramRun.WriteData()
        ' The .bak differs from the shipped file only by "Menu=Main Menu", so a caption of "Main
        ' Menu" proves the .bak was the file loaded.
        File.WriteAllLines(Path.ChangeExtension(strings, ".bak"), shipped.Select(Function(line) If(line = "Menu=Menu", "Menu=Main Menu", line)))
        ' TranslationFileLoaded is cleared before and after the run so that each start loads the
        ' file again instead of keeping the translation already held in memory.
        TranslationFileLoaded = False
        Try
            Using run As New ProgramRun
                Assert.False(File.Exists(Path.ChangeExtension(strings, ".bak")))
                Assert.Equal("Main Menu", ProgramRun.Ui(Function() CStr(fMain.Controller.btnMenu.Tag)))
                Assert.Equal("Menu", Translation.ReverseTranslate("Main Menu"))
                ' A string with no entry in the file comes back unchanged.
                Assert.Equal("Not a caption", Translation.Translate("Not a caption"))
                Assert.Same(Cursors.Default, Cursor.Current)
            End Using
        Finally
            ' The shipped strings are restored even if an assertion fails, because WriteData never
            ' replaces them.
            File.WriteAllLines(strings, shipped)
            TranslationFileLoaded = False
        End Try
    End Sub

    <Fact>
    Public Sub TheLogHoldsTheValveAGpsSearchLeftOut()
        ' Both IDs share one position 11 feet from the receiver; WriteData leaves no valves.txt,
        ' so only gps.txt supplies them.
        ProgramRun.WriteData("gps.txt", {"-33.49997" & vbTab & "-70.25" & vbTab & "TWIN1", "-33.49997" & vbTab & "-70.25" & vbTab & "TWIN2"})
        Using receiver As New StandIn("COM2", "gps -33.5 -70.25 1.2"), run As New ProgramRun
            ProgramRun.WaitFor(Function() fMain.GpsControl1.LatDec <> 0)
            ProgramRun.Ui(Sub() frmMain.btnGPSSearch.PerformClick())
            ' Only one node is listed for the two valves at the same spot, and TWIN2, the one left
            ' out, goes to the log.
            Assert.Equal(1, ProgramRun.Ui(Function() frmMain.GPSSearchControl1.tvGPS.Nodes.Count))
        End Using
        ' The log is read after the run has ended, once the program has finished writing it.
        Dim log As String() = File.ReadAllLines(ProgramRun.DataFolder & "VMLog.txt")
        Assert.Equal("Vitals Mobile " & GetVersion() & " " & GetDeviceID(), log(0))
        ' Each entry after the header line starts with a date and time, then the valve ID.
        Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d TWIN2 ", log(1))
    End Sub

End Class
