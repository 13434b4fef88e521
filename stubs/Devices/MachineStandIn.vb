' Stand-in for the valve-exercising machine's controller, a device that cannot be had here. It
' simulates a valve that turns freely between two end stops, the valve starting midway, and speaks
' the controller's protocol: "?0$" takes one simulation step and answers
' "id,status,errcode,count,adc1,adc2$"; "0$" stops, "E1$" turns right, "D1$" turns left, "R$"
' zeroes the count, "L<n>$" sets the ADC limit (status 1 and a stop when ADC1 - ADC2 reaches it),
' "A<n>$" and "B<n>$" (flow and pressure) are taken and change nothing here.
Module MachineStandIn

    Private Const StatusStopped As Integer = 0
    Private Const StatusLimit As Integer = 1
    Private Const StatusRunning As Integer = 3
    Private Const ReferenceADC As Integer = 100
    Private Const FreeLoad As Integer = 10
    Private Const StopLoadStep As Integer = 20

    Public Sub Run(ByVal machineID As Integer, ByVal travelTurns As Double)
        Dim countsPerTurn As Double = New Double() {0, 10.8, 43.2, 50, 50, 100}(machineID)
        Dim stepCounts As Integer = CInt(countsPerTurn / 5)
        Dim endStop As Integer = CInt(travelTurns * countsPerTurn / 2)
        Dim position, count, direction, status, load As Integer
        Dim adcLimit As Integer = Integer.MaxValue
        Dim input As Stream = Console.OpenStandardInput()
        Dim output As Stream = Console.OpenStandardOutput()
        Dim command As New StringBuilder

        Do
            Dim character As Integer = input.ReadByte()
            If character < 0 Then Exit Do
            If character <> AscW("$") Then
                command.Append(ChrW(character))
                Continue Do
            End If

            Select Case Left(command.ToString(), 1)
                Case "?"
                    If status = StatusRunning Then
                        Dim reached As Integer = Math.Max(-endStop, Math.Min(endStop, position + direction * stepCounts))
                        count += reached - position
                        ' Against an end stop the valve stands and the load climbs.
                        If reached = position Then load += StopLoadStep Else load = FreeLoad
                        position = reached
                        If load >= adcLimit Then
                            status = StatusLimit
                            direction = 0
                        End If
                    End If
                    Dim reply As String = machineID & "," & status & ",0," & count & "," & (ReferenceADC + If(status = StatusStopped, 0, load)) & "," & ReferenceADC & "$"
                    output.Write(Encoding.ASCII.GetBytes(reply), 0, reply.Length)
                    output.Flush()
                Case "0"
                    direction = 0
                    status = StatusStopped
                Case "E"
                    direction = 1
                    status = StatusRunning
                    load = FreeLoad
                Case "D"
                    direction = -1
                    status = StatusRunning
                    load = FreeLoad
                Case "R"
                    count = 0
                Case "L"
                    adcLimit = CInt(Val(command.ToString().Substring(1)))
            End Select
            command.Clear()
        Loop
    End Sub

End Module
