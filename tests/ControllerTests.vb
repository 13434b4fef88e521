''' <summary>
''' The Controller screen, opened from the menu, driving the stand-in machine 3 (a TM-7HD, 50
''' counts a turn) on COM1; the valve has 4 turns of travel, its end stops 2 turns (100 counts)
''' either side of the start.
''' </summary>
Public Class ControllerTests

    ''' <summary>
    ''' Clicks the menu's Controller button on the window's thread, then polls until the program has
    ''' identified the machine on COM1 as ID 3, so every test starts with the link up before
    ''' touching the screen.
    ''' </summary>
    Private Shared Function OpenController() As Controller
        ProgramRun.Ui(Sub() frmMain.btnController.PerformClick())
        ProgramRun.WaitFor(Function() MACHINEID = 3)
        Return fMain.Controller
    End Function

    <Fact>
    Public Sub StartInExerReachesTheSetpointStopsAndReversesThenStopStops()
        ' With no files given, the data folder gets only the default settings: ControllerPort COM1
        ' and DefaultLimit 150.
        ProgramRun.WriteData()
        ' The device is listed first, so its port link exists before Main starts, and it is
        ' disposed after the program closes, since Using disposes its resources in reverse order.
        Using machine As New StandIn("COM1", "machine 3 4"), run As New ProgramRun
            Dim controller As Controller = OpenController()
            Assert.Same(controller, ProgramRun.Front())
            ' SerialPort cannot open the pseudo-terminal; the OpenNETCF port did.
            Assert.True(controller.UseOpenNETCF)
            Assert.Equal("TM-7HD", ProgramRun.Ui(Function() controller.lblMachine.Text))
            Assert.Equal("EXER", MODE)

            ' In EXER a Start turns the valve right until the torque reaches the setpoint, then
            ' reverses.
            ProgramRun.Raise(controller.btnStart, "OnClick", EventArgs.Empty)
            ' COUNT below COUNTMAX shows the valve has already left the right stop, so the
            ' reversal is under way and not only announced.
            ProgramRun.WaitFor(Function() InStr(STATUSSTRING, "Try Left") > 0 And STATUS = ST_RUNNING And COUNT < COUNTMAX)
            ' It turned right to the end stop, where the torque reached the setpoint.
            Assert.Equal(100, COUNTMAX)
            Assert.Equal(50, SETPT)
            Assert.Equal("Stop", ProgramRun.Ui(Function() controller.btnStart.Caption))

            ProgramRun.Raise(controller.btnStart, "OnClick", EventArgs.Empty)
            ProgramRun.WaitFor(Function() STATUS = ST_STOPPED)
            ' Reading the count, waiting a second and reading it again shows the motor no longer
            ' turns; any drift would change COUNT.
            Dim stoppedAt As Integer = COUNT
            Thread.Sleep(1000)
            Assert.Equal(stoppedAt, COUNT)
            Assert.True(STANDBY)
            Assert.Equal("Start", ProgramRun.Ui(Function() controller.btnStart.Caption))
        End Using
    End Sub

    <Fact>
    Public Sub JogStopsAtTheLimitAndOnlyThenTheLimitGoesUpInExer()
        ProgramRun.WriteData()
        Using machine As New StandIn("COM1", "machine 3 4"), run As New ProgramRun
            Dim controller As Controller = OpenController()
            ' Before any jog has reached the limit, Up leaves LIMIT at the DefaultLimit of 150.
            ProgramRun.Press(controller.btnUp)
            Assert.Equal(150, LIMIT)

            ' The right jog runs to the end stop at +100 counts (2 turns of 50), where the torque
            ' hits the limit and INSUFTRQ is set.
            ProgramRun.Press(controller.btnRight)
            ProgramRun.WaitFor(Function() STANDBY And COUNT = 100)
            Assert.True(INSUFTRQ)
            ' Up now raises LIMIT by LIMITINCR, 50 in EXER, so 150 becomes 200, and Down takes it
            ' back to 150.
            ProgramRun.Press(controller.btnUp)
            Assert.Equal(200, LIMIT)
            Assert.Equal("200", ProgramRun.Ui(Function() controller.cbLimit.Value))
            ProgramRun.Press(controller.btnDown)
            Assert.Equal(150, LIMIT)

            ' The left jog crosses zero to the other stop at -100 counts.
            ProgramRun.Press(controller.btnLeft)
            ProgramRun.WaitFor(Function() STANDBY And COUNT = -100)
        End Using
    End Sub

    <Fact>
    Public Sub ModeCyclesThroughModesDat()
        ProgramRun.WriteData()
        Using machine As New StandIn("COM1", "machine 3 4"), run As New ProgramRun
            Dim controller As Controller = OpenController()
            ' Each press on cbMode steps to the next mode, EXER to EMER to MAN and back to EXER,
            ' and LIMITINCR follows the mode: 100 in EMER, 50 in EXER.
            ProgramRun.Press(controller.cbMode)
            Assert.Equal("EMER", MODE)
            Assert.Equal(100, LIMITINCR)
            ProgramRun.Press(controller.cbMode)
            Assert.Equal("MAN", MODE)
            ProgramRun.Press(controller.cbMode)
            Assert.Equal("EXER", MODE)
            Assert.Equal(50, LIMITINCR)
            Assert.Equal("EXER", ProgramRun.Ui(Function() controller.cbMode.Value))
        End Using
    End Sub

    <Fact>
    Public Sub ResetZeroesTheCount()
        ProgramRun.WriteData()
        Using machine As New StandIn("COM1", "machine 3 4"), run As New ProgramRun
            Dim controller As Controller = OpenController()
            ProgramRun.Press(controller.btnLeft)
            ' At least one full turn left (-50 counts) is recorded, so Reset has a nonzero COUNT
            ' and COUNTMIN to clear.
            ProgramRun.WaitFor(Function() COUNT <= -50)
            ProgramRun.Press(controller.btnReset)
            ' The second of waiting lets readings still in flight arrive, so the zero checked is
            ' the one that holds after them.
            Thread.Sleep(1000)
            Assert.Equal(0, COUNT)
            Assert.Equal(0, COUNTMIN)
            Assert.Equal(0D, controller.TurnGauge.TotalTurns)
            Assert.True(STANDBY)
        End Using
    End Sub

    <Fact>
    Public Sub SilentMachineClosesThePortAndClearsTheMachineTillItAnswersAgain()
        ProgramRun.WriteData()
        Using run As New ProgramRun
            Dim controller As Controller
            ' Disposing this device while the program keeps running leaves COM1 silent, which the
            ' program must notice by itself.
            Using machine As New StandIn("COM1", "machine 3 4")
                controller = OpenController()
            End Using
            ProgramRun.WaitFor(Function() lostCOM)
            Assert.Equal(0, MACHINEID)
            Assert.False(controller.OpenNetCFPort.IsOpen)
            Assert.Equal("N/A", ProgramRun.Ui(Function() controller.lblMachine.Text))
            Assert.Equal("Connection lost", ProgramRun.Ui(Function() controller.lblStatus.Text))

            ' The machine back, the link is found again.
            Using machine As New StandIn("COM1", "machine 3 4")
                ' A new device on the same link must be found again without restarting the
                ' program.
                ProgramRun.WaitFor(Function() MACHINEID = 3 And Not lostCOM)
            End Using
        End Using
    End Sub

End Class
