' Holds the program's settings as module-level fields and moves them to and from settings.txt as
' "Key=Value" lines under a "[Settings]" header. GetSettings reads the file in the version folder,
' assigns the keys it knows, and keeps other lines verbatim in OtherSettings before applying port
' and baud defaults. SaveSettings writes the fields back and ends with OtherSettings, so those
' lines survive a round trip. SaveSettingsForOldVersion writes fewer keys to settings.txt directly
' under AppPath. Locked starts True and is cleared only when GetSettings reads to the end.
Option Compare Text

Imports System.IO

Module Settings
    Public LockValves As Boolean
    Public ActDateLimit As Integer
    Public ActNoLimit As Integer
    Public DesktopDatabase As String
    Public LastKnownServer As String

    'Main Menu Settings
    Public GPSName As String = ""
    Public GPS_InternalPort As String = ""
    Public ControllerPort As String = "COM1"
    Public CurrControllerPort As String = String.Empty
    Public GPSPort As String = "COM1"
    Public GPSBaud As String = "4800"
    ''' <summary>
    ''' GPSSearch compares this radius against distances in feet.
    ''' </summary>
    Public GPSRadius As String = "50"
    Public DataPort As String = none

    Public DefaultLimit As Integer = 150
    Public CompanyName As String = "E.H. Evnezo Company"
    Public DesktopVersion As String = "3.6.0"
    Public Version As String = GetVersion()
    Public Locked As Boolean = True
    Public DataPortSameAsControllerPort As Boolean = False

    Public DTEnabled As Boolean = True
    Public ACCEnabled As Boolean = True
    Public DeviceID As String = GetDeviceID()
    Public DTFeature As Boolean = True
    Public FlashDT As Boolean = True
    Public TCPDT As Boolean = False
    Public fDTID As String = String.Empty

    ''' <summary>
    ''' Lines whose key GetSettings does not handle, joined with CRLF; SaveSettings writes them back
    ''' unchanged.
    ''' </summary>
    Public OtherSettings As String
    Public Sub SaveSettings()
        ' The StreamWriter replaces the whole file, so any key not written here is lost on the
        ' next read.
        Dim WriteFile As New StreamWriter(AppPath & mGlobal.version & "\settings.txt")
        WriteFile.WriteLine("[Settings]")
        WriteFile.WriteLine("Language=" & currentLang)

        WriteFile.WriteLine("ControllerPort=" & ControllerPort)
        WriteFile.WriteLine("GPSPort=" & GPSPort)
        WriteFile.WriteLine("GPSBaud=" & GPSBaud)
        WriteFile.WriteLine("GPSRadius=" & GPSRadius)
        ' An empty DataPort is stored as NONE rather than as an empty value.
        If DataPort = "" Then
            WriteFile.WriteLine("DataPort=NONE")
        Else
            WriteFile.WriteLine("DataPort=" & DataPort)
        End If

        WriteFile.WriteLine("DefaultLimit=" & DefaultLimit)
        ' GPSRadius goes out under two keys; GetSettings maps both back to GPSRadius, so the later
        ' line in the file wins.
        WriteFile.WriteLine("GPSSearchRadius=" & GPSRadius)
        WriteFile.WriteLine("CompanyName=" & CompanyName)
        WriteFile.WriteLine("Version=" & Version)
        WriteFile.WriteLine("GPSName=" & GPSName)
        WriteFile.WriteLine("GPSInternalPort=" & GPS_InternalPort)
        WriteFile.WriteLine("DesktopVersion=" & DesktopVersion)
        WriteFile.WriteLine("ActDateLimit=" & ActDateLimit)
        WriteFile.WriteLine("ActNoLimit=" & ActNoLimit)
        WriteFile.WriteLine("Database=" & DesktopDatabase)
        WriteFile.WriteLine("LockValves=" & LockValves)
        WriteFile.WriteLine("LastKnownServer=" & LastKnownServer)

        ' Without this line, GetSettings leaves DTEnabled at its current value.
        If DTFeature Then
            WriteFile.WriteLine("DTEnabled=" & DTEnabled)
        End If

        WriteFile.WriteLine("DeviceID=" & DeviceID)
        WriteFile.WriteLine("NumValves=" & NumValves)
        WriteFile.WriteLine("NumValvesModified=" & NumValvesModified)
        WriteFile.WriteLine("NumActivities=" & nbrActivities)
        WriteFile.WriteLine("dtFirst=" & dtFirst)

        WriteFile.WriteLine(OtherSettings)
        WriteFile.Close()
    End Sub
    ''' <summary>
    ''' With languageOnly True, only currentLang is set and reading stops at the Language line.
    ''' Otherwise every key is applied and the defaults after the loop follow. A missing file or a
    ''' failed conversion ends reading silently and keeps assignments already made.
    ''' </summary>
    Public Sub GetSettings(ByVal languageOnly As Boolean)
        'This should get settings that should have been saved within a Users Current Top Most Directory, eg Current, Version3.6 2Desktop
        OtherSettings = ""
        Try
            Dim ReadFile As New StreamReader(AppPath & mGlobal.version & "\settings.txt")
            Dim StringRead As String
            Try
                ' Discards the first line, the "[Settings]" header.
                StringRead = ReadFile.ReadLine
                Dim EqualLocs As Integer
                Dim VariableName As String
                Dim Variablevalue As String
                Dim LockValvesStr As String
                While True
                    StringRead = ReadFile.ReadLine


                    EqualLocs = InStr(StringRead, "=")
                    ' The loop ends at the first line without "=", including end of file, where
                    ' InStr on Nothing gives 0.
                    If EqualLocs < 1 Then Exit While
                    ' The key is everything before the first "=" and the value the rest, both
                    ' trimmed, so a value may itself contain "=".
                    VariableName = Trim(Mid(StringRead, 1, EqualLocs - 1))
                    Variablevalue = Trim(Mid(StringRead, EqualLocs + 1))
                    If languageOnly Then
                        Select Case VariableName
                            Case "Language"
                                currentLang = Variablevalue
                                Exit While
                        End Select
                    Else

                        Select Case VariableName
                            Case "Database"
                                DesktopDatabase = Variablevalue
                            Case "GPSName"
                                GPSName = Variablevalue
                            Case "ControllerPort"
                                ControllerPort = Variablevalue
                            Case "GPSPort"
                                GPSPort = Variablevalue
                            Case "GPSInternalPort"
                                GPS_InternalPort = Variablevalue
                            Case "GPSBaud"
                                GPSBaud = Variablevalue
                            Case "GPSRadius"
                                GPSRadius = Variablevalue
                            Case "DataPort"
                                DataPort = Variablevalue
                            Case "DefaultLimit"
                                ' A value of 0, or one Val cannot read, gives 50 rather than the
                                ' initial 150.
                                If Val(Variablevalue) = 0 Then
                                    DefaultLimit = 50
                                Else
                                    DefaultLimit = Val(Variablevalue)
                                End If
                            Case "GPSSearchRadius"
                                GPSRadius = Variablevalue
                            Case "CompanyName"
                                CompanyName = Variablevalue
                            ' The stored text is not used; the version is recomputed, as DeviceID
                            ' is below.
                            Case "Version"
                                Version = GetVersion()
                            Case "ActDateLimit"
                                ' CType throws on non-numeric text; the catch below then skips the
                                ' remaining lines and the defaults after the loop, and Locked is
                                ' not cleared.
                                ActDateLimit = CType(Variablevalue, Integer)
                            Case "ActNoLimit"
                                ActNoLimit = CType(Variablevalue, Integer)
                            Case "DesktopVersion"
                                DesktopVersion = Variablevalue
                            Case "LockValves"
                                LockValvesStr = Variablevalue
                                ' A stored "False" sets LockValves to False, and any other value
                                ' sets it to True.
                                If LockValvesStr = "False" Then
                                    LockValves = False
                                Else
                                    LockValves = True
                                End If
                            Case "Language"
                                currentLang = Variablevalue
                            Case "LastKnownServer"
                                LastKnownServer = Variablevalue
                            Case "DTEnabled"
                                ' Implicit conversion of the "True" or "False" text SaveSettings
                                ' writes.
                                DTEnabled = Variablevalue
                            Case "DeviceID"
                                DeviceID = GetDeviceID()
                            ' These keys are matched so they do not land in OtherSettings and get
                            ' saved twice; the in-memory counts are kept.
                            Case "NumValves"
                                NumValves = NumValves
                            Case "NumValvesModified"
                                NumValvesModified = NumValvesModified
                            Case "NumActivities"
                                nbrActivities = nbrActivities
                            Case "dtFirst"
                                dtFirst = Variablevalue
                            Case Else
                                ' CRLF goes only between stored lines, never before the first.
                                If Len(OtherSettings) Then
                                    OtherSettings &= vbCrLf
                                End If
                                OtherSettings &= StringRead
                        End Select
                    End If
                End While
                ' Only ever sets the flag to True; an empty ControllerPort never counts as a
                ' match.
                If DataPort.ToUpper = ControllerPort.ToUpper And Not ControllerPort = "" Then
                    DataPortSameAsControllerPort = True
                End If
                Locked = False
                If Not languageOnly Then
                    If GPS_InternalPort = "" Then GPS_InternalPort = "COM8"

                    ' At 192 DPI or more, the COM1 and 4800 defaults become COM8 and 115200.
                    ' Otherwise COM1 becomes COM2 and the baud is forced to 4800 whatever was
                    ' stored.
                    If Machine.DPI >= 192.0F Then
                        If GPSPort = "COM1" Then GPSPort = "COM8"
                        If GPSBaud = "4800" Then GPSBaud = "115200"
                    Else
                        If GPSPort = "COM1" Then GPSPort = "COM2"
                        GPSBaud = "4800"
                    End If
                End If
            Catch ex As Exception
            Finally
                Try
                    ReadFile.Close()
                Catch ex As Exception
                End Try
            End Try

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes a subset of SaveSettings' keys, omitting the device and count entries, with DataPort
    ''' passed through ReverseTranslate back to its untranslated text.
    ''' </summary>
    Public Sub SaveSettingsForOldVersion()
        'This should save settings that should be saved within a Users Current Software Folder, eg Current, Version3.6, not Current\Version3.6 2Desktop
        Dim WriteFile As New StreamWriter(AppPath & "\settings.txt")
        WriteFile.WriteLine("[Settings]")
        WriteFile.WriteLine("Language=" & currentLang)

        WriteFile.WriteLine("ControllerPort=" & ControllerPort)
        WriteFile.WriteLine("GPSPort=" & GPSPort)
        WriteFile.WriteLine("GPSBaud=" & GPSBaud)
        WriteFile.WriteLine("GPSRadius=" & GPSRadius)
        WriteFile.WriteLine("DataPort=" & Translation.ReverseTranslate(DataPort))
        WriteFile.WriteLine("DefaultLimit=" & DefaultLimit)
        WriteFile.WriteLine("GPSSearchRadius=" & GPSRadius)
        WriteFile.WriteLine("CompanyName=" & CompanyName)
        WriteFile.WriteLine("Version=" & Version)
        WriteFile.WriteLine("GPSName=" & GPSName)
        WriteFile.WriteLine("GPSInternalPort=" & GPS_InternalPort)
        WriteFile.WriteLine("DesktopVersion=" & DesktopVersion)
        WriteFile.WriteLine("ActDateLimit=" & ActDateLimit)
        WriteFile.WriteLine("ActNoLimit=" & ActNoLimit)
        WriteFile.WriteLine("Database=" & DesktopDatabase)
        WriteFile.WriteLine("LockValves=" & LockValves)
        WriteFile.WriteLine(OtherSettings)
        WriteFile.Close()
    End Sub

End Module
