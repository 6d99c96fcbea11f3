Imports BeltaTec.MiscRoutines

''' <summary>
''' The user jobs against the probe stand-in on COM8: connecting, run parameters, readings, going
''' back, resuming, the key fob, start again and exit.
''' </summary>
Public Class UserTests
    ''' <summary>
    ''' Reading lines (A0 word, A180 word, battery) that the probe answers to D in turn.
    ''' </summary>
    Private Const Steady As String = "32767 32767 64" & vbLf & "33423 33423 64" & vbLf & "34078 34078 64" & vbLf & "34734 34734 64" & vbLf & "32900 32900 64"

    ''' <summary>
    ''' Site RIDGE with profile P1 starting at 3 m, the probe stand-in on COM8, and the user screen
    ''' connected to it.
    ''' </summary>
    Private Function connect(ByVal readings As String, Optional ByVal withProfile As Boolean = True) As FormUse1
        ' Callers that have already stored RIDGE with its profile and readings pass False, so
        ' these are not written again.
        If withProfile Then
            MakeSite("RIDGE", 1)
            ' Start depth 3, tube length 5 and interval 1 give readings at depths 3, 2 and 1.
            DataRoutines.SaveHole("P1", "3", "5", "1", "", "M"c, "N"c)
        End If
        ' A calibration dated a month back is within the year, so connecting raises no Caldate
        ' box.
        StartProbe(Calibration(Today.AddMonths(-1)), readings)
        setupUserForm()
        Dim user As FormUse1 = frmUse1
        ' Connecting finishes only after the probe answers C over the pty. The loop is therefore
        ' pumped until Begin is enabled, for up to the default 20 s.
        Assert.True(Pump(Function() user.btnBegin.Enabled))
        Return user
    End Function

    ''' <summary>
    ''' Get Readings, with the number of reference points and interval 1 given in FormUse1a.
    ''' </summary>
    Private Function begin(ByVal user As FormUse1, ByVal refs As Integer) As FormUse2
        ' FormUse1a opens as a modal dialog inside Begin's click, so its handling must be
        ' registered before the click; the harness timer then sets the number of points and
        ' continues.
        WhenShown(Of FormUse1a)(Sub(f)
                                    f.nudRefs.Value = refs
                                    f.btnCont.PerformClick()
                                End Sub)
        ' Later queries pick out this run's readings by Operator 'JB' and ProbeNo 1234.
        user.txtOp.Text = "JB"
        user.btnBegin.PerformClick()
        ' Begin returns after the dialog has closed, so frmUse2 holds the run screen by then.
        Return frmUse2
    End Function

    ''' <summary>
    ''' Presses a reading button and waits until the probe's answer has been dealt with.
    ''' </summary>
    Private Sub read(ByVal button As Button, ByVal done As Func(Of Boolean))
        ' PerformClick sends the command and returns before the probe answers. The reply is
        ' handled while Pump runs the message loop, for up to 20 s.
        button.PerformClick()
        Assert.True(Pump(done))
    End Sub

    <Fact>
    Public Sub ConnectingDecodesTheCalibrationAndSelectsTheLastSite()
        OnUi(Sub()
                 MakeSite("DALE", 1)
                 MakeSite("HILL", 1)
                 ' Because the current site code is cleared next, this LastUsed registry value is
                 ' what picks HILL out of the two sites.
                 OpenNETCF.Win32.Registry.LocalMachine.CreateSubKey("Software\ZALRIDOR\LastUsed").SetValue("Site", "HILL")
                 strSiteCode = Nothing
                 ' Eleven months old is still within the year, so Shown stays empty.
                 StartProbe(Calibration(Today.AddMonths(-11)), Steady)
                 setupUserForm()
                 Dim user As FormUse1 = frmUse1
                 Assert.True(Pump(Function() user.btnBegin.Enabled))
                 Assert.Equal("1234", user.Label3.Text)
                 ' The stub writes each coefficient as a sign bit and whole part, then the
                 ' fraction in 10^-7. For example, -12.5 goes out as 0x80 or 12 followed by
                 ' 5000000, and decodes back to -12.5.
                 Assert.Equal({-12.5, 5, 0.01}, {AP0, AP1, AP2})
                 ' The decoded calibration is stored as one row: probe 1234, operator ABC, 10
                 ' samples, units M.
                 Assert.Equal({"1234|ABC|10|M"}, Rows("select ProbeNo || '|' || Operator || '|' || Samples || '|' || Units from Calibration"))
                 Assert.Equal("HILL", CStr(user.cmbSite.SelectedValue))
                 Assert.Empty(Shown)
             End Sub)
    End Sub

    <Fact>
    Public Sub ConnectingReportsNoProbeNoCalibrationAndStaleCalibration()
        OnUi(Sub()
                 MakeSite("RIDGE", 1)
                 setupUserForm()
                 ' With no link at COM8, the user screen reports Noprobe and keeps Begin disabled.
                 Assert.Equal({Prompt("Noprobe")}, Shown)
                 Assert.False(CType(frmUse1, FormUse1).btnBegin.Enabled)
                 ' MenuItem4 then opens no run screen.
                 CType(frmUse1, FormUse1).MenuItem4.PerformClick()
                 Assert.Empty(Application.OpenForms.OfType(Of FormUse2)())
             End Sub)
        OnUi(Sub()
                 MakeSite("RIDGE", 1)
                 ' An empty calibration file makes the stub answer C with a single 0xFF, which the
                 ' program reports as Nocals. The box comes after the reply arrives, hence the
                 ' pump.
                 StartProbe("", Steady)
                 setupUserForm()
                 Assert.True(Pump(Function() Shown.Count > 0))
                 Assert.Equal({Prompt("Nocals")}, Shown)
                 Assert.False(CType(frmUse1, FormUse1).btnBegin.Enabled)
             End Sub)
        ' Over a year old, and never set (month 0).
        For Each stale As String In {Calibration(Today.AddDays(-366)), Text.RegularExpressions.Regex.Replace(Calibration(Today), "date = .*", "date = 00/00/2000")}
            ' Either stale calibration still lets Begin enable, with a single Caldate box.
            OnUi(Sub()
                     MakeSite("RIDGE", 1)
                     StartProbe(stale, Steady)
                     setupUserForm()
                     Dim user As FormUse1 = frmUse1
                     Assert.True(Pump(Function() user.btnBegin.Enabled))
                     Assert.Equal({Prompt("Caldate")}, Shown)
                 End Sub)
        Next
    End Sub

    <Fact>
    Public Sub RunParametersAreCheckedAndStoredOnTheProfile()
        OnUi(Sub()
                 MakeSite("DALE", 1, "P1")
                 ' This update has no condition but runs before RIDGE's P1 exists, so it gives
                 ' DALE's P1 one reference point at 0.5.
                 DataRoutines.commExec("update Borehole set NoOfRefs = 1, Ref1 = 0.5")
                 Dim user As FormUse1 = connect(Steady)
                 user.cmbSite.SelectedValue = "RIDGE"
                 WhenShown(Of FormUse1a)(Sub(f)
                                             ' An interval of 1.5 and then "one" are each refused
                                             ' with their own box before 1 is accepted, with 2
                                             ' reference points.
                                             f.nudRefs.Value = 2
                                             f.txtInt.Text = "1.5"
                                             f.btnCont.PerformClick()
                                             f.txtInt.Text = "one"
                                             f.btnCont.PerformClick()
                                             f.txtInt.Text = "1"
                                             f.btnCont.PerformClick()
                                         End Sub)
                 user.btnBegin.PerformClick()
                 Assert.Equal({"Interval must be a whole number of metres", "Error in Interval field."}, Shown)
                 ' The accepted values are stored on RIDGE's profile, not DALE's.
                 Assert.Equal({"2|1"}, Rows("select NoOfRefs || '|' || Interval from Borehole where SiteCode = 'RIDGE'"))
                 Dim run As FormUse2 = frmUse2
                 ' The run starts at P1's start depth of 3, and labZeros shows the Ref2 prompt for
                 ' two points.
                 Assert.Equal("3", run.txtDepth.Text)
                 Assert.Equal(Prompt("Ref2"), run.labZeros.Text)
                 ' With a Ref1 now stored on RIDGE's P1 as well, the next Begin holds the profile
                 ' to its 2 declared points: 1 is refused with one box, and 2 goes through.
                 DataRoutines.commExec("update Borehole set Ref1 = 0.5")
                 run.Close()
                 Shown.Clear()
                 WhenShown(Of FormUse1a)(Sub(f)
                                             f.nudRefs.Value = 1
                                             f.btnCont.PerformClick()
                                             f.nudRefs.Value = 2
                                             f.btnCont.PerformClick()
                                         End Sub)
                 user.btnBegin.PerformClick()
                 Assert.Equal({"Number of reference points not same as first declared"}, Shown)
             End Sub)
    End Sub

    <Fact>
    Public Sub ReadingsAreTakenDownTheProfileWithTheCalibrationApplied()
        OnUi(Sub()
                 Dim welcome As New Form1
                 ' The welcome form is open so that ending the run has a form to return to.
                 welcome.Show()
                 Dim user As FormUse1 = connect(Steady)
                 Dim run As FormUse2 = begin(user, 1)
                 ' The stub's first word, 32767, is 32767 / 13106.8 = 2.5 V. The polynomial turns
                 ' that into -12.5 + 12.5 + 0.0625 = 0.0625.
                 read(run.btnRead0, Function() run.btnAccept0.Enabled)
                 Assert.Equal(Polynomial(32767).ToString("##0.000"), run.txtA.Text)
                 ' The stub's battery byte, 64, shows as 1300 on the bar.
                 Assert.Equal(1300, run.pbBattery.Value)
                 run.btnAccept0.PerformClick()
                 For depth As Integer = 3 To 1 Step -1
                     Assert.Equal(CStr(depth), run.txtDepth.Text)
                     ' At depth 1 the read ends with the Bholedone box, so either condition ends
                     ' the wait.
                     read(run.btnRead, Function() run.btnRead.Enabled OrElse Shown.Count > 0)
                 Next
                 ' After the last read, the display is 34734's value less the 32767 reference.
                 Assert.Equal((Polynomial(34734) - Polynomial(32767)).ToString("##0.000"), run.txtA.Text)
                 Assert.Equal({Prompt("Bholedone")}, Shown)
                 ' The closing reference uses the stub's fifth line, 32900; accepting it closes
                 ' the run screen.
                 read(run.btnRead0, Function() run.btnAccept0.Enabled)
                 run.btnAccept0.PerformClick()
                 Assert.True(run.IsDisposed)
                 Assert.True(welcome.Visible)
                 ' Each stored reading is its word's own polynomial value, not the difference
                 ' shown on screen. They are numbered 1 to 3 down depths 3 to 1.
                 Dim expected As String() = {"1|3|" & Polynomial(33423).ToString("0.000000"), "2|2|" & Polynomial(34078).ToString("0.000000"),
                                             "3|1|" & Polynomial(34734).ToString("0.000000")}
                 Assert.Equal(expected, Rows("select ReadingNo || '|' || Depth || '|' || printf('%.6f', A0Reading) from Reading where ProbeNo = 1234 and Operator = 'JB' order by ReadingNo"))
                 ' Ref1 holds the opening reference (32767) and Ref3 the closing one (32900).
                 Assert.Equal({"1|" & Polynomial(32767).ToString("0.000000") & "|" & Polynomial(32900).ToString("0.000000")},
                              Rows("select NoOfRefs || '|' || printf('%.6f', Ref1) || '|' || printf('%.6f', Ref3) from Refs"))
                 ' Once the run is complete, the profile is marked ReadOK Y and no backup readings
                 ' remain.
                 Assert.Equal({"Y|0"}, Rows("select ReadOK || '|' || (select count(*) from ReadingBackup) from Borehole"))
             End Sub)
    End Sub

    <Fact>
    Public Sub UnstablePairIsSavedOnlyWhenAccepted()
        OnUi(Sub()
                 ' Every D answer gives A0 33423 and A180 33600. Because the two differ, each
                 ' reading raises Notstable, and 0 reference points are asked for.
                 Dim run As FormUse2 = begin(connect("33423 33600 64"), 0)
                 ' No discards the pair: nothing is stored and the depth stays at 3.
                 Answers.Enqueue(DialogResult.No)
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 Assert.Equal({"ATTENTION - " & vbCrLf & Prompt("Notstable")}, Shown)
                 Assert.Empty(Rows("select ReadingNo from Reading"))
                 ' Yes keeps the pair as reading 1 at depth 3 and moves on to depth 2.
                 Answers.Enqueue(DialogResult.Yes)
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 Assert.Equal({"1|3"}, Rows("select ReadingNo || '|' || Depth from Reading"))
                 Assert.Equal("2", run.txtDepth.Text)
                 Answers.Enqueue(DialogResult.Yes)
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 Answers.Enqueue(DialogResult.Yes)
                 ' Accepting at depths 2 and 1 completes the profile, so the wait is on Bholedone
                 ' itself.
                 read(run.btnRead, Function() Shown.Contains(Prompt("Bholedone")))
                 ' With the profile done, the profile list can be changed again.
                 Assert.True(run.cmbBorehole.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAnotherProfileTakesEachReadingOnce()
        OnUi(Sub()
                 Dim user As FormUse1 = connect(Steady)
                 ' P2 starts at 2, so it holds depths 2 and 1.
                 DataRoutines.SaveHole("P2", "2", "5", "1", "", "M"c, "N"c)
                 Dim run As FormUse2 = begin(user, 0)
                 run.cmbBorehole.SelectedValue = "P2"
                 ' The first read after switching goes to P2, as its reading 1 at depth 2.
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 Assert.Equal({"P2|1|2"}, Rows("select BoreholeNo || '|' || ReadingNo || '|' || Depth from Reading"))
                 ' The read at depth 1 completes P2 and raises the one box this test sees.
                 read(run.btnRead, Function() Shown.Count > 0)
                 run.cmbBorehole.SelectedValue = "P1"
                 ' Back on P1 the run starts at depth 3 and stores one reading there, raising
                 ' nothing.
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 Assert.Equal({Prompt("Bholedone")}, Shown)
                 Assert.Equal({"P1|1|3"}, Rows("select BoreholeNo || '|' || ReadingNo || '|' || Depth from Reading where BoreholeNo = 'P1'"))
             End Sub)
    End Sub

    <Fact>
    Public Sub GoBackRewindsTheDepthOnlyWhenConfirmed()
        OnUi(Sub()
                 Dim run As FormUse2 = begin(connect(Steady), 0)
                 ' Two reads leave the run at depth 1, reading 3.
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 run.dudBack.SelectedIndex = 0
                 Answers.Enqueue(DialogResult.No)
                 ' Answering No to Sure keeps the depth and reading number as they were.
                 run.btnBack.PerformClick()
                 Assert.Equal({"1", "3"}, {run.txtDepth.Text, run.txtReading.Text})
                 Answers.Enqueue(DialogResult.Yes)
                 ' Yes, followed by the Makesure box answered OK, rewinds the run to depth 3,
                 ' reading 1.
                 run.btnBack.PerformClick()
                 Assert.Equal({"3", "1"}, {run.txtDepth.Text, run.txtReading.Text})
                 Assert.Equal({Prompt("Sure"), Prompt("Sure"), Prompt("Makesure")}, Shown)
                 ' The retaken read uses the stub's third line, 34078, and replaces reading 1.
                 ' Reading 2 keeps its 33423 from before.
                 read(run.btnRead, Function() run.btnRead.Enabled)
                 Assert.Equal({"1|3|" & Polynomial(34078).ToString("0.000000"), "2|2|" & Polynomial(33423).ToString("0.000000")},
                              Rows("select ReadingNo || '|' || Depth || '|' || printf('%.6f', A0Reading) from Reading order by ReadingNo"))
             End Sub)
    End Sub

    <Fact>
    Public Sub InterruptedRunIsResumedOrDropped()
        ' The interrupted run is dated an hour back so that its date can be told apart from the
        ' time of the resumed reading.
        Dim interrupted As Date = Now.AddHours(-1)
        Dim setUp As Action = Sub()
                                  MakeSite("RIDGE", 1)
                                  DataRoutines.SaveHole("P1", "3", "5", "1", "", "M"c, "N"c)
                                  StoreRun("P1", interrupted, 0.25, 0.5)
                                  ' StoreRun stores readings at depths 3 and 2. setBHoleActive
                                  ' then runs on P1 with 0, which the next Begin finds as an
                                  ' unfinished run.
                                  DataRoutines.setBHoleActive("P1", 0)
                              End Sub
        OnUi(Sub()
                 setUp()
                 ' Yes resumes the run. The second box gives the interval as 1m, the run carries
                 ' on at depth 1 as reading 3, and the readings date stays the interrupted one.
                 Answers.Enqueue(DialogResult.Yes)
                 Dim run As FormUse2 = begin(connect(Steady, False), 1)
                 Assert.Equal({Prompt("Interrupted1"), Prompt("Interrupted2") & "1m" & Prompt("Interrupted3")}, Shown)
                 Assert.Equal({"1", "3"}, {run.txtDepth.Text, run.txtReading.Text})
                 Assert.Equal(dateToString(interrupted), strReadingsDate)
                 ' Shown already holds two boxes, so a third one is the profile's Bholedone.
                 read(run.btnRead, Function() Shown.Count > 2)
                 Assert.Equal(Prompt("Bholedone"), Shown.Last())
                 ' Only the resumed reading carries probe 1234, since StoreRun's readings have
                 ' probe 7, and it keeps the interrupted date.
                 Assert.Equal({"3|" & dateToString(interrupted)}, Rows("select ReadingNo || '|' || ReadingDate from Reading where ProbeNo = 1234"))
             End Sub)
        OnUi(Sub()
                 setUp()
                 ' No drops the run: it starts again at depth 3 as reading 1. The stored readings,
                 ' backups and refs are gone, and the profile is back to ReadOK Y.
                 Answers.Enqueue(DialogResult.No)
                 Dim run As FormUse2 = begin(connect(Steady, False), 1)
                 Assert.Equal({Prompt("Interrupted1")}, Shown)
                 Assert.Equal({"3", "1"}, {run.txtDepth.Text, run.txtReading.Text})
                 Assert.Equal({"Y|0|0|0"}, Rows("select ReadOK || '|' || (select count(*) from Reading) || '|' || (select count(*) from ReadingBackup) || '|' || (select count(*) from Refs) from Borehole"))
             End Sub)
    End Sub

    <Fact>
    Public Sub KeyFobPromptsFollowTheReelReports()
        OnUi(Sub()
                 setupSetupForm()
                 Dim setup As FormSet1 = frmSetup1
                 ' With no probe, the fob message does not appear within a second of pumping.
                 setup.mnuRegFob.PerformClick()
                 Pump(Function() False, 1)
                 Assert.False(setup.txtFobMess.Visible)
             End Sub)
        OnUi(Sub()
                 StartProbe(Calibration(Today), Steady)
                 setupSetupForm()
                 Dim setup As FormSet1 = frmSetup1
                 ' The stub answers S with two K reports 3 s apart. The first shows txtFobMess
                 ' within 5 s; the second shows txtFobMess2 and OK.
                 setup.mnuRegFob.PerformClick()
                 Assert.True(Pump(Function() setup.txtFobMess.Visible, 5))
                 Assert.False(setup.txtFobMess2.Visible)
                 Assert.True(Pump(Function() setup.btnOK.Visible, 15))
                 Assert.True(setup.txtFobMess2.Visible)
                 ' OK closes the serial port.
                 setup.btnOK.PerformClick()
                 Assert.False(CommRoutines.sPort.IsOpen)
             End Sub)
    End Sub

    <Fact>
    Public Sub StartAgainMidRunAsksFirst()
        OnUi(Sub()
                 Dim welcome As New Form1
                 welcome.Show()
                 Dim user As FormUse1 = connect(Steady)
                 Dim run As FormUse2 = begin(user, 0)
                 Answers.Enqueue(DialogResult.No)
                 ' MenuItem9 mid-run asks Incomplete, and No keeps the run screen.
                 run.MenuItem9.PerformClick()
                 Assert.True(run.Visible)
                 Answers.Enqueue(DialogResult.Yes)
                 ' Yes closes both the run and user screens, returns to the welcome form and
                 ' closes the port.
                 run.MenuItem9.PerformClick()
                 Assert.Equal({Prompt("Incomplete"), Prompt("Incomplete")}, Shown)
                 Assert.True(run.IsDisposed AndAlso user.IsDisposed)
                 Assert.True(welcome.Visible)
                 Assert.False(CommRoutines.sPort.IsOpen)
             End Sub)
        OnUi(Sub()
                 Dim user As FormUse1 = connect(Steady)
                 ' MenuItem6 on the user screen ends the program, closing the form and the port.
                 ' exits:=True lets the harness take the quit message.
                 user.MenuItem6.PerformClick()
                 Pump(Function() user.IsDisposed, 5)
                 Assert.True(user.IsDisposed)
                 Assert.False(CommRoutines.sPort.IsOpen)
             End Sub, exits:=True)
    End Sub
End Class

''' <summary>
''' Show last set: the profile's readings from the past week, before today.
''' </summary>
Public Class LastSetTests
    <Fact>
    Public Sub ShowLastSetListsReadingsOfThePastWeekBeforeToday()
        OnUi(Sub()
                 MakeSite("RIDGE", 1)
                 DataRoutines.SaveHole("P1", "3", "5", "1", "", "M"c, "N"c)
                 ' The three runs are 10 days ago, 3 days ago and now. Only the 3-day-old one
                 ' falls within the past week and before today.
                 StoreRun("P1", Now.AddDays(-10), 9.5)
                 StoreRun("P1", Now.AddDays(-3), 0.25, 0.5)
                 StoreRun("P1", Now, 7.5)
                 StartProbe(Calibration(Today), "32767 32767 64")
                 setupUserForm()
                 Dim user As FormUse1 = frmUse1
                 Assert.True(Pump(Function() user.btnBegin.Enabled))
                 ' Continue is pressed with the default number of reference points.
                 WhenShown(Of FormUse1a)(Sub(f) f.btnCont.PerformClick())
                 user.btnBegin.PerformClick()
                 Dim run As FormUse2 = frmUse2
                 Assert.True(run.MenuItem7.Enabled)
                 run.MenuItem7.PerformClick()
                 ' The box lists the 3-day-old run's readings by reading number, highest first: 2
                 ' with 0.500, then 1 with 0.250.
                 Assert.Equal("2   0.500" & vbCrLf & "1   0.250" & vbCrLf, Shown.Last())
             End Sub)
    End Sub
End Class
