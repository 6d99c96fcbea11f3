Imports System.IO
Imports BeltaTec.MiscRoutines

''' <summary>
''' The admin jobs: welcome, sites, profiles, download and deletion of readings, start again and exit.
''' </summary>
Public Class AdminTests

    ''' <summary>
    ''' Go with no mode ticked raises the Choosemode box and nothing else. With Setup ticked, Go
    ''' builds frmSetup1 as a FormSet1 and shows it. Clicking MenuItem4 on the welcome form
    ''' afterwards leaves that setup screen visible.
    ''' </summary>
    <Fact>
    Public Sub WelcomeShowsVersionAndGoOpensTheChosenMode()
        OnUi(Sub()
                 Dim welcome As New Form1
                 welcome.Show()
                 Assert.StartsWith("Version ", welcome.labVersion.Text)
                 ' Shown was emptied before the test began, so this box is the one the first Go
                 ' raises.
                 welcome.btnGo.PerformClick()
                 Assert.Equal({Prompt("Choosemode")}, Shown)
                 welcome.radSetup.Checked = True
                 welcome.btnGo.PerformClick()
                 Assert.IsType(Of FormSet1)(frmSetup1)
                 Assert.True(frmSetup1.Visible)
                 welcome.MenuItem4.PerformClick()
                 Assert.True(frmSetup1.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub NewSiteIsSavedAndProfilesScreenShown()
        OnUi(Sub()
                 setupSetupForm()
                 Dim setup As FormSet1 = frmSetup1
                 setup.radNew.Checked = True
                 setup.txtSiteCode.Text = "HILL1"
                 setup.txtOp.Text = "JB"
                 setup.txtBoreholes.Text = "2"
                 ' With no site name the save stops at the Flds box.
                 setup.btnSetSave.PerformClick()
                 Assert.Equal({Prompt("Flds")}, Shown)
                 setup.txtSiteName.Text = "Hill top"
                 setup.txtBoreholes.Text = "0"
                 ' A boreholes count of 0 is refused: a second box appears and no Site row is
                 ' written.
                 setup.btnSetSave.PerformClick()
                 Assert.Equal(2, Shown.Count)
                 Assert.Empty(Rows("select SiteCode from Site"))
                 setup.txtBoreholes.Text = "2"
                 ' Saving with 2 boreholes writes one row, whose name, operator and count join as
                 ' "Hill top|JB|2". It then moves on to the profiles screen.
                 setup.btnSetSave.PerformClick()
                 Assert.Equal({"Hill top|JB|2"}, Rows("select SiteName || '|' || Operator || '|' || Boreholes from Site where SiteCode = 'HILL1'"))
                 Assert.True(frmSetup2.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub ChangeSiteReadsAndUpdatesTheRow()
        OnUi(Sub()
                 setupSetupForm()
                 Dim setup As FormSet1 = frmSetup1
                 setup.radChange.Checked = True
                 ' Choosing Change while the Site table is empty gives Nodata and leaves the New
                 ' choice on view.
                 Assert.Equal({Prompt("Nodata")}, Shown)
                 Assert.True(setup.radNew.Visible)
                 MakeSite("HILL1", 2)
                 MakeSite("DALE2", 3)
                 ' The form is set up again after both sites exist, so its site list holds them;
                 ' setup is taken from frmSetup1 afresh after the call.
                 strSiteName = Nothing
                 setupSetupForm()
                 setup = frmSetup1
                 setup.radChange.Checked = True
                 setup.cmbSite.SelectedValue = "HILL1"
                 ' Read loads the chosen site's fields: MakeSite named it "Site HILL1" with 2
                 ' boreholes.
                 setup.btnRead.PerformClick()
                 Assert.Equal("Site HILL1", setup.txtSiteName.Text)
                 Assert.Equal("2", setup.txtBoreholes.Text)
                 setup.txtSiteName.Text = "Hill top"
                 setup.txtBoreholes.Text = "4"
                 setup.btnSetSave.PerformClick()
                 ' Sorting by code descending puts HILL1 first; DALE2 keeps its row as MakeSite
                 ' wrote it.
                 Assert.Equal({"Hill top|4", "Site DALE2|3"}, Rows("select SiteName || '|' || Boreholes from Site order by SiteCode desc"))
                 Assert.True(frmSetup2.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteSiteRemovesItsProfilesAndReadings()
        OnUi(Sub()
                 setupSetupForm()
                 Dim setup As FormSet1 = frmSetup1
                 setup.mnuDeleteSite.PerformClick()
                 ' Deleting before any site is loaded gives Nosite and nothing else.
                 Assert.Equal({Prompt("Nosite")}, Shown)
                 MakeSite("HILL1", 1, "P1")
                 ' StoreRun runs while HILL1 is the current site, so these readings are HILL1's.
                 ' DALE2 also gets a profile named P1, so the deletion has to tell the two apart
                 ' by site.
                 StoreRun("P1", Now, 1.5)
                 MakeSite("DALE2", 1, "P1")
                 setupSetupForm()
                 setup = frmSetup1
                 setup.radChange.Checked = True
                 setup.cmbSite.SelectedValue = "HILL1"
                 setup.btnRead.PerformClick()
                 ' Answering No to the confirmation leaves both sites in place.
                 Answers.Enqueue(DialogResult.No)
                 setup.mnuDeleteSite.PerformClick()
                 Assert.Equal(2, Rows("select SiteCode from Site").Count)
                 Answers.Enqueue(DialogResult.Yes)
                 Shown.Clear()
                 setup.mnuDeleteSite.PerformClick()
                 ' The confirmation wraps the loaded name "Site HILL1". The closing box puts "Site
                 ' " before that name again, giving "Site Site HILL1".
                 Assert.Equal({Prompt("Delsure1") & "Site HILL1" & Prompt("Delsure2"), "Site Site HILL1" & Prompt("Sitegone")}, Shown)
                 Assert.Equal({"DALE2"}, Rows("select SiteCode from Site"))
                 Assert.Equal({"DALE2"}, Rows("select SiteCode from Borehole"))
                 Assert.Empty(Rows("select SiteCode from Reading"))
                 ' After the deletion the site list falls to the remaining site, DALE2.
                 Assert.Equal("DALE2", CStr(setup.cmbSite.SelectedValue))
             End Sub)
    End Sub

    <Fact>
    Public Sub ProfilesAreAddedUpToTheSiteNumberThenAmendedAndDeleted()
        OnUi(Sub()
                 MakeSite("HILL1", 2)
                 setupSetupForm()
                 frmSetup2.Show()
                 Dim holes As FormSet2 = frmSetup2
                 holes.txtBorehole.Text = "P 1?"
                 holes.txtStart.Text = "10"
                 ' "P 1?" as the profile name fails the field check with Flds, and so does "ten"
                 ' as the start depth. The Nodata before them comes before any save, while the new
                 ' site has no profiles.
                 holes.btnSave.PerformClick()
                 holes.txtBorehole.Text = "P1"
                 holes.txtStart.Text = "ten"
                 holes.btnSave.PerformClick()
                 Assert.Equal({Prompt("Nodata"), Prompt("Flds"), Prompt("Flds")}, Shown)
                 holes.txtStart.Text = "10"
                 holes.txtTubeLength.Text = "12x"
                 ' A tube length of "12x" passes the field check but fails when stored, giving
                 ' "Error on save" and no row.
                 holes.btnSave.PerformClick()
                 Assert.Equal("Error on save", Shown.Last())
                 Assert.Empty(Rows("select BoreholeNo from Borehole"))
                 holes.txtTubeLength.Text = "12"
                 holes.btnSave.PerformClick()
                 holes.txtBorehole.Text = "P2"
                 holes.txtStart.Text = "20.5"
                 ' Saving P1 and then P2 fills the site's count of 2, which brings Holesdone. The
                 ' start depth is kept as typed (20.5), and each profile is marked ReadOK Y.
                 holes.btnSave.PerformClick()
                 Assert.Equal(Prompt("Holesdone"), Shown.Last())
                 Assert.Equal({"P1|10|12|Y", "P2|20.5|12|Y"}, Rows("select BoreholeNo || '|' || StartDepth || '|' || TubeLength || '|' || ReadOK from Borehole order by BoreholeNo"))
                 holes.txtStart.Text = "8"
                 ' With the count reached, this save changes an existing profile rather than
                 ' adding one; the later query shows it landed on P1.
                 holes.btnSave.PerformClick()
                 holes.cmbBorehole.SelectedValue = "P2"
                 ' Choosing P2 in the list loads its stored start depth into the field.
                 Assert.Equal("20.5", holes.txtStart.Text)
                 holes.txtStart.Text = "18"
                 holes.btnSave.PerformClick()
                 Assert.Equal({"8", "18"}, Rows("select StartDepth from Borehole order by BoreholeNo"))
                 StoreRun("P2", Now, 1.5)
                 ' Deleting P2 also removes its stored readings, which were the only ones.
                 holes.btnDelete.PerformClick()
                 Assert.Equal(Prompt("Deleted"), Shown.Last())
                 Assert.Equal({"P1"}, Rows("select BoreholeNo from Borehole"))
                 Assert.Empty(Rows("select BoreholeNo from Reading"))
             End Sub)
        OnUi(Sub()
                 MakeSite("DALE2", 3, "P1", "P2")
                 setupSetupForm()
                 frmSetup2.Show()
                 Dim holes As FormSet2 = frmSetup2
                 ' In the second site, 2 of 3 profiles exist. After amending and deleting P2,
                 ' adding P3 brings the count back to 2, short of 3, so Holesdone does not appear.
                 holes.btnAmend.PerformClick()
                 holes.cmbBorehole.SelectedValue = "P2"
                 holes.btnDelete.PerformClick()
                 holes.txtBorehole.Text = "P3"
                 holes.txtStart.Text = "5"
                 holes.btnSave.PerformClick()
                 Assert.DoesNotContain(Prompt("Holesdone"), Shown)
             End Sub)
    End Sub

    <Fact>
    Public Sub DownloadWritesOneFilePerProfileAndDateAndMarksReadings()
        OnUi(Sub()
                 setupDumpForm()
                 ' With no readings stored, the download screen opens with Nodata.
                 Assert.Equal({Prompt("Nodata")}, Shown)
                 Shown.Clear()
                 MakeSite("HILL1", 2, "P1", "P2")
                 StoreRun("P1", New Date(2026, 12, 1, 9, 30, 0), 1.25, -0.5)
                 StoreRun("P1", New Date(2026, 12, 8, 14, 5, 0), 1.5)
                 StoreRun("P2", New Date(2026, 12, 8, 15, 0, 0), 2)
                 setupDumpForm()
                 Dim dump As FormDump = frmDump
                 ' Start without choosing all or new readings gives Allornew and creates no output
                 ' folder.
                 dump.btnStart.PerformClick()
                 Assert.Equal({Prompt("Allornew")}, Shown)
                 Assert.False(Directory.Exists(DumpFolder))
                 dump.radAll.Checked = True
                 dump.btnStart.PerformClick()
                 Dim files As String() = Directory.GetFiles(DumpFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
                 ' Each name joins site, profile, a 1, then year, month, day, hour and minute.
                 ' 14:05 appears as 0205 and 15:00 as 0300, so the hour is on a 12-hour clock. The
                 ' two P1 runs at different times make two files.
                 Assert.Equal({"HILL1P11202612010930.zalridor", "HILL1P12202612080205.zalridor", "HILL1P21202612080300.zalridor"}, files)
                 ' The header takes serial 7 from cProbe in StoreRun, the site code as SITE NAME,
                 ' the site name as JOB DESC, and start distance 10 and tube length 12 from
                 ' MakeSite. The refs from saveRefs (0.5 and 0.25) come next. The readings follow
                 ' by distance: -0.5 at depth 9 before 1.25 at depth 10.
                 Assert.Equal({"DATE = 01 Dec 2026", "TIME = 09:30:00", "ZALRIDOR SERIAL No. = 7", "SITE NAME = HILL1", "HOLE No. = P1",
                               "JOB DESC = Site HILL1", "OPERATOR = JB", "No. OF REF POINTS = 1", "TUBE LENGTH = 12", "START DISTANCE = 10",
                               "INCREMENT = 1m", "", "DISTANCE READING", "REF1A 0.500", "REF1B 0.250", "9.00 -0.500", "10.00 1.250"},
                              File.ReadAllLines(Path.Combine(DumpFolder, files(0))))
                 ' Every reading is marked downloaded once the files are written, and the done
                 ' label shows.
                 Assert.Equal({"Y"}, Rows("select distinct Downloaded from Reading"))
                 Assert.True(dump.labDone1.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub DownloadOfNewReadingsSkipsDownloadedOnes()
        OnUi(Sub()
                 MakeSite("HILL1", 1, "P1")
                 StoreRun("P1", New Date(2026, 12, 1, 9, 30, 0), 1.25)
                 ' The first run is marked downloaded before the second is stored. New therefore
                 ' writes the 14:05 run's file alone and then marks that run as well.
                 DataRoutines.markReadings("ALL")
                 StoreRun("P1", New Date(2026, 12, 8, 14, 5, 0), 1.5)
                 setupDumpForm()
                 Dim dump As FormDump = frmDump
                 dump.radNew.Checked = True
                 dump.btnStart.PerformClick()
                 Assert.Equal({"HILL1P11202612080205.zalridor"}, Directory.GetFiles(DumpFolder).Select(Function(f) Path.GetFileName(f)))
                 Assert.Equal({"Y"}, Rows("select distinct Downloaded from Reading"))
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteReadingsTakesDownloadedOnesOrAll()
        OnUi(Sub()
                 MakeSite("HILL1", 1, "P1")
                 StoreRun("P1", New Date(2026, 12, 1, 9, 30, 0), 1.25, 1.5)
                 DataRoutines.markReadings("ALL")
                 StoreRun("P1", New Date(2026, 12, 8, 14, 5, 0), 1.5)
                 setupDumpForm()
                 Dim dump As FormDump = frmDump
                 dump.btnDel.PerformClick()
                 ' Delete without a choice gives Allordownloaded.
                 Assert.Equal({Prompt("Allordownloaded")}, Shown)
                 dump.radYesDL.Checked = True
                 ' Downloaded-only removes the two readings of the first run, leaving the later N
                 ' reading. Of the two Refs rows StoreRun wrote, one is left.
                 dump.btnDel.PerformClick()
                 Assert.Equal(Prompt("Deldone1") & "2" & Prompt("Deldone2"), Shown.Last())
                 Assert.Equal({"N"}, Rows("select Downloaded from Reading"))
                 Assert.Equal({"1"}, Rows("select count(*) from Refs"))
                 dump.radYesAll.Checked = True
                 ' All removes the one remaining reading and every Refs row.
                 dump.btnDel.PerformClick()
                 Assert.Equal(Prompt("Deldone1") & "1" & Prompt("Deldone2"), Shown.Last())
                 Assert.Equal({"0|0"}, Rows("select (select count(*) from Reading) || '|' || (select count(*) from Refs)"))
             End Sub)
    End Sub

    <Fact>
    Public Sub StartAgainShowsWelcomeAndExitClosesEverything()
        OnUi(Sub()
                 Dim welcome As New Form1
                 welcome.Show()
                 welcome.radSetup.Checked = True
                 welcome.btnGo.PerformClick()
                 Dim setup As FormSet1 = frmSetup1
                 ' MenuItem7 on the setup screen disposes it and brings the welcome form back.
                 setup.MenuItem7.PerformClick()
                 Assert.True(setup.IsDisposed)
                 Assert.True(welcome.Visible)
                 welcome.MenuItem2.PerformClick()
                 ' MenuItem2 on the welcome form ends the program, and the loop is pumped for up
                 ' to 5 s while the form goes. Afterwards readData throws, so the database
                 ' connection is closed too. exits:=True lets the harness take the quit message
                 ' this leaves.
                 Pump(Function() welcome.IsDisposed, 5)
                 Assert.True(welcome.IsDisposed)
                 Assert.ThrowsAny(Of InvalidOperationException)(Function() DataRoutines.readData("select SiteCode from Site"))
             End Sub, exits:=True)
    End Sub
End Class
