' Stand-in for System.IO.Ports.SerialPort, compiled into the program only off Windows: Mono's
' class cannot set ParityReplace, ReceivedBytesThreshold or DiscardNull, never raises
' DataReceived and cannot open a pseudo-terminal. This one opens PortName as a path relative to
' the working directory (COM1 is ./COM1, e.g. a link to a pseudo-terminal made by socat) and has
' only the members the program uses. The line settings are kept but not applied.

Namespace Global.System.IO.Ports

    Public Class SerialPort

        ' A read blocked on a closed file goes on and takes the next bytes, so each file is read
        ' by one thread for the life of the program; it hands the bytes to the port that has the
        ' file open, and drops them while none has.
        Private Class Reader
            Public Owner As SerialPort
        End Class

        Private Shared ReadOnly Readers As New Dictionary(Of String, Reader)

        Private ReadOnly _Received As New Queue(Of Byte)
        Private _Writer As FileStream
        Private _Path As String

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Property PortName As String = "COM1"
        Public Property BaudRate As Integer = 9600
        Public Property Parity As Parity = Parity.None
        Public Property DataBits As Integer = 8
        Public Property StopBits As StopBits = StopBits.One
        Public Property DtrEnable As Boolean
        Public Property RtsEnable As Boolean
        Public Property NewLine As String = vbLf
        Public Property ReadTimeout As Integer = -1
        Public Property Handshake As Handshake = Handshake.None
        Public Property ReceivedBytesThreshold As Integer = 1
        Public Property DiscardNull As Boolean
        Public Property ParityReplace As Byte = 63
        Public Property Encoding As Text.Encoding = Text.Encoding.ASCII

        Public Sub New(ByVal container As ComponentModel.IContainer)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return _Writer IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            Dim path As String = IO.Path.GetFullPath(PortName)
            Dim writer As New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            SyncLock Readers
                Dim r As Reader = Nothing
                If Not Readers.TryGetValue(path, r) Then
                    r = New Reader()
                    Dim input As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                    Readers.Add(path, r)
                    Dim t As New Threading.Thread(Sub() ReadLoop(path, r, input))
                    t.IsBackground = True
                    t.Start()
                End If
                r.Owner = Me
            End SyncLock
            _Writer = writer
            _Path = path
        End Sub

        Public Sub Close()
            If Not IsOpen Then Exit Sub
            SyncLock Readers
                Dim r As Reader = Nothing
                If Readers.TryGetValue(_Path, r) AndAlso r.Owner Is Me Then r.Owner = Nothing
            End SyncLock
            _Writer.Dispose()
            _Writer = Nothing
            DiscardInBuffer()
        End Sub

        Private Shared Sub ReadLoop(ByVal path As String, ByVal r As Reader, ByVal input As FileStream)
            Dim chunk(4095) As Byte
            Dim count As Integer
            Do
                Try
                    count = input.Read(chunk, 0, chunk.Length)
                Catch ex As IOException
                    count = 0
                End Try
                If count = 0 Then Exit Do
                Dim port As SerialPort
                SyncLock Readers
                    port = r.Owner
                End SyncLock
                If port IsNot Nothing Then port.Deliver(chunk, count)
            Loop
            ' The other end is gone: the next Open opens the file anew.
            SyncLock Readers
                Readers.Remove(path)
            End SyncLock
            input.Dispose()
        End Sub

        Private Sub Deliver(ByVal chunk() As Byte, ByVal count As Integer)
            SyncLock _Received
                For i As Integer = 0 To count - 1
                    _Received.Enqueue(chunk(i))
                Next
                Threading.Monitor.PulseAll(_Received)
            End SyncLock
            RaiseEvent DataReceived(Me, Nothing)
        End Sub

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock _Received
                    Return _Received.Count
                End SyncLock
            End Get
        End Property

        Public Function ReadByte() As Integer
            SyncLock _Received
                Do While _Received.Count = 0
                    If Not Threading.Monitor.Wait(_Received, ReadTimeout) Then Throw New TimeoutException("The operation has timed out.")
                Loop
                Return _Received.Dequeue()
            End SyncLock
        End Function

        Public Sub DiscardInBuffer()
            SyncLock _Received
                _Received.Clear()
            End SyncLock
        End Sub

        Public Sub Write(ByVal text As String)
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            Dim data() As Byte = Encoding.GetBytes(text)
            _Writer.Write(data, 0, data.Length)
            _Writer.Flush()
        End Sub

    End Class

End Namespace
