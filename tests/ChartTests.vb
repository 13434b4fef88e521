''' <summary>
''' The torque chart: the Controller records a run and its Chart button shows it.
''' </summary>
Public Class ChartTests

    ''' <summary>
    ''' Counts the pixels of the chart's private background bitmap whose colour matches exactly; 0
    ''' means no line of that colour was drawn.
    ''' </summary>
    Private Shared Function ChartPixels(ByVal chart As TrqChart, ByVal color As Color) As Integer
        Return ProgramRun.Ui(Function()
                                 ' The bitmap is reached by reflection on the UI thread, and
                                 ' colours are compared by ToArgb because Color equality also
                                 ' compares names, which GetPixel's colours never carry.
                                 Dim image As Bitmap = CType(GetType(TrqChart).GetField("BitmapBG", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(chart), Bitmap)
                                 Dim count As Integer = 0
                                 For x As Integer = 0 To image.Width - 1
                                     For y As Integer = 0 To image.Height - 1
                                         If image.GetPixel(x, y).ToArgb() = color.ToArgb() Then count += 1
                                     Next
                                 Next
                                 Return count
                             End Function)
    End Function

    <Fact>
    Public Sub ChartWritesTheRunsRowsAndShowsThem()
        ProgramRun.WriteData()
        ' Machine 3 has 50 counts a turn and moves 10 counts, a fifth of a turn, each poll; a
        ' travel of 4 turns puts its end stops 100 counts, 2 turns, either side of where it
        ' starts.
        Using machine As New StandIn("COM1", "machine 3 4"), run As New ProgramRun
            ProgramRun.Ui(Sub() frmMain.btnController.PerformClick())
            ' ReadReply sets MACHINEID from the first whole reply, so from here the port is open
            ' and replies are being read.
            ProgramRun.WaitFor(Function() MACHINEID = 3)
            ProgramRun.Raise(fMain.Controller.btnStart, "OnClick", EventArgs.Empty)
            ' Waits until the valve has turned back left to 1 turn (count 50) or less, so the
            ' chart holds rows in both directions.
            ProgramRun.WaitFor(Function() DIRCUR = -1 And STATUS = ST_RUNNING And COUNT <= 50)
            ProgramRun.Raise(fMain.Controller.btnStart, "OnClick", EventArgs.Empty)
            ProgramRun.Press(fMain.Controller.btnChart)

            ' The Chart button writes one file, named by the time, into trqfiles.
            Dim files As String() = Directory.GetFiles(ProgramRun.DataFolder & "trqfiles")
            Assert.Single(files)
            Dim lines As String() = File.ReadAllLines(files(0))
            Assert.Equal("CNT" & vbTab & "DIR" & vbTab & "TRQ", lines(0))
            ' Each row's tab-separated fields become numbers: turns, direction, torque.
            Dim rows = lines.Skip(1).Select(Function(line) line.Split(vbTab(0)).Select(Function(field) Val(field)).ToArray()).ToArray()
            ' Right to the end stop at 2 turns, then left, a fifth of a turn a row.
            Dim right = rows.TakeWhile(Function(row) row(1) = 1).ToArray()
            Dim left = rows.Skip(right.Length).ToArray()
            ' Distinct, since rows at 2 turns repeat while the valve stands against the stop and
            ' its load climbs.
            Assert.Equal({0.2, 0.4, 0.6, 0.8, 1, 1.2, 1.4, 1.6, 1.8, 2}, right.Select(Function(row) row(0)).Distinct().ToArray())
            Assert.Equal(24.0, right(0)(2))
            Assert.NotEmpty(left)
            Assert.All(left, Sub(row) Assert.Equal(-1.0, row(1)))
            ' The left-hand rows lead back off the end stop.
            Assert.True(left.Last()(0) < 2)

            Dim chartForm As TrqChartForm = frmMain.TrqChartForm1
            Assert.Same(chartForm, ProgramRun.Front())
            Assert.True(ProgramRun.Ui(Function() chartForm.TrqChart1.PictureBox1.Visible))
            Assert.StartsWith("Turns=2   MaxTorque = ", ProgramRun.Ui(Function() chartForm.TrqChart1.Label1.Text))
            ' Button1 sends the chart form behind the others, which leaves the Controller in
            ' front.
            ProgramRun.Ui(Sub() chartForm.Button1.PerformClick())
            Assert.Same(fMain.Controller, ProgramRun.Front())
        End Using
    End Sub

    <Fact>
    Public Sub LoadChartDrawsRightHandRedAndLeftHandBlueAndHidesAMissingOrEmptyFile()
        ' Rows end in CRLF, as the Controller writes them.
        ProgramRun.WriteData()
        Directory.CreateDirectory(ProgramRun.DataFolder & "trqfiles")
        File.WriteAllText(ProgramRun.DataFolder & "trqfiles/right.txt", String.Join(vbCrLf, {"CNT" & vbTab & "DIR" & vbTab & "TRQ", "0.2" & vbTab & "1" & vbTab & "40", "1" & vbTab & "1" & vbTab & "60", "2" & vbTab & "1" & vbTab & "90"}))
        File.WriteAllText(ProgramRun.DataFolder & "trqfiles/both.txt", String.Join(vbCrLf, {"CNT" & vbTab & "DIR" & vbTab & "TRQ", "0.2" & vbTab & "1" & vbTab & "40", "2" & vbTab & "1" & vbTab & "90", "1.8" & vbTab & "-1" & vbTab & "30", "1" & vbTab & "-1" & vbTab & "30"}))
        File.WriteAllText(ProgramRun.DataFolder & "trqfiles/empty.txt", "")
        Using run As New ProgramRun
            Dim chart As TrqChart = frmMain.TrqChartForm1.TrqChart1
            ProgramRun.Ui(Sub() chart.LoadChart("right.txt"))
            ' right.txt holds only direction 1 rows, so red appears and blue does not.
            Assert.True(ChartPixels(chart, Color.Red) > 0)
            Assert.Equal(0, ChartPixels(chart, Color.Blue))
            ProgramRun.Ui(Sub() chart.LoadChart("both.txt"))
            Assert.True(ChartPixels(chart, Color.Red) > 0)
            Assert.True(ChartPixels(chart, Color.Blue) > 0)
            ' 2 is the largest CNT and 90 the largest TRQ in both.txt; neither comes from its last
            ' row.
            Assert.Equal("Turns=2   MaxTorque = 90", ProgramRun.Ui(Function() chart.Label1.Text))
            Assert.True(ProgramRun.Ui(Function() chart.PictureBox1.Visible))

            ProgramRun.Ui(Sub() chart.LoadChart("missing.txt"))
            Assert.False(ProgramRun.Ui(Function() chart.PictureBox1.Visible))
            ' Loading right.txt first makes the picture visible, so the check below shows the
            ' empty file itself hides it.
            ProgramRun.Ui(Sub() chart.LoadChart("right.txt"))
            ProgramRun.Ui(Sub() chart.LoadChart("empty.txt"))
            Assert.False(ProgramRun.Ui(Function() chart.PictureBox1.Visible Or chart.HScroll.Visible))
        End Using
    End Sub

End Class
