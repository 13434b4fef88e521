' Stand-in for the handheld's GPS receiver, a device that cannot be had here. Once a second it
' writes a $GPGGA sentence with a fix, and its checksum, for the position and HDOP it is given.
Module GpsStandIn

    Public Sub Run(ByVal latitude As Double, ByVal longitude As Double, ByVal hdop As Double)
        Dim output As Stream = Console.OpenStandardOutput()
        Do
            Dim sentence As String = "GPGGA," & Date.UtcNow.ToString("HHmmss") & ".00," & _
                NmeaAngle(latitude, "00") & "," & If(latitude < 0, "S", "N") & "," & _
                NmeaAngle(longitude, "000") & "," & If(longitude < 0, "W", "E") & ",1,08," & _
                hdop.ToString("0.0", CultureInfo.InvariantCulture) & ",0.0,M,0.0,M,,"
            Dim checksum As Integer = 0
            For Each character As Char In sentence
                checksum = checksum Xor AscW(character)
            Next
            Dim line As Byte() = Encoding.ASCII.GetBytes("$" & sentence & "*" & checksum.ToString("X2") & vbCrLf)
            output.Write(line, 0, line.Length)
            output.Flush()
            Thread.Sleep(1000)
        Loop
    End Sub

    ' Degrees and decimal minutes, as NMEA writes them: 40.5 is "4030.000000".
    Private Function NmeaAngle(ByVal degrees As Double, ByVal degreeFormat As String) As String
        Dim whole As Double = Math.Floor(Math.Abs(degrees))
        Return whole.ToString(degreeFormat) & ((Math.Abs(degrees) - whole) * 60).ToString("00.000000", CultureInfo.InvariantCulture)
    End Function

End Module
