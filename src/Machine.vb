' Runs a torque-limited motor controller over a serial link. SerialPort_Send writes command
' strings. MachineControl, called once per control cycle, turns the latest ADC readings and
' rotation COUNT into a torque TRQ for the current machine ID, then advances a state machine held
' in CONTROLMODE. SETDIR sends direction commands and SETADCLIMIT sends the torque limit. ALLSTOP
' halts the motor and arms a DELAY of idle cycles. All state lives in module fields shared with
' the rest of the program, and Reset restores the defaults. Option Compare Text makes string tests
' such as MODE = "MAN" or the "COM1" port check case-insensitive.
Option Compare Text

Module Machine

    ''' <summary>
    ''' Writes a command string through whichever port object the controller is set to use. It
    ''' returns silently if that port is closed. Write errors are swallowed for the "?0$" command
    ''' and shown in a message box prefixed "SND:" for any other command.
    ''' </summary>
    Public Sub SerialPort_Send(ByVal cmd As String)

        If Not fMain.Controller.UseOpenNETCF Then
            If Not fMain.Controller.SerialPort.IsOpen Then Exit Sub
        Else
            If Not fMain.Controller.OpenNetCFPort.IsOpen Then Exit Sub
        End If

        Dim i As Integer

        Try
            If fMain.Controller.UseOpenNETCF Then
                fMain.Controller.OpenNetCFPortSend(cmd)
            Else
                If MACHINEID = 1 And Settings.ControllerPort = "COM1" Then
                    'This controller can't handle entire strings -- send one character at a time.
                    For i = 0 To Len(cmd) - 1
                        fMain.Controller.SerialPort.Write(cmd(i))
                    Next
                Else
                    fMain.Controller.SerialPort.Write(cmd)
                End If
            End If
        Catch ex As Exception
            If cmd = "?0$" Then
                Exit Sub
            Else
                MsgBox("SND:" & ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The tens digit selects the phase (0 alternating, 10 forward, 20 reverse, 30 jog), and the
    ''' ones digit is 0 before the move command is issued and 1 while waiting for torque or turns.
    ''' </summary>
    Public CONTROLMODE As Integer
    Public Const CM_BREAK = 0
    Public Const CM_FORWARD = 10
    Public Const CM_REVERSE = 20
    Public Const CM_JOG = 30

    ''' <summary>
    ''' These values match the STATUS codes listed with the STATUS field below.
    ''' </summary>
    Public Const ST_STOPPED = 0
    Public Const ST_LIMIT = 1
    Public Const ST_ERROR = 2
    Public Const ST_RUNNING = 3

    Public Const ERR_TRANSDUCER = 1

    Public MODES() As String

    ''' <summary>
    ''' Besides sending the stop, this makes MachineControl skip its control logic for the next five
    ''' cycles and restarts the STOPTIME count that paces repeated stops in standby.
    ''' </summary>
    Public Sub ALLSTOP()

        SerialPort_Send("0$") 'This stops the machine by triggering the E-stop condition on the Foxboro Controller.

        DELAY = 5
        COUNTING = False

        STOPPED = True
        STOPTIME = 0


    End Sub

    ''' <summary>
    ''' Returns Nothing for any ID outside 1 to 5, because no Case Else assigns a result.
    ''' </summary>
    Public Function MachineType() As String
        Try
            Select Case MACHINEID
                Case 1
                    MachineType = "ERV-750 Ver1"
                Case 2
                    MachineType = "ERV-750 Ver2"
                Case 3
                    MachineType = "TM-7HD"
                Case 4
                    MachineType = "TM-7SD"
                Case 5
                    MachineType = "TM-6"

            End Select
        Catch ex As Exception

        End Try

    End Function

    Public DPI As Single

    Public MACHINEID As Integer
    Public MACHINEDATA As String
    Public ResetOnConnect As Boolean

    ''' <summary>
    ''' Called once per control cycle. It works in three stages: it updates counters and the
    ''' timeout, it computes TRQ for the current MACHINEID, and then, unless a post-stop delay or
    ''' standby applies, it steps the CONTROLMODE state machine by at most one transition.
    ''' </summary>
    Public Sub MachineControl()

        ' The 16 slots hold peak torque per tenth of a turn over a 1.5-turn window. The array
        ' keeps its contents between calls because it is Static.
        Static TRQMAXBUF(15) As Integer
        Dim TRQ_SUB0 As Integer
        Static COUNT_X As Integer


        ' COUNTING is True only when the count changed since the previous call.
        COUNTING = (COUNT <> COUNT_X)
        COUNT_X = COUNT

        STARTTIME = STARTTIME + 1
        STOPTIME = STOPTIME + 1

        ' Once TIMEOUT passes 10, which is the eleventh call since it was last zeroed, the link is
        ' treated as lost. The machine ID and data are cleared, the motor is stopped, and the port
        ' is closed.
        TIMEOUT = TIMEOUT + 1
        If TIMEOUT > 10 Then
            MACHINEID = 0
            STATUS = ST_STOPPED
            If fMain.Controller.keepCount Then
                COUNT = COUNT
            Else
                COUNT = 0
            End If
            MACHINEDATA = ""
            ALLSTOP()
            STANDBY = True
            fMain.Controller.CloseSerialPort()
            lostCOM = True
            Exit Sub
        End If

        ' While Reset is running, the min/max tracking is skipped so that the zeroed COUNT does
        ' not widen the travel range used by the reverse end-of-travel test.
        If Not _beingReset Then
            If COUNT < COUNTMIN Then COUNTMIN = COUNT
            If COUNT > COUNTMAX Then COUNTMAX = COUNT
        End If

        Dim i As Integer

        ' Each ID sets its own full-scale limit, counts per turn and torque gain. IDs 1 and 2 use
        ' the absolute ADC difference minus ADCZT, so with ADC1=100, ADC2=40 and ADCZT=18 the
        ' torque is (60-18)*2 = 84. IDs 3 to 5 report torque only while the status is ST_RUNNING.
        Select Case MACHINEID
            Case 1
                MAXLIMIT = 750
                CPT = 10.8
                K = 2
                TRQ = (Math.Abs(ADC1 - ADC2) - ADCZT) * K
            Case 2
                MAXLIMIT = 750
                CPT = 43.2
                K = 2
                TRQ = (Math.Abs(ADC1 - ADC2) - ADCZT) * K
            Case 3

                MAXLIMIT = 2500
                CPT = 50
                K = 2.4

                If STATUS = ST_RUNNING Then
                    TRQ = (ADC1 - ADC2) * K
                Else
                    TRQ = 0
                End If
            Case 4
                MAXLIMIT = 1500
                CPT = 50
                K = 1.68

                If STATUS = ST_RUNNING Then
                    TRQ = (ADC1 - ADC2) * K
                Else
                    TRQ = 0
                End If
            Case 5
                MAXLIMIT = 2500
                CPT = 100
                K = 3

                If STATUS = ST_RUNNING Then
                    TRQ = (ADC1 - ADC2) * K
                Else
                    TRQ = 0
                End If
        End Select

        ' A negative result, such as an offset larger than the difference, is clamped to zero.
        If TRQ < 0 Then TRQ = 0

        '-- If a stop was just issued, wait before issuing further commands
        If DELAY > 0 Then
            DELAY -= 1
            Exit Sub
        End If

        If STANDBY Then
            ' Dropping the ones digit means the next run restarts its phase from the command step,
            ' for example 31 becomes 30 and 11 becomes 10.
            CONTROLMODE = Int(CONTROLMODE / 10) * 10 'clear bit 0 (just make sure it is 0 or 10)

            ' Because ALLSTOP zeroes STOPTIME, the stop is resent every 20 cycles for as long as
            ' standby lasts.
            If STOPTIME Mod 20 = 0 Then
                ALLSTOP()
            End If

        Else

            If DELAY > 0 Then
                Exit Sub
            End If

            If STATUS = ST_ERROR Then
                ALLSTOP()
                STANDBY = True
            End If

            ' The expression is a bitwise And of an Integer and a Boolean. A code of 1 gives 1 And
            ' 0 = 0, so it is ignored here. Any other nonzero code gives code And -1, which is
            ' nonzero, so the machine stops.
            If ERRCODE And Not (ERRCODE = ERR_TRANSDUCER) Then
                ALLSTOP()
                STANDBY = True
                InOperation = False
            End If

            INSUFTRQ = False

            '-- Record the highest torque per position in the rotation buffer and clear the next position.
            i = Math.Abs((COUNT / CPT * 10) Mod 15)
            If TRQ > TRQMAXBUF(i) Then TRQMAXBUF(i) = TRQ
            ' The slot one tenth of a turn ahead in the travel direction is cleared, so the buffer
            ' holds only peaks from the recent stretch of rotation.
            i = Math.Abs((COUNT / CPT * 10 + DIRCUR) Mod 15)
            TRQMAXBUF(i) = 0

            Select Case CONTROLMODE

                ' This phase alternates direction on each pass until an operating direction
                ' DIROPER is chosen.
                Case CM_BREAK

                    If DIROPER <> 0 Then
                        '-- push command mode forward
                        CONTROLMODE = CM_FORWARD 'move onto control mode 10
                        Exit Sub
                    End If

                    ' After the required number of hits at one setpoint, the setpoint rises by
                    ' half an increment. In EXER mode (increment 50, two attempts) it goes 50, 75,
                    ' 100 and so on, capped at LIMIT.
                    If SETPTATTEMPT >= SETPTATTEMPTS Then
                        SETPT += LIMITINCR / 2
                        SETPTATTEMPT = 0
                    End If

                    If SETPT > LIMIT Then SETPT = LIMIT
                    SETADCLIMIT(SETPT)

                    ' A zero DIRCUR starts to the right. Otherwise each pass through this phase
                    ' flips the direction.
                    If DIRCUR = 0 Then
                        SETDIR(1) 'go to the right
                    Else
                        SETDIR(-DIRCUR)
                    End If

                    '-- push command mode forward, but must wait for TRQ to reach SETPT before moving on
                    CONTROLMODE += 1

                Case CM_BREAK + 1

                    '-- enter the loop leading to stopping the machine as it gets the appropriate torque.  Also self-corrects as it goes if it doesn't reach torque right away.
                    If DIRCUR = 1 Then
                        STATUSSTRING = Translations.tryRight & " " & Translations.setPoint & "= " & SETPT
                    End If

                    If DIRCUR = -1 Then
                        STATUSSTRING = Translations.tryLeft & " " & Translations.setPoint & "= " & SETPT
                    End If

                    ' When the controller reports it hit its own limit, the setpoint counts as
                    ' reached.
                    If STATUS = ST_LIMIT Then TRQ = SETPT

                    SETADCLIMIT(SETPT)

                    ' Reaching torque stops the motor and returns to phase 0, which reverses
                    ' direction. Once the setpoint is already at LIMIT and has been hit the
                    ' required number of times, the run ends in standby with INSUFTRQ set.
                    If TRQ >= SETPT Then

                        '-- Otherwise if TRQ = SETPT then begin reversal phase:
                        ALLSTOP()
                        TRQ = SETPT
                        SETPTATTEMPT += 1

                        CONTROLMODE = CM_BREAK

                        If SETPT = LIMIT And SETPTATTEMPT >= SETPTATTEMPTS Then
                            InOperation = False
                            STANDBY = True
                            INSUFTRQ = True
                            Exit Sub
                        End If


                    Else

                        '-- If the machine turns 3 or more full revolutions (3 * CPT),
                        '-- continue in the forward running mode in the current direction.

                        If (Math.Abs(COUNT / CPT) >= 3) Then
                            DIROPER = DIRCUR
                            CONTROLMODE = CM_FORWARD + 1
                            Exit Sub
                        End If

                    End If


                Case CM_FORWARD

                    '-- don't need to move in this direction so short-circuit control to Case 0
                    If DIROPER = 0 Then
                        CONTROLMODE = CM_BREAK
                        Exit Sub
                    End If

                    If SETPTATTEMPT >= SETPTATTEMPTS Then
                        SETPT += LIMITINCR / 2
                        SETPTATTEMPT = 0
                    End If

                    If SETPT > LIMIT Then SETPT = LIMIT

                    ' In manual mode the full limit is always the target, which bypasses the
                    ' stepwise increase.
                    If MODE = "MAN" Then
                        SETPT = LIMIT
                    End If

                    SETADCLIMIT(SETPT)

                    '-- Issue the direction command
                    SETDIR(DIROPER)

                    '-- push command mode forward, but must wait for TRQ to reach SETPT before moving on
                    CONTROLMODE += 1

                Case CM_FORWARD + 1

                    '-- enter the loop leading to stopping the machine as it gets the appropriate torque.  Also self-corrects as it goes if it doesn't reach torque right away.
                    STATUSSTRING = Translations.running & " " & Translations.setPoint & "= " & SETPT

                    If MODE = "MAN" Then
                        SETPT = LIMIT
                    End If

                    If STATUS = ST_LIMIT Then TRQ = SETPT

                    SETADCLIMIT(SETPT)

                    ' On reaching torque, the count is saved in SETPTCOUNT as the reversal point
                    ' and the reverse phase starts, unless the maximum setpoint has been
                    ' exhausted, in which case the run goes to standby.
                    If TRQ >= SETPT Then

                        '-- Otherwise if TRQ = SETPT then begin reversal phase:
                        ALLSTOP()
                        TRQ = SETPT
                        SETPTATTEMPT += 1

                        STATUSSTRING = SETPT & " @ " & FormatNumber((COUNT - ZEROCOUNT) / CPT, 1)

                        CONTROLMODE = CM_REVERSE
                        SETPTCOUNT = COUNT

                        If SETPT >= LIMIT And SETPTATTEMPT >= SETPTATTEMPTS Then
                            InOperation = False
                            STANDBY = True
                            INSUFTRQ = True
                            Exit Sub
                        End If

                    ElseIf (COUNT - SETPTCOUNT) * DIRCUR / CPT > REVTURNS_SH Then

                        '-- For the first short turn of the torque test, take the MaxTrq to see if the torque
                        '-- is near the set point.

                        STATUSSTRING = ""
                        SETPTCOUNT = COUNT
                        SETPTATTEMPT = 0

                        ' TRQ_SUB0 is a fresh local that starts at zero on every call, so this
                        ' finds the highest recent peak in the ring buffer.
                        For i = 0 To UBound(TRQMAXBUF)
                            If TRQMAXBUF(i) > TRQ_SUB0 Then TRQ_SUB0 = TRQMAXBUF(i)
                        Next


                        If MODE <> "MAN" Then

                            ' When the setpoint sits well above the observed peak, the targets are
                            ' eased down. With increment 50, SETPT 200 and a peak of 100, 200 >
                            ' 162.5 lowers SETPT to 175. Then LIMIT 300 > 275 lowers LIMIT to 250.
                            ' SETPT never drops below 50.
                            If SETPT > TRQ_SUB0 + LIMITINCR * 1.25 Then
                                SETPT = SETPT - LIMITINCR * 0.5
                            End If

                            If SETPT < 50 Then
                                SETPT = 50
                            End If

                            If LIMIT > SETPT + LIMITINCR * 2 Then
                                LIMIT -= LIMITINCR
                            End If

                            Exit Sub

                        End If

                    End If

                Case CM_REVERSE

                    '-- don't need to move in this direction so short-circuit control to Case 10
                    If DIROPER = 0 Then
                        CONTROLMODE = CM_FORWARD
                        Exit Sub
                    End If

                    '-- don't need to reverse this direction in Manual mode, so short-circuit control to Case 10
                    If MODE = "MAN" Then
                        CONTROLMODE = CM_FORWARD
                        Exit Sub
                    End If

                    SETADCLIMIT(LIMIT)

                    '-- Issue the direction command
                    SETDIR(-DIROPER)

                    ' If the setpoint had reached the full limit, the machine backs off the long
                    ' distance. Otherwise it backs off the short one, with the distances set by
                    ' SetMode.
                    If SETPT = LIMIT Then REVTURNS = REVTURNS_LG Else REVTURNS = REVTURNS_SH

                    '-- push command mode forward, but must wait for the reversal to complete before proceeding
                    CONTROLMODE += 1

                Case CM_REVERSE + 1

                    If STATUS = ST_LIMIT Then TRQ = LIMIT

                    SETADCLIMIT(LIMIT)

                    ' The reversal ends after REVTURNS turns from the reversal point, or within
                    ' 1/25 of a turn of the furthest count seen in that direction (2 counts when
                    ' CPT=50), or when torque reaches LIMIT. It then returns to the forward phase.
                    If Math.Abs((COUNT - SETPTCOUNT) / CPT) >= REVTURNS Or (DIRCUR = 1 And COUNT >= COUNTMAX - CPT / 25) Or (DIRCUR = -1 And COUNT <= COUNTMIN + CPT / 25) Or TRQ >= LIMIT Then
                        InOperation = False
                        ALLSTOP()
                        CONTROLMODE = CM_FORWARD
                    End If

                    ' Shows the turns still to go, which turns negative if the reversal ends on
                    ' overshoot.
                    STATUSSTRING = Translations.reversing & " " & FormatNumber(REVTURNS - Math.Abs((COUNT - SETPTCOUNT) / CPT), 1)

                Case CM_JOG
                    'This jogs the machine to the right or to the left.
                    Select Case MACHINEID
                        ' For IDs 1 and 2, the jog uses SETDIR and then lowers the flow output
                        ' from the 100 that SETDIR sends down to 90.
                        Case 1, 2

                            '-- Issue the direction command
                            SETADCLIMIT(LIMIT)

                            SETDIR(DIRCUR)

                            SETGPM(90)

                            '-- push command mode forward, but must wait for TRQ to reach LIMIT before moving on
                            CONTROLMODE += 1

                        ' For IDs 3 to 5, torque is recomputed against ADC2Base instead of ADC2.
                        ' The direction strings are sent directly, without SETDIR, so DIRCUR and
                        ' the Direction fields are not updated here.
                        Case 3, 4, 5

                            Select Case MACHINEID
                                Case 3
                                    MAXLIMIT = 2500
                                    CPT = 50
                                    K = 2.4

                                    If STATUS = ST_RUNNING Then
                                        TRQ = (ADC1 - ADC2Base) * K
                                    Else
                                        TRQ = 0
                                    End If
                                Case 4
                                    MAXLIMIT = 1500
                                    CPT = 50
                                    K = 1.68

                                    If STATUS = ST_RUNNING Then
                                        TRQ = (ADC1 - ADC2Base) * K
                                    Else
                                        TRQ = 0
                                    End If
                                Case 5
                                    MAXLIMIT = 2500
                                    CPT = 100
                                    K = 3

                                    If STATUS = ST_RUNNING Then
                                        TRQ = (ADC1 - ADC2Base) * K
                                    Else
                                        TRQ = 0
                                    End If
                            End Select

                            If TRQ < 0 Then TRQ = 0

                            '-- enter the loop leading to stopping the machine as it gets the appropriate torque.
                            VMLog.LogItem("ADC2=" & ADC2 & "; ADC2Base=" & ADC2Base & "; TRQ=" & TRQ & "; CM_JOG")
                            ' ID 5 is excluded from this early torque stop.
                            If (TRQ >= LIMIT) And (MACHINEID <> 5) Then
                                ALLSTOP() 'Stop motor
                                TRQ = LIMIT
                                InOperation = False
                                STANDBY = True
                                INSUFTRQ = True
                            End If
                            STARTTIME = 0

                            '-- Issue the direction command
                            SETADCLIMIT(LIMIT)

                            If DIRCUR = 1 Then
                                SerialPort_Send("0$E1$")
                            End If

                            If DIRCUR = -1 Then
                                SerialPort_Send("0$D1$")
                            End If

                            '-- push command mode forward, but must wait for TRQ to reach LIMIT before moving on
                            CONTROLMODE += 1
                    End Select

                Case CM_JOG + 1
                    '-- enter the loop leading to stopping the machine as it gets the appropriate torque.

                    Select Case MACHINEID

                        ' IDs 1 and 2 keep the TRQ computed at the top of the cycle and fall
                        ' through to the shared checks below. The torque stop there applies only
                        ' to IDs above 2, but the ST_LIMIT check still applies to them.
                        Case 1, 2

                        Case 3, 4, 5
                            Select Case MACHINEID
                                Case 3
                                    MAXLIMIT = 2500
                                    CPT = 50
                                    K = 2.4

                                    If STATUS = ST_RUNNING Then
                                        TRQ = (ADC1 - ADC2Base) * K
                                    Else
                                        TRQ = 0
                                    End If
                                Case 4
                                    MAXLIMIT = 1500
                                    CPT = 50
                                    K = 1.68

                                    If STATUS = ST_RUNNING Then
                                        TRQ = (ADC1 - ADC2Base) * K
                                    Else
                                        TRQ = 0
                                    End If
                                Case 5
                                    MAXLIMIT = 2500
                                    CPT = 100
                                    K = 3

                                    If STATUS = ST_RUNNING Then
                                        TRQ = (ADC1 - ADC2Base) * K
                                    Else
                                        TRQ = 0
                                    End If
                            End Select

                            If TRQ < 0 Then TRQ = 0

                        ' An unknown or cleared machine ID leaves the jog waiting without sending
                        ' anything.
                        Case Else
                            Exit Sub

                    End Select

                    '-- enter the loop leading to stopping the machine as it gets the appropriate torque.  Also self-corrects as it goes if it doesn't reach torque right away.
                    If (TRQ >= LIMIT) And (MACHINEID > 2) Then
                        ALLSTOP()
                        TRQ = LIMIT
                        STANDBY = True
                        INSUFTRQ = True
                        InOperation = False
                    End If

                    SETADCLIMIT(LIMIT)

                    ' A limit reported by the controller ends the jog by entering standby. The
                    ' standby branch then issues the repeated stop.
                    If STATUS = ST_LIMIT Then
                        TRQ = LIMIT
                        InOperation = False
                        STANDBY = True
                        INSUFTRQ = True
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Waits for about ms milliseconds while pumping the message loop, so UI and timer events keep
    ''' running during the wait.
    ''' </summary>
    Public Sub Pause(ByVal ms As Integer)

        Dim startTick As Integer = Environment.TickCount

        ' TickCount wraps around, so the difference is masked to an unsigned 32-bit value.
        ' Starting at Int32.MaxValue, a next reading of Int32.MinValue gives -4294967295 And
        ' &HFFFFFFFF = 1 ms.
        While ((CLng(Environment.TickCount) - startTick) And &HFFFFFFFFL) < ms

            Application.DoEvents()

        End While

    End Sub

    ''' <summary>
    ''' Values above 100 are capped at 100, and the percentage is scaled to a 16-bit range. For
    ''' example, 100 becomes 65535, and 50 becomes 32767.5, which is rounded to 32768 on assignment
    ''' to the Integer.
    ''' </summary>
    Sub SETPSI(ByVal pct As Integer)

        If pct > 100 Then pct = 100

        pct = pct * 65535 / 100

        SerialPort_Send("B" & pct & "$")

    End Sub

    Public GPM As Integer

    ''' <summary>
    ''' This works like SETPSI but uses the "A" command, and it remembers the unscaled percentage in
    ''' GPM.
    ''' </summary>
    Sub SETGPM(ByVal pct As Integer)

        If pct > 100 Then pct = 100

        GPM = pct

        pct = pct * 65535 / 100

        SerialPort_Send("A" & pct & "$")


    End Sub

    Public STARTTIME As Integer
    Public STOPTIME As Integer

    Public JOGCOUNT As Integer
    Public TIMEOUT As Integer

    Public CONNECTED As Boolean

    Public PrevBUFFER As String
    Public AfterBUFFER As String

    Public TRQCHART As String

    Private startTick As Integer

    ''' <summary>
    ''' Sends the direction command for d (1 is right, -1 is left) and records it in DIRCUR.
    ''' </summary>
    Private Sub SETDIR(ByVal d As Integer)

        Select Case MACHINEID

            ' IDs 1 and 2 also set both outputs to 100 percent with each direction change.
            Case 1, 2
                If d = 1 Then
                    SerialPort_Send("0$E1$")
                End If

                If d = -1 Then
                    SerialPort_Send("0$D1$")
                End If

                SETPSI(100)

                SETGPM(100)

            Case 3, 4, 5
                '-- Always start at the index position for tests
                ADCSTOP = ADC1
                STARTTIME = 0
                Select Case d
                    Case 1
                        If Direction = "R" Then
                            SameDirection = True
                        ElseIf Direction = "" Then
                            Direction = "R"
                            SameDirection = True
                        End If

                        Direction = "R"

                        ' From a zero DIRCUR, the first block sets DIRCUR to 1, so the block below
                        ' also runs on the same call. The full sequence is therefore sent on a
                        ' first move.
                        If DIRCUR = 0 Then
                            SerialPort_Send("E1$0$")
                            DIRCUR = 1
                        End If

                        If DIRCUR = 1 Then
                            SerialPort_Send("D1$D1$0$")

                        End If

                        SerialPort_Send("E1$")

                        ' Pending input is read and discarded so that stale replies do not mix
                        ' with data after the direction change.
                        If Not fMain.Controller.UseOpenNETCF Then
                            fMain.Controller.SerialPort.ReadExisting()
                        End If

                    Case -1

                        If Direction = "L" Then
                            SameDirection = True
                        ElseIf Direction = "" Then
                            Direction = "L"
                            SameDirection = True
                        End If

                        Direction = "L"
                        If DIRCUR = 0 Then
                            SerialPort_Send("D1$0$")
                            DIRCUR = -1
                        End If

                        If DIRCUR = -1 Then
                            SerialPort_Send("E1$E1$0$")
                        End If

                        SerialPort_Send("D1$")

                        If Not fMain.Controller.UseOpenNETCF Then
                            fMain.Controller.SerialPort.ReadExisting()

                        End If

                End Select

        End Select

        DIRCUR = d

        STOPPED = False

    End Sub

    ''' <summary>
    ''' Converts a torque setpoint into ADC units and sends it, at most about once per 100 ms. K
    ''' comes from the last MachineControl cycle. For IDs 1 and 2 with setpoint 150, ADCZT 18 and K
    ''' 2, the result is 243/2 = 121.5, which rounds to 122. For ID 3 with K 2.4, the result is
    ''' 200/2.4, which becomes 83.
    ''' </summary>
    Private Sub SETADCLIMIT(ByVal targetSetpoint As Integer)

        Static lastSentTick As Integer

        Select Case MACHINEID
            Case 1, 2
                ADCLIMIT = (targetSetpoint + ADCZT + 75) / K
            Case 3, 4, 5
                ADCLIMIT = (targetSetpoint + 50) / K
        End Select

        ' Calls within the throttle window only update ADCLIMIT. The next call after the window
        ' sends the latest value.
        If Math.Abs(CLng(Environment.TickCount) - lastSentTick) > 100 Then
            SerialPort_Send("L" & ADCLIMIT & "$")
            lastSentTick = Environment.TickCount

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' The local reversal point and zero reference are cleared along with the count, so turn
    ''' displays measured from them start over.
    ''' </summary>
    Sub RESETCOUNT()

        SerialPort_Send("R$") 'This resets the counter on the Foxboro controller to zero.

        COUNT = 0

        SETPTCOUNT = 0
        ZEROCOUNT = 0

    End Sub
    ''' <summary>
    ''' Puts the whole control state back to its defaults, stops the motor, zeroes the counter and
    ''' clears the serial input.
    ''' </summary>
    Public Sub Reset()
        _beingReset = True

        ALLSTOP()

        ALLOWLIMITINCR = False

        CONTROLMODE = CM_BREAK

        COUNTMAX = 0
        COUNTMIN = 0

        COUNT = 0
        ' A CPT of 1 keeps the divisions by CPT finite until MachineControl sets the value for the
        ' machine.
        CPT = 1
        DIRCUR = 0
        DIROPER = 0
        ERRCODE = 0

        HIGHEST_CUR = 0
        HIGHEST_MAX = 0

        INSUFTRQ = False

        LIMIT = Settings.DefaultLimit
        MODE = "EXER"
        ' SetMode must follow the MODE assignment so that the increment, attempts and reverse
        ' turns match EXER.
        SetMode()

        SETPT = 50
        SETPTCOUNT = 0
        STANDBY = True

        TRQCHART = ""

        ZEROCOUNT = 0

        SameDirection = True
        ADC2Base = -1
        Direction = ""

        VMLog.LogItem("Reset ")

        RESETCOUNT()
        fMain.Controller.TurnGauge.Reset()
        ' The half-second pause pumps messages, so other events can run meanwhile, and _beingReset
        ' keeps them from updating the count range.
        Pause(500)

        ' Pending input is read off the port and then dropped along with BUFFER.
        If fMain.Controller.SerialPort.IsOpen Then
            BUFFER = fMain.Controller.SerialPort.ReadExisting()
        End If

        BUFFER = ""
        _beingReset = False

    End Sub

    ''' <summary>
    ''' In EXER mode the limit can be raised only after a run ended with insufficient torque. The
    ''' limit is clamped to MAXLIMIT, and raising it clears the flag.
    ''' </summary>
    Sub LimitUp()

        If MODE = "EXER" And Not INSUFTRQ Then
            Exit Sub
        End If

        LIMIT += LIMITINCR

        If LIMIT > MAXLIMIT Then LIMIT = MAXLIMIT

        INSUFTRQ = False

    End Sub

    ''' <summary>
    ''' The limit never goes below one increment. For example, with LIMIT 80 and increment 50, the
    ''' result is 30, which is then raised to 50.
    ''' </summary>
    Sub LimitDown()

        LIMIT -= LIMITINCR

        If LIMIT < LIMITINCR Then LIMIT = LIMITINCR

    End Sub

    Public Function GetMachineName() As String

        'This function returns a readable name for the machine.

        Select Case MACHINEID

            Case 1
                GetMachineName = "ERVX-750"

            Case 2
                GetMachineName = "ERV-750"

            Case 3
                GetMachineName = "TM-7HD"

            Case 4
                GetMachineName = "TM-7SD"

            Case 5
                GetMachineName = "TM-6"

            Case Else
                GetMachineName = "N/A"

        End Select

    End Function

    ''' <summary>
    ''' EMER uses bigger steps, a single attempt and shorter reversals than EXER. Any other mode,
    ''' such as MAN, leaves the previous values in place.
    ''' </summary>
    Sub SetMode()

        Select Case MODE

            Case "EXER"
                LIMITINCR = 50
                SETPTATTEMPTS = 2
                REVTURNS_SH = 1       '-- The number of turns the machine reverses by when searching for a narrow angle.
                REVTURNS_LG = 3       '-- The number of turns the machine reverses by when searching for a wide angle.

            Case "EMER"
                LIMITINCR = 100
                SETPTATTEMPTS = 1
                REVTURNS_SH = 0.75
                REVTURNS_LG = 1.5

        End Select

    End Sub

    ''' <summary>
    ''' Reads modes.dat into MODES, one entry per CRLF-separated line. Because of On Error Resume
    ''' Next, a missing or unreadable file leaves MODES unchanged.
    ''' </summary>
    Sub LoadModes()

        On Error Resume Next

        Dim sr As New System.IO.StreamReader(AppPath & "\modes.dat")

        MODES = Split(sr.ReadToEnd, vbCrLf)
        sr.Close()

    End Sub

    '-- Runtime variables
    Public ADC1 As Integer 'aADC_ADC1
    Public ADC2 As Integer 'aADC_ADC2
    Public ADCLIMIT As Integer
    Public ADCSTOP As Integer
    Public SETPT As Integer
    Public TRQ As Integer
    Public HIGHEST_CUR As Integer  'aCKMax_Cur
    Public HIGHEST_MAX As Integer  'aCKLvl
    '-- Revolution variables
    Public CPT As Double        '-- Counts per turn
    Public COUNT As Integer
    Public COUNTMIN As Integer
    Public COUNTMAX As Integer
    ''' <summary>
    ''' This is the count where the last reversal or short-turn check began. Reverse distance and
    ''' forward progress are both measured from here.
    ''' </summary>
    Public SETPTCOUNT As Integer '-- Reversal point
    Public ZEROCOUNT As Integer  'aCKZeroCount
    Public REVTURNS As Double
    Public K As Double
    Public REVTURNS_SH As Double
    Public REVTURNS_LG As Double
    '-- Control variables
    Public STATUS As Integer
    '-- 0: Not operating
    '-- 1: Operating and reached limit
    '-- 2: Error (1-transducer, 2-?)
    '-- 3: Operating
    Public ERRCODE As Integer
    '-- 1: Transducer error
    Public INSUFTRQ As Boolean
    Private DELAY As Integer              '-- Number of control cycles to wait after a stop.
    Public SETPTATTEMPTS As Integer       '-- # of spikes we'll try to reach before backing off
    Public SETPTATTEMPT As Integer        '-- Counter of attempts  
    '-- Display variables
    Public STATUSSTRING As String

    Public COUNTING As Boolean
    Public STOPPED As Boolean
    Public TRQCHART_MAXINDEX As Integer


