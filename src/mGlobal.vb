Module mGlobal

    ''' <summary>
    ''' The program's folder, with a trailing "\". The data files are in its folder "version".
    ''' </summary>
    Public AppPath As String
    Public version As String = "Data"

    Public currentLang As String = "English"
    Public dictCurrentLang As New Dictionary(Of String, String)
    Public dictReverseLang As New Dictionary(Of String, String)
    Public Const none As String = "None"

    Public NumValves As Integer
    Public NumValvesModified As Integer
    Public nbrActivities As Integer
    Public dtFirst As String

    ''' <summary>
    ''' Line 0 of Valves and Activities is the file's header (or empty); GPS has no header.
    ''' </summary>
    Public Valves() As String
    Public Activities() As String
    Public GPS() As String
    ''' <summary>
    ''' Valves holds at most this many valve lines; IDSearch reads the rest from the file.
    ''' </summary>
    Public MaxValvesArray As Integer = 2000
    Public OneValve As String

    Public Sub GetAppPath()
        AppPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\"
    End Sub

    Public Function GetVersion() As String
        Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
    End Function

    Public Function GetDeviceID() As String
        Return Environment.MachineName
    End Function

    Public Sub FileMoveSafe(ByVal source As String, ByVal dest As String)
        If File.Exists(dest) Then File.Delete(dest)
        File.Move(source, dest)
    End Sub

    Public Sub WaitCursor()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub DefaultCursor()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Installs the .bak files an update left, reads the data files and marks the data in use.
    ''' </summary>
    Public Sub LoadData()
        Dim folder As String = AppPath & version & "\"
        For Each backup As String In Directory.GetFiles(folder, "*.bak")
            FileMoveSafe(backup, Path.ChangeExtension(backup, ".txt"))
        Next

        Dim lines As String() = ReadDataFile(folder & "valves.txt", True)
        NumValves = lines.Length - 1
        Valves = lines.Take(MaxValvesArray + 1).ToArray()
        Activities = ReadDataFile(folder & "activities.txt", True)
        nbrActivities = Activities.Length - 1
        GPS = ReadDataFile(folder & "gps.txt", False)

        File.WriteAllText(folder & "db.lock", "")
    End Sub

    ''' <summary>
    ''' The file's lines less the empty ones. Where line 0 is a header, a missing file gives an
    ''' empty line 0.
    ''' </summary>
    Private Function ReadDataFile(ByVal fileName As String, ByVal hasHeader As Boolean) As String()
        Dim lines As New List(Of String)
        If File.Exists(fileName) Then lines.AddRange(File.ReadAllLines(fileName, System.Text.Encoding.Default))
        lines.RemoveAll(Function(line) line = "")
        If hasHeader And lines.Count = 0 Then lines.Add("")
        Return lines.ToArray()
    End Function

    Public Sub UnlockDatabase()
        File.Delete(AppPath & version & "\db.lock")
    End Sub

End Module
