' Starts one of the device stand-ins on its side of a socat pseudo-terminal (standard input and
' output): "machine <id> <travel in turns>" or "gps <latitude> <longitude> <hdop>".
Module Program

    Sub Main(ByVal args() As String)
        Select Case args(0)
            Case "machine"
                MachineStandIn.Run(CInt(args(1)), Val(args(2)))
            Case "gps"
                GpsStandIn.Run(Val(args(1)), Val(args(2)), Val(args(3)))
        End Select
    End Sub

End Module
