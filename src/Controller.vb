Option Compare Text

''' <summary>
''' The Controller screen: polls the machine's controller on ControllerPort every tick, runs
''' MachineControl on its replies and shows turns, torque, limit, mode and status.
''' </summary>
Public Class Controller

    Public UseOpenNETCF As Boolean = False
    Public OpenNetCFPort As OpenNETCF.IO.Serial.Port
    Public keepCount As Boolean = False
    ''' <summary>
    ''' Set when another screen paused this one's timer; that screen's Back restarts it.
    ''' </summary>
    Public fromController As Boolean = False

    Private _opened As Boolean = False
    Private _inTick As Boolean = False

    Public Sub OpenNetCFPortSend(ByVal cmd As String)
        OpenNetCFPort.Output = System.Text.Encoding.ASCII.GetBytes(cmd)
    End Sub

    Public Sub CloseSerialPort()
        Try
            If UseOpenNETCF Then
                OpenNetCFPort.Close()
            Else
                SerialPort.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Function PortIsOpen() As Boolean
        If UseOpenNETCF Then Return OpenNetCFPort.IsOpen
        Return SerialPort.IsOpen
    End Function

    Private Function ReadPort() As String
        If UseOpenNETCF Then Return System.Text.Encoding.ASCII.GetString(OpenNetCFPort.Input)
        Return SerialPort.ReadExisting()
    End Function

    ''' <summary>
    ''' Opens ControllerPort with SerialPort, or with the OpenNETCF port where SerialPort cannot
    ''' open it. The first open loads the modes and resets the machine.
    ''' </summary>
    Private Sub OpenPort()
        Try
            SerialPort.PortName = Settings.ControllerPort
            SerialPort.Open()
            UseOpenNETCF = False
        Catch ex As Exception
            Try
                OpenNetCFPort = New OpenNETCF.IO.Serial.Port(Settings.ControllerPort)
                OpenNetCFPort.Open()
                UseOpenNETCF = True
            Catch exOpenNETCF As Exception
                Exit Sub
            End Try
        End Try
        ' The machine's silence counts from the open, so that it can answer again after a loss.
        TIMEOUT = 0
        If Not _opened Then
            _opened = True
            LoadModes()
            ResetMachine()
        End If
    End Sub

    ''' <summary>
    ''' Reset, and what arrived meanwhile dropped, as Reset does for SerialPort.
    ''' </summary>
    Private Sub ResetMachine()
        Machine.Reset()
        If UseOpenNETCF Then ReadPort()
    End Sub

    Private Sub tmrControl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrControl.Tick
        ' Reset's pause lets the timer in again; one tick runs at a time.
        If _inTick Then Exit Sub
        _inTick = True
        Try
            If PortIsOpen() Then
                ReadReply()
                MachineControl()
                If STATUS = ST_RUNNING Then AddChartRow()
                SerialPort_Send("?0$")
            Else
                OpenPort()
            End If
            ShowMachine()
        Finally
            _inTick = False
        End Try
    End Sub

    ''' <summary>
    ''' Takes the first whole reply, "id,status,errcode,count,adc1,adc2$", out of BUFFER.
    ''' </summary>
    Private Sub ReadReply()
        BUFFER &= ReadPort()
        Dim endOfReply As Integer = InStr(BUFFER, "$")
        If endOfReply = 0 Then Exit Sub
        PrevBUFFER = BUFFER.Substring(0, endOfReply - 1)
        AfterBUFFER = Mid(BUFFER, endOfReply + 1)
        BUFFER = AfterBUFFER

        Dim fields() As String = Split(PrevBUFFER, ",")
        If UBound(fields) <> 5 Then Exit Sub
        MACHINEDATA = PrevBUFFER
        MACHINEID = Val(fields(0))
        STATUS = Val(fields(1))
        ERRCODE = Val(fields(2))
        COUNT = Val(fields(3))
        ADC1 = Val(fields(4))
        ADC2 = Val(fields(5))
        If ADC2Base = -1 Then ADC2Base = ADC2
        TIMEOUT = 0
        lostCOM = False
    End Sub

    ''' <summary>
    ''' One row of the torque chart: turns from zero, direction and torque.
    ''' </summary>
    Private Sub AddChartRow()
        If Machine.TRQCHART = "" Then Machine.TRQCHART = "CNT" & vbTab & "DIR" & vbTab & "TRQ"
        Machine.TRQCHART &= vbCrLf & Math.Round((COUNT - ZEROCOUNT) / CPT, 1).ToString(System.Globalization.CultureInfo.InvariantCulture) & vbTab & DIRCUR & vbTab & TRQ
    End Sub

    Private Sub ShowMachine()
        lblMachine.Text = GetMachineName()
        ' CPT is the machine's own; there is none before a machine answers.
        If MACHINEID <> 0 Then TurnGauge.Value = (COUNT - ZEROCOUNT) / CPT
        lblTorque.Text = TRQ & " lbft"
        cbLimit.Value = LIMIT
        cbMode.Value = MODE
        If lostCOM Then
            lblStatus.Text = Translation.Translate("Connection lost")
        Else
            lblStatus.Text = STATUSSTRING
        End If
        ' The start button blinks green while the machine runs.
        If STANDBY Then
            btnStart.Caption = "Start"
            btnStart.BackColor = Color.Gainsboro
        Else
            btnStart.Caption = "Stop"
            If btnStart.BackColor = Color.Gainsboro Then btnStart.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If STANDBY Then
            STANDBY = False
            InOperation = True
            CONTROLMODE = CM_BREAK
        Else
            ALLSTOP()
            STANDBY = True
            InOperation = False
        End If
        ShowMachine()
    End Sub

    Private Sub Jog(ByVal direction As Integer)
        DIRCUR = direction
        CONTROLMODE = CM_JOG
        STANDBY = False
    End Sub

    Private Sub btnLeft_Tap() Handles btnLeft.Tap
        Jog(-1)
    End Sub

    Private Sub btnRight_Tap() Handles btnRight.Tap
        Jog(1)
    End Sub

    Private Sub btnUp_Tap() Handles btnUp.Tap
        LimitUp()
        ShowMachine()
    End Sub

    Private Sub btnDown_Tap() Handles btnDown.Tap
        LimitDown()
        ShowMachine()
    End Sub

    Private Sub btnReset_Tap() Handles btnReset.Tap
        ResetMachine()
        ShowMachine()
    End Sub

    Private Sub cbMode_Tap() Handles cbMode.Tap
        ' The modes are loaded when the port first opens.
        If MODES Is Nothing Then Exit Sub
        Dim i As Integer = (Array.IndexOf(MODES, MODE) + 1) Mod MODES.Length
        ' A trailing line break in modes.dat leaves an empty last entry.
        If MODES(i) = "" Then i = 0
        MODE = MODES(i)
        SetMode()
        ShowMachine()
    End Sub

    ''' <summary>
    ''' Writes the run's torque chart to trqfiles and shows it.
    ''' </summary>
    Private Sub btnChart_Tap() Handles btnChart.Tap
        Dim fileName As String = Now.ToString("yyyyMMddHHmmss") & ".txt"
        Directory.CreateDirectory(AppPath & mGlobal.version & "\trqfiles")
        File.WriteAllText(AppPath & mGlobal.version & "\trqfiles\" & fileName, Machine.TRQCHART)
        CType(Parent, fMain).TrqChartForm1.TrqChart1.LoadChart(fileName)
        CType(Parent, fMain).TrqChartForm1.BringToFront()
    End Sub

    Private Sub btnMenu_Tap() Handles btnMenu.Tap
        CType(Parent, fMain).pnlMenu.BringToFront()
    End Sub

End Class
