''' <summary>
''' A valve found by Search.GPSSearch, with its bearing and position.
''' </summary>
Public Class cGPS
    Public ValveID As String
    Public Bearing As Decimal
    Public HDOP As Decimal
    Public Latitude As Decimal
    Public Longitude As Decimal
End Class
