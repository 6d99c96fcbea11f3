Imports BeltaTec.DataRoutines
Imports System.IO.Ports
Module CommRoutines
    Private blnReturn As Boolean
    Public WithEvents sPort As SerialPort
    Public Sub openComms(Optional ByVal blnRetry As Boolean = False)
        ' An earlier instance is closed first so the new one can open the same port.
        If sPort IsNot Nothing Then
            If sPort.IsOpen Then
                sPort.Close()
            End If
        End If
        sPort = New SerialPort
        With sPort
            .PortName = "COM8"
            .BaudRate = 57600
            .Parity = Parity.None
            .StopBits = StopBits.One
            .Handshake = Handshake.None
            ' WriteLine ends each command with a CR only, which matches the terminator set here.
            .NewLine = vbCr
            .RtsEnable = False
            .DtrEnable = False
            .DataBits = 8
        End With
        Try
            sPort.Open()
        Catch ex As Exception
            ' Only error 57 triggers one more open attempt. Any other failure is swallowed and the
            ' port stays closed.
            If Err.Number = 57 And Not blnRetry Then
                openComms(True)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Close any open comm process
    ''' </summary>
    ''' <returns>True if OK</returns>
    ''' <remarks></remarks>
    Friend Function closeComms() As Boolean
        ' Errors are ignored, including a port that was never created. commsOpened is reset only
        ' when both Close and Dispose succeed.
        Try
            sPort.Close()
            sPort.Dispose()
            commsOpened = False
        Catch outerr As Exception
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Send a string to the port
    ''' </summary>
    ''' <param name="strTheString">The string to send</param>
    ''' <returns>True if OK</returns>
    ''' <remarks></remarks>
    Friend Function commSend(ByVal strTheString As String) As Boolean
        Try
            sPort.WriteLine(strTheString)
            commSend = True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Receives a string from the port
    ''' </summary>
    ''' <param name="aString">The received string</param>
    ''' <returns>True if OK</returns>
    ''' <remarks></remarks>
    Friend Function commRecv(ByRef aString As String) As Boolean
        Try
        Catch ex As Exception
        End Try
    End Function
    Friend Sub EnableWait()
        Cursor.Current = Cursors.WaitCursor
    End Sub
    Friend Sub DisableWait()
        Cursor.Current = Cursors.Default
    End Sub
    Friend Function connReqCals() As Boolean
        Try
            sPort.WriteLine("C")
            Return True
        Catch outerr As TimeoutException
            ' A write timeout resends the request and reports True. Any other error returns False.
            connReqCals()
            Return True
        Catch outerr As Exception
            Return False
        End Try
    End Function
End Module
