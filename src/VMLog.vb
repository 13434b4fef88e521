Option Compare Text

Imports System.Text

Module VMLog
    Public Property WriteHeader() As Boolean
        Get
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Private _Header As Boolean = True
    Private _lastWrite As Integer
    Public sb As New StringBuilder
    ''' <summary>
    ''' Both methods return at once, so nothing passed to them is recorded or written.
    ''' </summary>
    Public Sub LogItem(ByVal logText As String)
        Return
    End Sub
    Public Sub WriteLog()
        Return
    End Sub
End Module
