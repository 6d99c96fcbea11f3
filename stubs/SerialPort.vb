' Stand-in for System.IO.Ports.SerialPort, whose Mono build cannot open a pseudo-terminal and never
' raises DataReceived on Linux. It sits in the program's namespace, so CommRoutines finds it first:
' Open opens PortName as a path (a tty link in the working folder), and DataReceived is raised on the
' stand-in's own thread for each arrival of bytes. Only the members that the program calls.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports Mono.Unix
Imports Mono.Unix.Native

Namespace BeltaTec
    Public Class SerialPort
        Public PortName As String
        Public BaudRate As Integer
        Public Parity As Parity
        Public StopBits As StopBits
        Public Handshake As Handshake
        Public NewLine As String = vbLf
        Public RtsEnable As Boolean
        Public DtrEnable As Boolean
        Public DataBits As Integer
        Public Event DataReceived As SerialDataReceivedEventHandler

        Private port As UnixStream
        Private ReadOnly arrived As New Queue(Of Byte)

        Public Sub Open()
            Dim fd As Integer = Syscall.open(PortName, OpenFlags.O_RDWR Or OpenFlags.O_NOCTTY)
            ' A path that is missing: FileNotFoundException, an IOException like the one of a missing port.
            If fd < 0 Then Throw New FileNotFoundException("The port '" & PortName & "' does not exist.", PortName)
            port = New UnixStream(fd, True)
            Dim listener As New Thread(AddressOf listen)
            listener.IsBackground = True
            listener.Start(port)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return port IsNot Nothing
            End Get
        End Property

        Public Sub Close()
            If port Is Nothing Then Return
            port.Close()
            port = Nothing
            SyncLock arrived
                arrived.Clear()
            End SyncLock
        End Sub

        Public Sub Dispose()
            Close()
        End Sub

        Public Sub WriteLine(ByVal text As String)
            If port Is Nothing Then Throw New InvalidOperationException("The port is closed.")
            Dim bytes As Byte() = Encoding.ASCII.GetBytes(text & NewLine)
            port.Write(bytes, 0, bytes.Length)
        End Sub

        ''' <summary>
        ''' Takes up to count of the bytes that have arrived, waiting until there are some.
        ''' </summary>
        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            SyncLock arrived
                While arrived.Count = 0
                    Monitor.Wait(arrived)
                End While
                Dim n As Integer = 0
                While n < count AndAlso arrived.Count > 0
                    buffer(offset + n) = arrived.Dequeue()
                    n += 1
                End While
                Return n
            End SyncLock
        End Function

        ''' <summary>
        ''' One arrival is the bytes that come with no pause of 50 ms between them. The port is
        ''' polled, so that Close ends this thread and no later bytes go to a closed port.
        ''' </summary>
        Private Sub listen(ByVal state As Object)
            Dim mine As UnixStream = CType(state, UnixStream)
            Dim buffer(4095) As Byte
            Try
                While mine Is port
                    Dim n As Integer = 0
                    While n < buffer.Length AndAlso readable(mine, If(n = 0, 100, 50))
                        Dim got As Integer = mine.Read(buffer, n, buffer.Length - n)
                        If got <= 0 Then Return
                        n += got
                    End While
                    If n > 0 AndAlso mine Is port Then
                        SyncLock arrived
                            For i As Integer = 0 To n - 1
                                arrived.Enqueue(buffer(i))
                            Next
                            Monitor.PulseAll(arrived)
                        End SyncLock
                        RaiseEvent DataReceived(Me, Nothing)
                    End If
                End While
            Catch ex As Exception When mine IsNot port
                ' The port was closed under the read.
            End Try
        End Sub

        Private Shared Function readable(ByVal stream As UnixStream, ByVal milliseconds As Integer) As Boolean
            Dim fds() As Pollfd = {New Pollfd With {.fd = stream.Handle, .events = PollEvents.POLLIN}}
            Return Syscall.poll(fds, 1, milliseconds) > 0 AndAlso (fds(0).revents And PollEvents.POLLIN) <> 0
        End Function
    End Class
End Namespace
