' Finds valves either by an ID prefix or by distance from the current GPS fix. IDSearch scans the
' in-memory Valves array first. When NumValves exceeds MaxValvesArray, it also scans the rest of
' valves.txt, returning the first "^"-separated field of each match. The GPSSearch overloads read
' tab-separated latitude, longitude and ID entries from the shared GPS array, and measure
' great-circle distance in feet from the position in fMain.GpsControl1. Under Option Compare Text,
' every string comparison here ignores case.
Option Compare Text

Imports System.IO

Module Search
    Public Function IDSearch(ByVal SearchText As String) As String()
        Dim i As Integer
        ' SearchLen is how many leading characters are compared; an empty SearchText gives 0, so
        ' Left returns "" and every record matches until the cap.
        Dim SearchLen As Integer = Len(SearchText)
        Dim arr() As String
        Dim NbrFound As Integer = 0
        ReDim arr(-1)

        ' Starts at index 1, so Valves(0) is never searched.
        For i = 1 To UBound(Valves)
            If Left(Valves(i), SearchLen) = SearchText Then
                ReDim Preserve arr(NbrFound)
                arr(NbrFound) = Split(Valves(i), "^")(0)
                NbrFound = NbrFound + 1
                ' The check comes after the add, so up to 201 IDs can be returned.
                If NbrFound > 200 Then
                    Exit For
                End If
            End If
        Next i

        ' Skipped when the first pass already hit the cap.
        If NbrFound <= 200 And NumValves > MaxValvesArray Then
            'Search remainder of Valves File, i.e. Not Currently in Array
            Dim objReader As New StreamReader(AppPath & mGlobal.version & "\valves.txt")
            Dim line As Integer = 0
            While True
                OneValve = objReader.ReadLine()
                ' Stops at the first blank line as well as at end of file, because a Nothing from
                ' ReadLine compares equal to "".
                If OneValve = "" Then Exit While
                If line > MaxValvesArray And Left(OneValve, SearchLen) = SearchText Then
                    ReDim Preserve arr(NbrFound)
                    arr(NbrFound) = Split(OneValve, "^")(0)
                    NbrFound = NbrFound + 1
                    If NbrFound > 200 Then Exit While
                End If
                line = line + 1
            End While
            objReader.Close()
        End If
        Return arr
    End Function

    ''' <summary>
    ''' Returns the valves within Radius feet, keyed and therefore ordered by distance, nearest
    ''' first.
    ''' </summary>
    Public Function GPSSearch() As SortedList(Of Decimal, cGPS)

        Dim Radius As Decimal
        Try
            ' A GPSRadius that cannot convert to Decimal falls back to 25.
            Radius = CDec(GPSRadius)
        Catch ex As Exception
            Radius = 25
        End Try

        Dim currentLat As Decimal = CDec(fMain.GpsControl1.LatDec)
        Dim currentLon As Decimal = CDec(fMain.GpsControl1.LonDec)

        Dim returnList As New SortedList(Of Decimal, cGPS)
        Dim deg2radians As Decimal = CDec(Math.PI / 180)
        Dim earthRadiusInKilometers As Decimal = 6378.137D
        ' Sorting puts identical entries side by side so the check below skips exact duplicates.
        Array.Sort(GPS)
        For i As Integer = 0 To UBound(GPS)
            If i = 0 OrElse i > 0 AndAlso GPS(i) <> GPS(i - 1) Then
                Dim ValveLat As Decimal = CDec(Val(GPS(i)))
                Dim ValveLon As Decimal = CDec(Val(Split(GPS(i), vbTab)(1)))

                ' A zero latitude means the entry has no position.
                If ValveLat <> 0 Then
                    Dim dLon1 As Decimal = (ValveLon - currentLon) * deg2radians
                    Dim dLat1 As Decimal = (ValveLat - currentLat) * deg2radians

                    ' Haversine term a = sin²(Δlat/2) + cos(lat1)·cos(lat2)·sin²(Δlon/2); the next
                    ' line turns it into the central angle 2·atan2(√a, √(1−a)) in radians.
                    Dim halfChord As Decimal = ((Math.Sin(CDbl(dLat1 / 2)) ^ 2) + Math.Cos(CDbl(ValveLat * deg2radians)) * Math.Cos(currentLat * deg2radians) * (Math.Sin(CDbl(dLon1 / 2)) ^ 2))
                    Dim angularDistance As Decimal = CDec(2 * Math.Atan2(Math.Sqrt(halfChord), Math.Sqrt(1 - halfChord)))
                    Dim distance As Decimal = angularDistance * earthRadiusInKilometers
                    ' Kilometres times 3280.8399 feet per kilometre; 0.001° of latitude is
                    ' 0.0000174533 rad, 0.1113 km, about 365 ft, outside the default radius of 50.
                    Dim FeetApart As Decimal = CDec(distance * 3280.8399)

                    If Math.Abs(FeetApart) < Radius Then
                        Dim y As Decimal = Math.Sin(CDbl(dLon1)) * Math.Cos(CDbl(ValveLat * deg2radians))
                        Dim x As Decimal = Math.Cos(CDbl(currentLat * deg2radians)) * Math.Sin(CDbl(ValveLat * deg2radians)) - Math.Sin(CDbl(currentLat * deg2radians)) * Math.Cos(CDbl(ValveLat * deg2radians)) * Math.Cos(CDbl(dLon1))
                        Dim BearingToValve As Decimal = CDec(Math.Atan2(y, x))
                        Dim thisValve As New cGPS
                        thisValve.ValveID = Split(GPS(i), vbTab)(2)
                        Dim DTLat As Decimal = currentLat * deg2radians
                        Dim TVLat As Decimal = ValveLat * deg2radians
                        Dim DTLon As Decimal = currentLon * deg2radians
                        Dim TVLon As Decimal = ValveLon * deg2radians

                        ' Initial bearing from the current fix to the valve, converted from
                        ' radians by 57.29577951308232 degrees per radian, so it lies between −180
                        ' and 180.
                        BearingToValve = CDec(Math.Atan2(Math.Sin(CDbl(TVLon - DTLon)) * Math.Cos(CDbl(TVLat)), Math.Cos(CDbl(DTLat)) * Math.Sin(CDbl(TVLat)) - Math.Sin(CDbl(DTLat)) * Math.Cos(CDbl(TVLat)) * Math.Cos(CDbl(TVLon - DTLon))) * 57.29577951308232)

                        ' Maps the bearing onto 0 to 360; −90 becomes 270.
                        thisValve.Bearing = (BearingToValve + 360) Mod 360
                        thisValve.HDOP = CDec(fMain.GpsControl1.HDOP)
                        thisValve.Latitude = ValveLat
                        thisValve.Longitude = ValveLon
                        Try
                            ' Distance is the key, so a second valve at exactly the same distance
                            ' throws here. That valve is left out, and the log records it.
                            returnList.Add(FeetApart, thisValve)
                        Catch ex As Exception
                            LogItem(thisValve.ValveID & " " & ex.Message)
                            WriteLog()
                        End Try
                    End If
                End If
            End If
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Distance in feet, to one decimal, from the current fix to valveID's entry, or −9999 when
    ''' there is no fix (both coordinates 0) or no matching entry with a nonzero latitude.
    ''' </summary>
    Public Function GPSSearch(ByVal valveID As String) As Decimal

        Dim currentLat As Decimal = CDec(fMain.GpsControl1.LatDec)
        Dim currentLon As Decimal = CDec(fMain.GpsControl1.LonDec)
        Dim FeetApart As Decimal = -9999
        If currentLat = 0 And currentLon = 0 Then
            Return FeetApart
        End If

        Dim deg2radians As Decimal = CDec(Math.PI / 180)
        Dim earthRadiusInKilometers As Decimal = 6378.137D

        For i As Integer = 0 To UBound(GPS)
            ' GPS is not sorted here, so only duplicates that are already adjacent are skipped; if
            ' several different entries carry the ID, the last one wins.
            If i = 0 OrElse i > 0 AndAlso GPS(i) <> GPS(i - 1) Then
                If Split(GPS(i), vbTab)(2) = valveID Then
                    Dim ValveLat As Decimal = CDec(Val(GPS(i)))
                    Dim ValveLon As Decimal = CDec(Val(Split(GPS(i), vbTab)(1)))

                    If ValveLat <> 0 Then
                        Dim dLon As Decimal = (ValveLon - currentLon) * deg2radians
                        Dim dlat As Decimal = (ValveLat - currentLat) * deg2radians

                        Dim halfChord As Decimal = ((Math.Sin(CDbl(dlat / 2)) ^ 2) + Math.Cos(CDbl(ValveLat * deg2radians)) * Math.Cos(currentLat * deg2radians) * (Math.Sin(CDbl(dLon / 2)) ^ 2))
                        Dim angularDistance As Decimal = CDec(2 * Math.Atan2(Math.Sqrt(halfChord), Math.Sqrt(1 - halfChord)))
                        Dim distance As Decimal = angularDistance * earthRadiusInKilometers
                        FeetApart = distance * 3280.8399
                    End If
                End If
            End If
        Next
        FeetApart = Math.Round(FeetApart, 1)
        Return FeetApart
    End Function

End Module
