''' <summary>
''' A stand-in device of stubs/Devices on its side of a socat pseudo-terminal, made in the
''' program's folder under the port's name.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Private ReadOnly _socat As Process
    Private ReadOnly _link As String

    Public Sub New(ByVal port As String, ByVal arguments As String)
        _link = ProgramRun.Folder & port
        Dim start As New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & _link & " EXEC:""mono " & ProgramRun.Folder & "Devices.exe " & arguments & """")
        start.UseShellExecute = False
        _socat = Process.Start(start)
        Do Until File.Exists(_link)
            Thread.Sleep(50)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _socat.HasExited Then Exit Sub
        _socat.Kill()
        _socat.WaitForExit()
        File.Delete(_link)
    End Sub

End Class
