''' <summary>
''' Valves and activities from the menu: the activity list, Find, About, and Save recording an
''' activity for a picked valve.
''' </summary>
Public Class ValveTests

    Private Shared ReadOnly Valves As String() = {"ValveID^Location^Size", "V1^Elm St^8in", "V2^Oak St^6in", "V3^Main St^12in"}
    ''' <summary>
    ''' The blank line is not counted, so nbrActivities is 2 for the two records.
    ''' </summary>
    Private Shared ReadOnly Activities As String() = {"ValveID^Date^Turns^Limit", "V1^2026/01/02 10:00^5.5^150", "", "V2^2026/02/03 11:00^6^200"}

    Private Shared Function ListedActivities() As String()
        Return ProgramRun.Ui(Function() frmMain.ActivityList1.ListBox1.Items.Cast(Of String)().ToArray())
    End Function

    ''' <summary>
    ''' The click is queued with BeginInvoke so the test thread does not wait for the click handler
    ''' to return, and the test then polls for the About form.
    ''' </summary>
    Private Shared Function OpenAbout() As fAbout
        frmMain.BeginInvoke(New Action(Sub() frmMain.btnAbout.PerformClick()))
        ' Its Load shows the version.
        ProgramRun.WaitFor(Function() Application.OpenForms.OfType(Of fAbout)().Any(Function(about) about.lblVitals.Text.EndsWith(GetVersion())))
        ' First(Visible) picks the About form now shown, passing over any earlier one that is
        ' still open but hidden.
        Return ProgramRun.Ui(Function() Application.OpenForms.OfType(Of fAbout)().First(Function(about) about.Visible))
    End Function

    Private Shared Sub Find(ByVal prefix As String)
        ProgramRun.Ui(Sub() frmMain.txtFind.Text = prefix)
        ProgramRun.Ui(Sub() frmMain.btnFind.PerformClick())
    End Sub

    <Fact>
    Public Sub ActivitiesListNewestFirstAndOpenShowsThePickedOne()
        ProgramRun.WriteData("valves.txt", Valves, "activities.txt", Activities)
        Using run As New ProgramRun
            ProgramRun.Ui(Sub() frmMain.btnActivities.PerformClick())
            Assert.Same(frmMain.ActivityList1, ProgramRun.Front())
            ' The activities are listed newest first, V2's February date before V1's January one,
            ' each as "ID, date".
            Assert.Equal({"V2, 2026/02/03 11:00", "V1, 2026/01/02 10:00"}, ListedActivities())

            ' Index 1 is V1's activity; it stays selected for the later Opens at 576 and 580.
            ProgramRun.Ui(Sub() frmMain.ActivityList1.ListBox1.SelectedIndex = 1)
            ProgramRun.Ui(Sub() frmMain.ActivityList1.btnOpen.PerformClick())
            Dim data As DataForm = frmMain.DataForm
            Assert.Same(data, ProgramRun.Front())
            Assert.Equal("V1", ProgramRun.Ui(Function() data.lblValveID.Text))
            ' The fields listed are the activity's columns after ValveID: date, turns and limit.
            Assert.Equal({"2026/01/02 10:00", "5.5", "150"}, ProgramRun.Ui(Function() data.lstFields.Items.Cast(Of String)().ToArray()))
            Assert.Equal("Distance -9999 feet", ProgramRun.Ui(Function() data.lblDistance.Text))

            ' On a listed activity Save is Back.
            Assert.Equal("Back", ProgramRun.Ui(Function() data.btnSave.Text))
            ' Back records nothing, so nbrActivities stays at 2.
            ProgramRun.Ui(Sub() data.btnSave.PerformClick())
            Assert.Same(frmMain.ActivityList1, ProgramRun.Front())
            Assert.Equal(2, nbrActivities)

            ProgramRun.Ui(Sub() frmMain.ActivityList1.btnOpen.PerformClick())
            ProgramRun.Ui(Sub() data.btnController.PerformClick())
            Assert.Same(fMain.Controller, ProgramRun.Front())
            Assert.True(fMain.Controller.tmrControl.Enabled)
            ProgramRun.Ui(Sub() frmMain.ActivityList1.btnOpen.PerformClick())
            ProgramRun.Ui(Sub() data.btnMenu.PerformClick())
            Assert.Same(frmMain.pnlMenu, ProgramRun.Front())
        End Using
    End Sub

    <Fact>
    Public Sub SaveOnAFoundValveRecordsAnActivityForItsRun()
        ProgramRun.WriteData("valves.txt", Valves, "activities.txt", Activities)
        Using machine As New StandIn("COM1", "machine 3 4"), run As New ProgramRun
            ProgramRun.Ui(Sub() frmMain.btnController.PerformClick())
            ProgramRun.WaitFor(Function() MACHINEID = 3)
            ' The jog to the right stop leaves COUNT at 100, which Save turns into 100 / 50 = 2.0
            ' turns, recorded with the default limit of 150.
            ProgramRun.Press(fMain.Controller.btnRight)
            ProgramRun.WaitFor(Function() STANDBY And COUNT = 100)
            ProgramRun.Press(fMain.Controller.btnMenu)

            ' Find's match ignores case, so "v3" finds V3.
            Find("v3")
            ProgramRun.Ui(Sub() frmMain.lstFind.SelectedIndex = 0)
            Assert.Equal("Save", ProgramRun.Ui(Function() frmMain.DataForm.btnSave.Text))
            ProgramRun.Ui(Sub() frmMain.DataForm.btnSave.PerformClick())

            Dim recorded As String = "V3^" & Now.ToString("yyyy/MM/dd HH:mm", Globalization.CultureInfo.InvariantCulture) & "^2.0^150"
            Assert.Equal(recorded, File.ReadAllLines(ProgramRun.DataFolder & "activities.txt").Last())
            Assert.Equal(3, nbrActivities)
            ProgramRun.Ui(Sub() frmMain.DataForm.btnMenu.PerformClick())
            ProgramRun.Ui(Sub() frmMain.btnActivities.PerformClick())
            ' Being the newest, the new activity heads the list.
            Assert.Equal("V3, " & recorded.Split("^"c)(1), ListedActivities()(0))

            ProgramRun.Ui(Sub() frmMain.ActivityList1.btnBack.PerformClick())
            Dim about As fAbout = OpenAbout()
            ProgramRun.Raise(about.chkValves, "OnClick", EventArgs.Empty)
            ' V3 now has an activity, so no valve in this data is without one.
            Assert.Equal(0, ProgramRun.Ui(Function() about.lbNoActivityValves.Items.Count))
            ProgramRun.Ui(Sub() about.btnCancel.PerformClick())
            ProgramRun.WaitFor(Function() Not about.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FindListsMatchingIDsBeyondTheValvesHeldAndOpensThePickedOne()
        Dim many As New List(Of String) From {"ValveID^Location"}
        ' IDs are padded to four digits, so "v20" matches V2000 to V2009 but not V0020 or V0200,
        ' and only up to V2005 exists when MaxValvesArray + 5 is 2005.
        For i As Integer = 1 To MaxValvesArray + 5
            many.Add("V" & i.ToString("0000") & "^Street " & i)
        Next
        ProgramRun.WriteData("valves.txt", many.ToArray())
        Using run As New ProgramRun
            ' All the valves are counted, including those past MaxValvesArray.
            Assert.Equal(MaxValvesArray + 5, NumValves)
            Find("v20")
            Dim found As String() = ProgramRun.Ui(Function() frmMain.lstFind.Items.Cast(Of String)().ToArray())
            Assert.Equal({"V2000", "V2001", "V2002", "V2003", "V2004", "V2005"}, found)

            ProgramRun.Ui(Sub() frmMain.lstFind.SelectedIndex = 0)
            Assert.Same(frmMain.DataForm, ProgramRun.Front())
            Assert.Equal("V2000", ProgramRun.Ui(Function() frmMain.DataForm.lblValveID.Text))
            ' For a valve, the fields listed are its columns after the ID, here only the location.
            Assert.Equal({"Street 2000"}, ProgramRun.Ui(Function() frmMain.DataForm.lstFields.Items.Cast(Of String)().ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndOpensAValveWithNoActivities()
        ProgramRun.WriteData("valves.txt", Valves, "activities.txt", Activities)
        Using run As New ProgramRun
            Dim about As fAbout = OpenAbout()
            Assert.Equal("Vitals Mobile™ - HC " & GetVersion(), ProgramRun.Ui(Function() about.lblVitals.Text))
            Assert.Equal("1.0.0.0", GetVersion())
            ProgramRun.Ui(Sub() about.btnCancel.PerformClick())
            ProgramRun.WaitFor(Function() Not about.Visible)
            Assert.Same(frmMain.pnlMenu, ProgramRun.Front())

            about = OpenAbout()
            ProgramRun.Raise(about.chkValves, "OnClick", EventArgs.Empty)
            ' Only V3 has no line in activities.txt, so it is the only valve listed.
            Assert.Equal({"V3"}, ProgramRun.Ui(Function() about.lbNoActivityValves.Items.Cast(Of String)().ToArray()))
            ProgramRun.Ui(Sub() about.lbNoActivityValves.SelectedIndex = 0)
            ProgramRun.Ui(Sub() about.btnOK.PerformClick())
            ' The wait is needed because the About form's OK reaches the main window's screens
            ' only after the click returns.
            ProgramRun.WaitFor(Function() frmMain.DataForm Is frmMain.Controls(0))
            Assert.Equal("V3", ProgramRun.Ui(Function() frmMain.DataForm.lblValveID.Text))

            ' With no machine run, Save records no turns.
            ProgramRun.Ui(Sub() frmMain.DataForm.btnSave.PerformClick())
            ' With no machine run, the turns are recorded as a bare 0, not 0.0, and the limit is
            ' the default 150.
            Assert.EndsWith("^0^150", File.ReadAllLines(ProgramRun.DataFolder & "activities.txt").Last())
        End Using
    End Sub

End Class
