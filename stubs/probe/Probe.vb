' Stand-in for the profile gauge probe and its reel (a device), at the far end of a socat
' pseudo-terminal pair from the program's COM8. It reads CR-ended commands and answers as the
' program's handlers decode: C with the calibration frame built from a calibration file (a single
' 0xFF when the file holds none), D with the reading frame of the next line of a readings file, and S
' with two reel reports a few seconds apart, as when the key fob is pressed twice.
' Usage: mono Probe.exe <tty> [calibration file] [readings file]; the files default to the ones here.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading

Module Probe
    Private port As FileStream
    ' Reading and writing take separate streams: Mono's FileStream writes a tty's read-ahead back out.

    Sub Main(ByVal args() As String)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim calibrationFile As String = If(args.Length > 1, args(1), Path.Combine(here, "calibration.txt"))
        Dim readings() As String = dataLines(If(args.Length > 2, args(2), Path.Combine(here, "readings.txt")))
        Dim nextReading As Integer = 0
        port = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
        Dim commands As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Dim command As New StringBuilder()
        Do
            Dim b As Integer = commands.ReadByte()
            If b < 0 Then Exit Do
            If b <> 13 Then
                command.Append(ChrW(b))
                Continue Do
            End If
            Select Case command.ToString().Trim()
                Case "C"
                    send(calibrationFrame(dataLines(calibrationFile)))
                Case "D"
                    send(readingFrame(readings(nextReading Mod readings.Length)))
                    nextReading += 1
                Case "S"
                    send(Encoding.ASCII.GetBytes("K" & vbCr))
                    Thread.Sleep(3000)
                    send(Encoding.ASCII.GetBytes("K" & vbCr))
            End Select
            command.Clear()
        Loop
    End Sub

    ''' <summary>
    ''' A frame longer than 4 bytes goes out in two parts, 200 ms apart, as a serial line may deliver it.
    ''' </summary>
    Private Sub send(ByVal frame() As Byte)
        Dim first As Integer = Math.Min(4, frame.Length)
        port.Write(frame, 0, first)
        port.Flush()
        If first = frame.Length Then Return
        Thread.Sleep(200)
        port.Write(frame, first, frame.Length - first)
        port.Flush()
    End Sub

    ''' <summary>
    ''' The lines of a data file, without blank lines and # comments.
    ''' </summary>
    Private Function dataLines(ByVal file As String) As String()
        Return IO.File.ReadAllLines(file).Select(Function(l) l.Split("#"c)(0).Trim()).Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>
    ''' 'C', samples, the 24 coefficients AP0-5, AC0-5, BP0-5, BC0-5, probe number, units, operator
    ''' and calibration day, month and year after 2000, at the offsets calsHandler reads.
    ''' </summary>
    Private Function calibrationFrame(ByVal lines() As String) As Byte()
        If lines.Length = 0 Then Return {&HFF}
        Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each l As String In lines
            values(l.Split("="c)(0).Trim()) = l.Substring(l.IndexOf("="c) + 1).Trim()
        Next
        Dim frame(&H6F) As Byte
        frame(0) = Asc("C"c)
        tenths(frame, &H1, CInt(values("samples")))
        Dim at As Integer = &H5
        For Each name As String In {"AP", "AC", "BP", "BC"}
            For Each c As String In values(name).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                coefficient(frame, at, Double.Parse(c, CultureInfo.InvariantCulture))
                at += 4
            Next
        Next
        tenths(frame, &H65, CInt(values("probe")))
        frame(&H69) = CByte(Asc(values("units")))
        For i As Integer = 0 To 2
            frame(&H6A + i) = CByte(Asc(values("operator").PadRight(3)(i)))
        Next
        ' Day, month and year as the probe's memory holds them: 00/00/2000 where it was never set.
        Dim dmy() As Integer = values("date").Split("/"c).Select(Function(x) CInt(x)).ToArray()
        frame(&H6D) = CByte(dmy(0))
        frame(&H6E) = CByte(dmy(1))
        frame(&H6F) = CByte(dmy(2) - 2000)
        Return frame
    End Function

    ''' <summary>
    ''' A whole number as get4BytesFromInput reads it: tenths in the first two bytes.
    ''' </summary>
    Private Sub tenths(ByVal frame() As Byte, ByVal at As Integer, ByVal value As Integer)
        frame(at) = CByte(value * 10 \ 256)
        frame(at + 1) = CByte(value * 10 Mod 256)
    End Sub

    ''' <summary>
    ''' As getFromHiLoMed reads it: sign bit and whole part, then the fraction in 10^-7 over three bytes.
    ''' </summary>
    Private Sub coefficient(ByVal frame() As Byte, ByVal at As Integer, ByVal value As Double)
        Dim whole As Integer = CInt(Math.Floor(Math.Abs(value)))
        Dim fraction As Integer = CInt(Math.Round((Math.Abs(value) - whole) * 10000000))
        frame(at) = CByte(whole Or If(value < 0, &H80, 0))
        frame(at + 1) = CByte(fraction >> 16)
        frame(at + 2) = CByte((fraction >> 8) And &HFF)
        frame(at + 3) = CByte(fraction And &HFF)
    End Sub

    ''' <summary>
    ''' "A0 A180 battery": 'R', the A0 and A180 words high byte first, the battery level at byte 13.
    ''' </summary>
    Private Function readingFrame(ByVal line As String) As Byte()
        Dim v() As Integer = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(x)).ToArray()
        Dim frame(13) As Byte
        frame(0) = Asc("R"c)
        frame(1) = CByte(v(0) \ 256)
        frame(2) = CByte(v(0) Mod 256)
        frame(3) = CByte(v(1) \ 256)
        frame(4) = CByte(v(1) Mod 256)
        frame(13) = CByte(v(2))
        Return frame
    End Function
End Module