#Region " STATIC VARIABLES "

    '-- Control variables

    Public lostCOM As Boolean = False

    ''' <summary>
    ''' The value -1 is what Reset assigns. The jog torque for IDs 3 to 5 subtracts this field
    ''' instead of ADC2.
    ''' </summary>
    Public ADC2Base As Integer = -1
    ''' <summary>
    ''' This is the zero-torque offset that IDs 1 and 2 subtract in the torque formula and add in
    ''' SETADCLIMIT.
    ''' </summary>
    Public ADCZT As Integer = 18
    Public LIMIT As Integer = 150
    Public MAXLIMIT As Integer = 750
    Public LIMITINCR As Integer = 50
    Public ALLOWLIMITINCR As Boolean = False

    Public RH As Integer = 1
    Public LH As Integer = -1
    Public STANDBY As Boolean = True
    ''' <summary>
    ''' Zero means no operating direction has been chosen yet, so the state machine stays in the
    ''' alternating phase.
    ''' </summary>
    Public DIROPER As Integer = 0
    ''' <summary>
    ''' Holds the current direction: 1 is right, -1 is left, and 0 is unset.
    ''' </summary>
    Public DIRCUR As Integer = 1
    Public MODE As String = "EXER"  'string EXER; string EMER; string MAN
    '-- Display variables
    Public BUFFER As String = String.Empty

    Private numberTicksToReset As Integer = 1000
    Public adc2ErrorValue As Integer = 0
    Public SameDirection As Boolean = True
    Public Direction As String = ""
    Public InOperation As Boolean = False
    Public ShowTransducerMessage As Boolean = True

    Private _beingReset As Boolean = False

#End Region

End Module
