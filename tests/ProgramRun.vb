''' <summary>
''' Runs the program as Main does, on a thread of its own, over a data folder that the test writes
''' first; the test reaches its window through Ui.
''' </summary>
Public Class ProgramRun
    Implements IDisposable

    Private ReadOnly _thread As Thread

    Public Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(ProgramRun).Assembly.Location) & "/"
    Public Shared ReadOnly DataFolder As String = Folder & "Data/"

    ''' <summary>
    ''' A fresh data folder: the shipped settings and strings, and the files given as name, lines.
    ''' </summary>
    Public Shared Sub WriteData(ByVal ParamArray files() As Object)
        For Each name As String In Directory.GetFiles(DataFolder)
            If Not name.EndsWith("strings.English.txt") Then File.Delete(name)
        Next
        For Each name As String In Directory.GetDirectories(DataFolder)
            Directory.Delete(name, True)
        Next
        File.WriteAllLines(DataFolder & "settings.txt", {"[Settings]", "Language=English", "ControllerPort=COM1", "GPSPort=COM1", "GPSBaud=4800", "GPSRadius=50", "DataPort=NONE", "DefaultLimit=150"})
        For i As Integer = 0 To files.Length - 1 Step 2
            File.WriteAllLines(DataFolder & CStr(files(i)), CType(files(i + 1), String()))
        Next
    End Sub

    Public Sub New()
        Environment.CurrentDirectory = Folder
        ' What a new process starts with, where Reset leaves it.
        Valves = Nothing
        MACHINEID = 0
        SETPTATTEMPT = 0
        CPT = 0
        _thread = New Thread(AddressOf Vitals_Mobile.Main.Main)
        _thread.SetApartmentState(ApartmentState.STA)
        _thread.Start()
        ' The window's Load reads the data last.
        Do While Valves Is Nothing
            Thread.Sleep(50)
        Loop
        Ui(Sub() Application.DoEvents())
    End Sub

    Public Shared Sub Ui(ByVal action As Action)
        frmMain.Invoke(action)
    End Sub

    Public Shared Function Ui(Of T)(ByVal getValue As Func(Of T)) As T
        Return CType(frmMain.Invoke(getValue), T)
    End Function

    ''' <summary>
    ''' Waits until the condition, looked at between the window's events, holds.
    ''' </summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until Ui(condition)
            If Now > until Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' A press held until the button's timer raises Tap, as a finger on the screen does.
    ''' </summary>
    Public Shared Sub Press(ByVal button As Control)
        Raise(button, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        Thread.Sleep(300)
        Raise(button, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    ''' <summary>
    ''' A control's own event, as the window system raises it: OnClick, OnMouseDown...
    ''' </summary>
    Public Shared Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        Ui(Sub() GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e}))
    End Sub

    ''' <summary>
    ''' The topmost of the main window's screens.
    ''' </summary>
    Public Shared Function Front() As Control
        Return Ui(Function() frmMain.Controls(0))
    End Function

    ''' <summary>
    ''' Whether Main has returned, its clean-up done.
    ''' </summary>
    Public Function Ended() As Boolean
        Return _thread.Join(20000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _thread.IsAlive Then Ui(Sub() frmMain.Close())
        ' A program left running would answer the next test's devices.
        If Not _thread.Join(20000) Then Throw New TimeoutException("the program did not end")
    End Sub

End Class
