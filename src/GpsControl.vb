''' <summary>
''' The GPS strip: reads the receiver's NMEA sentences on GPSPort and keeps the last fix.
''' </summary>
Public Class GpsControl

    Public Connected As Boolean = False
    ''' <summary>
    ''' Decimal degrees, south and west negative; 0, 0 until a fix.
    ''' </summary>
    Public LatDec As Double
    Public LonDec As Double
    Public HDOP As Double

    Private gpsPort As OpenNETCF.IO.Serial.Port
    Private received As String = ""

    Public Sub OpenGPS()
        Try
            gpsPort = New OpenNETCF.IO.Serial.Port(Settings.GPSPort)
            gpsPort.Open()
            Connected = True
            tmrGPS.Enabled = True
        Catch ex As Exception
            Connected = False
            lblPosition.Text = Translation.Translate("No GPS")
        End Try
    End Sub

    Public Sub CloseGPS()
        tmrGPS.Enabled = False
        gpsPort.Close()
        Connected = False
    End Sub

    Private Sub tmrGPS_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGPS.Tick
        received &= System.Text.Encoding.ASCII.GetString(gpsPort.Input)
        Dim lineEnd As Integer = received.IndexOf(vbLf)
        Do While lineEnd >= 0
            ReadSentence(received.Substring(0, lineEnd).Trim())
            received = received.Substring(lineEnd + 1)
            lineEnd = received.IndexOf(vbLf)
        Loop
        If LatDec = 0 And LonDec = 0 Then
            lblPosition.Text = Translation.Translate("No GPS fix")
        Else
            lblPosition.Text = Format(LatDec, "0.000000") & ", " & Format(LonDec, "0.000000") & "  HDOP " & HDOP
        End If
    End Sub

    ''' <summary>
    ''' $GPGGA,time,lat,N/S,lon,E/W,quality,satellites,hdop,...: a quality of 0 is no fix.
    ''' </summary>
    Private Sub ReadSentence(ByVal sentence As String)
        Dim fields() As String = sentence.Split(","c)
        If fields(0) <> "$GPGGA" OrElse fields.Length < 9 OrElse Val(fields(6)) = 0 Then Exit Sub
        LatDec = NmeaDegrees(fields(2), 2) * If(fields(3) = "S", -1, 1)
        LonDec = NmeaDegrees(fields(4), 3) * If(fields(5) = "W", -1, 1)
        HDOP = Val(fields(8))
    End Sub

    ''' <summary>
    ''' NMEA's degrees and decimal minutes ("4030.5" with 2 degree digits) as decimal degrees.
    ''' </summary>
    Private Shared Function NmeaDegrees(ByVal value As String, ByVal degreeDigits As Integer) As Double
        Return Val(value.Substring(0, degreeDigits)) + Val(value.Substring(degreeDigits)) / 60
    End Function

End Class
