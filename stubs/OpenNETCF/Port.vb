' Stand-in for OpenNETCF.IO.Serial.Port, the serial port library of the Windows CE device, which
' cannot be had here. It keeps only the members that Vitals Mobile calls, and works over the port's
' device file: here a socat pseudo-terminal, named as the port (COM1, COM2) in the folder the
' program runs in. What arrives is gathered by a reading thread until Input takes it.
Namespace OpenNETCF.IO.Serial

    Public Class Port

        Private ReadOnly _portName As String
        Private _reader As FileStream
        Private _writer As FileStream
        Private ReadOnly _received As New List(Of Byte)

        Public Sub New(ByVal portName As String)
            _portName = portName
        End Sub

        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return _writer IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            _reader = New FileStream(_portName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            _writer = New FileStream(_portName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            Dim reading As New Thread(AddressOf Receive)
            reading.IsBackground = True
            reading.Start(_reader)
        End Sub

        Private Sub Receive(ByVal stream As Object)
            Dim buffer(255) As Byte
            Try
                Do
                    Dim count As Integer = CType(stream, FileStream).Read(buffer, 0, buffer.Length)
                    ' A closed port, or a reader left from an earlier Open, stops here.
                    If count <= 0 Or stream IsNot _reader Then Exit Do
                    SyncLock _received
                        _received.AddRange(buffer.Take(count))
                    End SyncLock
                Loop
            Catch ex As Exception
            End Try
        End Sub

        Public Sub Close()
            If _writer Is Nothing Then Exit Sub
            Dim writer As FileStream = _writer
            _writer = Nothing
            _reader.Close()
            _reader = Nothing
            Try
                writer.Close()
            Catch ex As IOException
            End Try
        End Sub

        ''' <summary>
        ''' The bytes received since the last call.
        ''' </summary>
        Public ReadOnly Property Input() As Byte()
            Get
                SyncLock _received
                    Input = _received.ToArray()
                    _received.Clear()
                End SyncLock
            End Get
        End Property

        Public WriteOnly Property Output() As Byte()
            Set(ByVal value As Byte())
                ' A serial line takes what is written whether a device listens or not; a
                ' pseudo-terminal whose other side has gone refuses it.
                Try
                    _writer.Write(value, 0, value.Length)
                    _writer.Flush()
                Catch ex As IOException
                End Try
            End Set
        End Property

    End Class

End Namespace
