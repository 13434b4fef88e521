Option Compare Text

Imports System.Text

Module VMLog
    Public Property WriteHeader() As Boolean
        Get
            Return _Header
        End Get
        Set(ByVal value As Boolean)
            _Header = value
        End Set
    End Property
    Private _Header As Boolean = True
    Private _lastWrite As Integer
    Public sb As New StringBuilder
    ''' <summary>
    ''' LogItem collects timestamped lines in sb; WriteLog appends them to VMLog.txt in the data
    ''' folder, after a header line while WriteHeader is on.
    ''' </summary>
    Public Sub LogItem(ByVal logText As String)
        sb.AppendLine(Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & logText)
    End Sub
    Public Sub WriteLog()
        Using logFile As New StreamWriter(AppPath & mGlobal.version & "\VMLog.txt", True)
            If _Header Then logFile.WriteLine("Vitals Mobile " & GetVersion() & " " & GetDeviceID())
            logFile.Write(sb.ToString())
        End Using
        sb.Length = 0
        _lastWrite = Environment.TickCount
    End Sub
End Module
