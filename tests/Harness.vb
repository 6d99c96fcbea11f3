Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on one message-loop thread, against a new database made from the shipped schema,
''' with every message box answered (from Answers, else OK) and its text kept in Shown.
''' </summary>
Public Module Harness
    Public ReadOnly Shown As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "beltatec-tests")
    Public Const DumpFolder As String = "\Storage Card\ZALRIDOR Files"
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private answerer As Windows.Forms.Timer
    Private driver As Windows.Forms.Timer
    Private ReadOnly dialogs As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly probeProcesses As New List(Of Process)

    ''' <summary>
    ''' Runs one test on the message-loop thread, then closes its forms, port and probe.
    ''' Application.Exit leaves a quit message that ends the next modal loop at once; a test that
    ''' exits lets a message box take it.
    ''' </summary>
    Public Sub OnUi(ByVal body As Action, Optional ByVal exits As Boolean = False)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each a As Action In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            uiThread.IsBackground = True
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Dim job As Action = Sub()
                                Try
                                    Fresh()
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        f.Close()
                                    Next
                                    CommRoutines.closeComms()
                                    probeProcesses.Reverse()
                                    For Each p As Process In probeProcesses
                                        p.Kill()
                                        p.WaitForExit()
                                    Next
                                    probeProcesses.Clear()
                                    If exits Then MessageBox.Show("quit")
                                    done.Set()
                                End Try
                            End Sub
        work.Add(job)
        Assert.True(done.Wait(TimeSpan.FromMinutes(3)), "the test hung")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Fresh()
        Directory.CreateDirectory(Path.Combine(Home, "Storage Card"))
        Environment.CurrentDirectory = Home
        If Directory.Exists(DumpFolder) Then Directory.Delete(DumpFolder, True)
        DataRoutines.connClose()
        Dim db As String = Path.Combine(Home, "Storage Card", "DB_ZALRIDOR2.sdf")
        File.Delete(db)
        Using conn As New SqliteConnection("Data Source=" & db)
            conn.Open()
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DB_ZALRIDOR2.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        DataRoutines.connOpen()
        MiscRoutines.strSiteCode = Nothing
        MiscRoutines.strSiteName = Nothing
        Shown.Clear()
        Answers.Clear()
        dialogs.Clear()
        If answerer Is Nothing Then
            answerer = New Windows.Forms.Timer With {.Interval = 20}
            AddHandler answerer.Tick, AddressOf answer
            answerer.Start()
            driver = New Windows.Forms.Timer With {.Interval = 20}
            AddHandler driver.Tick, AddressOf drive
            driver.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs the action once on the next form of type T that shows, e.g. a modal dialog. Its own
    ''' timer drives it, so that message boxes that it opens are still answered.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        dialogs.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
    End Sub

    Private Sub drive(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            Dim waiting As Integer = dialogs.FindIndex(Function(d) d.Key Is f.GetType())
            If waiting >= 0 AndAlso f.Visible Then
                Dim act As Action(Of Form) = dialogs(waiting).Value
                dialogs.RemoveAt(waiting)
                act(f)
                Exit For
            End If
        Next
    End Sub

    Private Sub answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Shown.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the message loop until the condition holds or the time is up.
    ''' </summary>
    Public Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim stopAt As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < stopAt
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Links COM8 in the working folder to the probe stand-in through socat, with these data files.
    ''' </summary>
    Public Sub StartProbe(ByVal calibration As String, ByVal readings As String)
        File.WriteAllText(Path.Combine(Home, "calibration.txt"), calibration)
        File.WriteAllText(Path.Combine(Home, "readings.txt"), readings)
        File.Delete(Path.Combine(Home, "COM8"))
        File.Delete(Path.Combine(Home, "PROBE"))
        probeProcesses.Add(start("socat", "pty,raw,echo=0,link=COM8 pty,raw,echo=0,link=PROBE"))
        Pump(Function() File.Exists(Path.Combine(Home, "PROBE")), 5)
        Dim bin As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c))
        Dim probe As String = Path.Combine(bin.Parent.Parent.Parent.Parent.FullName, "stubs", "probe", "bin", bin.Parent.Name, bin.Name, "Probe.exe")
        probeProcesses.Add(start("mono", """" & probe & """ PROBE calibration.txt readings.txt"))
    End Sub

    Private Function start(ByVal program As String, ByVal arguments As String) As Process
        Return Process.Start(New ProcessStartInfo(program, arguments) With {.WorkingDirectory = Home, .UseShellExecute = False})
    End Function

    ''' <summary>
    ''' The calibration file of a probe calibrated on that day (polynomial -12.5 + 5 V + 0.01 V^2).
    ''' </summary>
    Public Function Calibration(ByVal calibrated As Date) As String
        Return "probe = 1234" & vbLf & "samples = 10" & vbLf & "units = M" & vbLf & "operator = ABC" & vbLf &
               "date = " & calibrated.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & vbLf &
               "AP = -12.5 5 0.01 0 0 0" & vbLf & "AC = 0 0 0 0 0 0" & vbLf & "BP = 0 0 0 0 0 0" & vbLf & "BC = 0 0 0 0 0 0"
    End Function

    Public Function Polynomial(ByVal word As Integer) As Double
        Dim volts As Double = word / 13106.8
        Return -12.5 + 5 * volts + 0.01 * volts ^ 2
    End Function

    Public Function Prompt(ByVal key As String) As String
        Return MiscRoutines.resMgr.GetString(key)
    End Function

    ''' <summary>
    ''' The first column of each row, read through the program's own readData.
    ''' </summary>
    Public Function Rows(ByVal sql As String) As List(Of String)
        Dim result As New List(Of String)
        Dim dr As System.Data.SqlServerCe.SqlCeDataReader = DataRoutines.readData(sql)
        While dr.Read()
            result.Add(CStr(dr(0)))
        End While
        dr.Close()
        Return result
    End Function

    ''' <summary>
    ''' A site with its profiles, stored by the program's saveSite and SaveHole.
    ''' </summary>
    Public Sub MakeSite(ByVal code As String, ByVal profiles As Short, ByVal ParamArray holes() As String)
        MiscRoutines.strSiteCode = code
        MiscRoutines.strSiteName = "Site " & code
        MiscRoutines.strOperator = "JB"
        MiscRoutines.intBoreholes = profiles
        MiscRoutines.saveSite("N")
        For Each hole As String In holes
            DataRoutines.SaveHole(hole, "10", "12", "1", "", "M"c, "N"c)
        Next
    End Sub

    ''' <summary>
    ''' Readings of one run at depths 10, 9, ... as FormUse2 stores them: backup, reading, and the
    ''' refs with the first.
    ''' </summary>
    Public Sub StoreRun(ByVal hole As String, ByVal taken As Date, ByVal ParamArray values() As Double)
        MiscRoutines.dtReadingsDate = taken
        MiscRoutines.strReadingsDate = MiscRoutines.dateToString(taken)
        MiscRoutines.cProbe = 7
        For i As Integer = 0 To values.Length - 1
            Dim r As New MiscRoutines.Reading With {.Borehole = hole, .SeqNo = CShort(i + 1), .RDate = MiscRoutines.strReadingsDate,
                                                   .A0Reading = values(i), .Depth = 10 - i}
            DataRoutines.backupReading(r, "0")
            DataRoutines.saveReading(r, "0")
            If i = 0 Then DataRoutines.saveRefs(hole, 1, 0.5, 0, 0.25)
        Next
    End Sub
End Module
