Imports System.Data.SqlServerCe
Imports BeltaTec.MiscRoutines
Imports BeltaTec.DataRoutines
Imports BeltaTec.CommRoutines

Partial Public Class FormUse2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Variables Declarations"

    Dim decStart As Decimal
    Dim decEnd As Decimal
    Dim iInterval As Short
    Dim bholeStat As Char
    Dim bholeDir As Short
    Dim iCurrentReading As Short
    Dim iCurrentTemp As Short
    Public Shared strCurrentHole As String
    Dim decCurrentDepth As Decimal
    Dim dblDiffAllowed As Double = 0.02

    Friend strAmax, strAmin, strBmax, strBmin As String 'minmax of each axis - delete??
    Friend dblAmax, dblAmin, dblBmax, dblBmin As Double 'probe minmax for each axis
    Friend iAmax, iAmin, iBmax, iBmin As Short          'ADC minmax for each axis
    Friend iAReading As Short, iBReading As Short        'ADC readings from probe
    Friend dblAReading As Double, dblBReading As Double  'Decimal probe readings after applying polynomial
    Friend bReadingFlag As Char                          'flag to identify LCD readings from non LCD readings
    Friend Start As Double, Finish As Double
    Friend alReadings As New ArrayList
    Dim dblLastA0 As Double
    Dim dblLastB0 As Double

    Dim blnLoading As Boolean = False
    Dim blnStartingHole As Boolean = True
    Dim dblTempZero As Double

    Dim blnZeroPressed As Boolean    'true if the 'read zero' button has been pressed to begin readings

    Dim iNoOfRefs As Short
    Dim sngTubeLength As Single
    Dim dblRef1 As Double
    Dim dblRef2 As Double
    Dim dblRef3 As Double
    Dim iRefCount As Short
    Dim runDone As Boolean = False
    Dim blnZerosDone As Boolean = False
    Dim blnContinueRun As Boolean = False

    Dim blnTakingReadings As Boolean

    Friend blnLowShown As Boolean = False
    Friend blnVERYLowShown As Boolean = False
    Friend sngBattery As Single

#End Region

#Region "Form loading"

    Private Sub FormUse2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ControlBox = False
        MinimizeBox = False

        disable(btnRead0)
        disable(btnAccept0)
        disable(btnRead)
        strCurrentHole = MiscRoutines.g_borehole

        Try
            ' FormUse1a may already be closed or disposed, so any failure is ignored.
            frmUse1a.Close()
        Catch ex As Exception
            'It was closed so don;t bother with it again....
        End Try

        blnLoading = True
        popBoreholeCombo(cmbBorehole)
        If cmbBorehole.Items.Count > 0 Then
            ' Left unselected so the operator must pick; blnLoading suppresses
            ' SelectedIndexChanged while the list fills.
            cmbBorehole.SelectedIndex = -1    'No automatic selection to force correct choice
        Else
            myBeep()
            MessageBox.Show(resMgr.GetString("Noholes"))

        End If
        blnLoading = False

        doZeros()

    End Sub

#End Region

#Region "Start up reading"

    Private Sub readBorehole(ByVal strHole As String)

        Dim bhole As New Borehole(strSiteCode, strHole)
        With bhole
            .read()

            decStart = .StartDepth
            iInterval = .Interval
            bholeStat = .status
            bholeDir = .currentDir
            dblTempZero = .ZeroReading
            iNoOfRefs = .NoOfRefs
            dblRef1 = .Ref1
            dblRef2 = .Ref2
            dblRef3 = .Ref3
        End With
        iCurrentReading = 1
        decCurrentDepth = decStart
    End Sub

    Private Sub initReadings()

        dudBack.Text = 0
        ' Mono keeps the index through Clear, and its next SelectedIndex would read that old item.
        dudBack.SelectedIndex = -1
        dudBack.Items.Clear()
        dudBack.Enabled = False
        btnBack.Enabled = False

        'See if the borehole had been interrupted first - either while it is being stated or if ONLY ones taken after a 0 ref are there
        If blnStartingHole = True Then
            If bholeStat <> "Y" Then
                If MessageBox.Show(resMgr.GetString("Interrupted1"), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    blnContinueRun = True
                    reloadReadings()

                    MessageBox.Show(resMgr.GetString("Interrupted2") & CStr(decCurrentDepth) & IIf(cUnits = "M", "m", "feet") & resMgr.GetString("Interrupted3"))
                    enable(btnRead)
                    ' A resumed run reuses the stored zero reading as offset instead of taking new
                    ' zeros.
                    dblZeroOffset = dblTempZero
                    blnZeroPressed = False
                    disable(btnRead0)
                    disable(btnAccept0)

                Else
                    ' Declining the resume deactivates the hole and deletes its backed-up readings
                    ' before starting fresh.
                    setBHoleInactive(strCurrentHole, 0)
                    deleteInterrupted(strCurrentHole)
                    dblZeroOffset = 0.0
                    g_borehole = strCurrentHole
                    If blnZerosDone = False Then
                        Call doZeros()          'get feed down key in auto mode
                    End If
                    iCurrentReading = 1
                    blnContinueRun = False

                End If
            Else
                blnContinueRun = False
                If blnZerosDone = False Then              'Only do thiz if 0 readings have not already been done
                    g_borehole = strCurrentHole
                    Call doZeros 'get feed down key in auto mode
                    iCurrentReading = 1
                    cmbBorehole.SelectedIndex = iHole
                End If
            End If

            updateDetails()
            blnStartingHole = False
        End If

        txtA.Text = ""
NextReading:
        ' Removed first, so that choosing another hole does not attach the handler a second time.
        RemoveHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
        AddHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
        EnableWait()

    End Sub

#End Region

#Region "First time - do zeros"

    Private Sub doZeros()
        frmUse1a = New FormUse1a
        frmUse1a.ShowDialog()
        blnZerosDone = True
        readBorehole(strCurrentHole)
        decCurrentDepth = decStart
        ' blnLoading is already False here, so when this changes the index it fires
        ' cmbBorehole_SelectedIndexChanged, which runs initReadings. blnZerosDone is set above
        ' first so that path does not call doZeros again.
        cmbBorehole.SelectedIndex = iHole
        blnLoading = False
    End Sub

#End Region

#Region "Reloading Mechanism"

    Private Sub reloadReadings()

        Dim strSQL As String
        Dim drReload As SqlCeDataReader
        Dim rdg As Reading

        Dim i As Short
        Dim no As Single
        Dim firstReadingSEQ As Short
        Dim first As Boolean = True
        ' Single quotes are doubled so the values can sit inside SQL string literals.
        strSQL = "select * from ReadingBackup where sitecode='" & Replace(strSiteCode, "'", "''") & "' and BoreholeNo='" & Replace(strCurrentHole, "'", "''") & "'"
        drReload = readData(strSQL)
        alReadings.Clear()

        With rdg    'Note that the reading here is a structure
            While drReload.Read()
                .Borehole = drReload("BoreholeNo")
                .Probe = drReload("ProbeNo")
                .Op = drReload("Operator")
                .RDate = drReload("ReadingDate")
                .SeqNo = drReload("ReadingNo")
                .Temp = drReload("Temperature")
                .SiteCode = drReload("SiteCode")
                ' Read by ordinal, so column 8 of ReadingBackup under "select *" must be
                ' A0Reading. The other fields are read by name.
                .A0Reading = drReload.GetDecimal(8)  'If axis A
                .A180Reading = drReload("A180Reading")
                .B0Reading = drReload("B0Reading")
                .B180Reading = drReload("B180Reading")
                'First time thru - we do not know if the fisrt reading we came to is the first one for the borehole
                '      first     set for the rest of the borehole so just insert empty reading as first (rest) or later.....
                If first = True Then
                    ' On the first row, SeqNo k pads indexes 0 to k-2 with copies of that row so
                    ' the Insert at SeqNo - 1 below lands at the right index. The padding entries
                    ' are copies of the first backed-up reading.
                    For i = 0 To .SeqNo - 2
                        alReadings.Insert(i, rdg)
                    Next
                    first = False
                    firstReadingSEQ = .SeqNo - 1
                End If
                'What ever the read compare wih first so that we can pick up the correct DEPTH when activating resume 
                alReadings.Insert(.SeqNo - 1, rdg)
                ' A resumed run keeps the original reading date; processReading stamps new
                ' readings with strReadingsDate.
                dtReadingsDate = Date.Parse(.RDate)
                strReadingsDate = dateToString(dtReadingsDate)
            End While
        End With

        drReload.Close()

        'decCurrentDepth is calculated from the last reading taken as we will work out auto/manual from that!!!!!
        decCurrentDepth = decStart - (rdg.SeqNo * iInterval)
        If bholeDir = 0 And decCurrentDepth < decEnd Then
            'We withdraw so it will ALWAYS be possible to find a depth less than what we have....
            MessageBox.Show("I would not have thought we coul;d get here for ZALRIDOR!!")
            bholeDir = 180
            setBHoleActive(rdg.Borehole, 180)
        End If

        If bholeDir = 0 Then 'Go downwards
            iCurrentReading = rdg.SeqNo + 1
            radA0.Checked = True
            txtDepth.Text = decCurrentDepth
            txtReading.Text = iCurrentReading
        Else
            rdg = alReadings(firstReadingSEQ)
            decCurrentDepth = decStart - ((rdg.SeqNo - 1) * iInterval)
            iCurrentReading = rdg.SeqNo
            radA180.Checked = True
            txtDepth.Text = decCurrentDepth
            txtReading.Text = iCurrentReading
        End If

        '  Load     backwards  dudBack with correct list of depths....
        For no = CSng(decStart) To CSng(decCurrentDepth + iInterval) Step iInterval * (-1)
            dudBack.Items.Add(no)
        Next

        dudBack.SelectedIndex = dudBack.Items.Count - 1
        dudBack.Enabled = True
        btnBack.Enabled = True

        'Reload refs
        strSQL = "select NoOfRefs,Ref1,Ref2,Ref3 from Refs where sitecode = '" & Replace(strSiteCode, "'", "''") & "' and BoreHoleNo = '" & Replace(strCurrentHole, "'", "''") & "' and ReadingDate = '" & Replace(rdg.RDate, "'", "''") & "'"

        drReload = readData(strSQL)
        ' Expects the Refs row saveRefs wrote for that date. Ordinals 1–3 follow the select list.
        drReload.Read()
        iNoOfRefs = drReload("NoOfRefs")
        dblRef1 = drReload.GetDecimal(1)
        dblRef2 = drReload.GetDecimal(2)
        dblRef3 = drReload.GetDecimal(3)
        drReload.Close()

    End Sub

#End Region

#Region "Readings Handler"

    Private Sub commReadingsHandler(ByVal sender As Object, ByVal e As _
                                System.IO.Ports.SerialDataReceivedEventArgs)
        ' DataReceived is raised off the UI thread; Invoke runs showReading on the UI thread so it
        ' can touch controls.
        Me.Label2.Invoke(New EventHandler(AddressOf showReading))
    End Sub

    Private Sub showReading(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A frame can arrive in parts, so the bytes are kept until all 14 of an R frame are in.
        Static inBuf(255) As Byte
        Static iGot As Integer
        Dim dblA0, dblA180 As Double
        Dim dblB0, dblB180 As Double
        Dim A0Volts, A180Volts As Double

        iGot += sPort.Read(inBuf, iGot, 255 - iGot)
        If inBuf(0) = Asc("R") And iGot < 14 Then Exit Sub
        iGot = 0

#Region "Processing received data"
        If Not inBuf Is Nothing Then

            MenuItem7.Enabled = False  'Cannot show last until first complete reading is taken!

            bReadingFlag = Chr(inBuf(0))
            If bReadingFlag = "R" Then      'or R in ASCII
                txtA.Text = ""

                Dim batteryLevel As Integer
                disable(cmbBorehole)
                batteryLevel = inBuf(13)
                'Real battery reading
                sngBattery = (batteryLevel + 5) / 5.12
                If sngBattery > 13 Then sngBattery = 13
                If sngBattery < 11.2 Then sngBattery = 11.2

                Me.Label2.Invoke(New EventHandler(AddressOf showBattery))

                dblA0 = getWordFromString2(inBuf, 1)
                A0Volts = convToVolts(dblA0)

                dblA180 = getWordFromString2(inBuf, 3)
                A180Volts = convToVolts(dblA180)

                Dim A0, A180 As Double
                A0 = applyAPolynomial(A0Volts)
                A180 = applyAPolynomial(A180Volts)
                Dim ACAon0 As Double             'cross axis value
                ' dblAReading is the A polynomial of the mean voltage; for example, 1.0 V and 1.2
                ' V give 1.1 V.
                ACAon0 = average(A0Volts, A180Volts)
                dblAReading = applyAPolynomial(dummyCrossAxis(ACAon0))

                ' Only the A axis can fail this test: dblB0 and dblB180 are locals never assigned
                ' here, so their difference is 0. A0 and A180 must agree within dblDiffAllowed
                ' (0.02) after the polynomial.
                If Math.Abs(A0 - A180) <= dblDiffAllowed And Math.Abs(dblB0 - dblB180) <= dblDiffAllowed Then
                    DisableWait()
                    ' Detached before the pause so probe data arriving meanwhile is not processed.
                    ' It is re-attached wherever another reading is wanted.
                    RemoveHandler sPort.DataReceived, AddressOf Me.commReadingsHandler

                    If blnZeroPressed = False Then
                        ' Real readings are shown relative to the zero offset, e.g. 1.234 - 0.200
                        ' gives "1.034". During zero/ref reading the raw value is shown.
                        txtA.Text = (dblAReading - dblZeroOffset).ToString("##0.000")

                    Else

                        txtA.Text = (dblAReading).ToString("##0.000")
                    End If
                    ' Waits 2.5 seconds on the UI thread so the value stays visible before it is
                    ' saved or Accept is offered; the wait also ends when Timer goes back to 0 at
                    ' midnight.
                    Start = DateAndTime.Timer
                    Finish = Start + 2.5
                    Do While DateAndTime.Timer < Finish And DateAndTime.Timer >= Start
                        Threading.Thread.Sleep(10)
                    Loop
                    If blnZeroPressed = False Then     'Zerp pressed determines whether we ti processing  -0  or for real 
                        processReading()
                    Else
                        enable(btnAccept0)
                        AddHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
                        EnableWait()
                    End If

                Else
                    myBeep()

                    ' Button2 (No) is the default, so Enter does not accept an unstable reading.
                    If MessageBox.Show("ATTENTION - " & vbCrLf & resMgr.GetString("Notstable"), "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        DisableWait()
                        RemoveHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
                        If blnZeroPressed = False Then
                            txtA.Text = (dblAReading - dblZeroOffset).ToString("##0.000")
                        Else
                            txtA.Text = (dblAReading).ToString("##0.000")
                        End If
                        Start = DateAndTime.Timer
                        Finish = Start + 2.0
                        Do While DateAndTime.Timer < Finish And DateAndTime.Timer >= Start
                            Threading.Thread.Sleep(10)
                        Loop
                        If blnZeroPressed = False Then
                            processReading()
                        Else
                            enable(btnAccept0)
                            AddHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
                            EnableWait()
                        End If
                    Else
                        ' The handler is still attached here, so pressing Read again requests a
                        ' fresh reading.
                        enable(btnRead)
                    End If
                End If

                ' Not once the hole is done: processReading has then enabled the list again.
                If iNoOfRefs = 0 And Not runDone Then
                    disable(cmbBorehole)
                End If

            End If

        End If
#End Region

    End Sub
#End Region

#Region "Process reading into file"
    Private Sub processReading()
        If iNoOfRefs = 0 Then
            MenuItem6.Enabled = True
            MenuItem9.Enabled = True
        End If
        Dim readingTemp As Short = 0
        Dim newReading As Reading
        With newReading
            .Borehole = strCurrentHole
            .SeqNo = iCurrentReading
            .RDate = strReadingsDate
            .A0Reading = dblAReading
            .B0Reading = 0.0
            .Depth = txtDepth.Text
            .A180Reading = 0.0
            .B180Reading = 0.0
        End With

        ' A reading sits at index SeqNo - 1; Insert shifts any later entries up.
        alReadings.Insert(iCurrentReading - 1, newReading)
        ' The backup row is what reloadReadings reads to resume an interrupted run. clearBackup
        ' removes it when the hole is finished.
        backupReading(newReading, readingTemp)
        setBHoleActive(newReading.Borehole, 0)
        saveReading(newReading, readingTemp)

        ' Refs are saved with the first reading only, at the start depth. reloadReadings looks
        ' them up by that reading's date.
        If decCurrentDepth = decStart Then
            saveRefs(newReading.Borehole, iNoOfRefs, dblRef1, dblRef2, dblRef3)
        End If

        Try
            dudBack.Items.Add((decCurrentDepth))
            dudBack.SelectedIndex = dudBack.Items.Count - 1
            iCurrentReading = iCurrentReading + 1
            ' For example, start 50, interval 2 and the 4th reading give 50 - 3 * 2 = 44.
            decCurrentDepth = decStart - ((iCurrentReading - 1) * iInterval)

            ' decEnd keeps its default 0 in this class, so the last depth read is one interval or
            ' more. For example, start 50 and interval 2 read 50, 48, ... 2.
            If decCurrentDepth >= decEnd And decCurrentDepth >= iInterval Then
                updateDetails()
                If iCurrentReading >= 2 Then
                    btnBack.Enabled = True
                    dudBack.Enabled = True
                End If
                AddHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
                EnableWait()
                enable(btnRead)
            Else

#Region "So we come to the end of the borehole"
                MessageBox.Show(resMgr.GetString("Bholedone"))
                blnTakingReadings = False

                'Here we have to handle the final 0 readings if appropriate 
                If iNoOfRefs > 0 Then
                    myBeep()
                    labZeros.Text = resMgr.GetString("Repeat")
                    btnRead0.Text = "Re-do Ref 1"
                    enable(btnRead0)
                    ' Set to -2 so the next Accept brings it to -1, which btnAccept0_Click treats
                    ' as the repeat of Ref 1 at the end of the hole. It stores it as dblRef3 and
                    ' closes the run.
                    iRefCount = -2
                    AddHandler sPort.DataReceived, AddressOf Me.commReadingsHandler
                    EnableWait()
                End If

                ' The backup is cleared once the hole is finished, so reselecting it offers no
                ' resume of these rows.
                alReadings.Clear()
                clearBackup(newReading.Borehole)

                'Update borehole to make it inactive
                setBHoleInactive(newReading.Borehole, 0)

                If iNoOfRefs = 0 Then
                    enable(cmbBorehole)

                    'There are no zero readings so re-enable anyway so that MENU items can be used
                    MenuItem6.Enabled = True
                    MenuItem9.Enabled = True
                    disable(btnRead0)

                    runDone = True
                    EnableWait()
                End If

                MenuItem7.Enabled = True
                Try

                    disable(btnRead)    'Read button is disabled so that user cannot get into trouble 
                    'when he go back to borehole and it is no longer complete.

                Catch ex As Exception
                    If Err.Number <> 5 Then MessageBox.Show("Unexpected error - " + ex.Message)

                End Try

#End Region

            End If

        Catch lex As Exception
            If lex.InnerException Is Nothing Then
                MessageBox.Show("Problem! " & lex.Message)
            Else
                MessageBox.Show("Problem! " & lex.Message & vbCrLf & lex.InnerException.Message)
            End If
        End Try

    End Sub

#End Region

#Region "Helper functions"
    Private Sub updateDetails()
        ' Update depth and reading number of textboxes.

        If (decCurrentDepth Mod 5) = 0 Then
            txtDepth.BackColor = Color.Red
            txtDepth.ForeColor = Color.White
        Else
            txtDepth.BackColor = Color.White
            txtDepth.ForeColor = Color.Black
        End If

        txtReading.Text = iCurrentReading
        txtDepth.Text = decCurrentDepth
    End Sub
    Private Sub showBattery(ByVal sender As Object, ByVal e As System.EventArgs)
        If sngBattery >= 11.0 Then pbBattery.Value = sngBattery * 100
        pbBattery.Visible = True
        ' Because of the clamp above, any raw value below 11.2 lands exactly here. Each warning
        ' shows once, since its flag is not reset in this form.
        If sngBattery <= 11.2 Then
            If blnVERYLowShown = False Then
                MessageBox.Show("WARNING! Battery is close to running out!!")
                blnVERYLowShown = True
            End If
        Else
            If sngBattery <= 11.8 Then
                If blnLowShown = False Then
                    MessageBox.Show("Warning! Battery is getting low!")
                    blnLowShown = True
                End If
            End If
        End If
    End Sub
    Private Function average(ByVal iHigh As Short, ByVal iLow As Short) As Double
        Return CDbl(((iHigh + iLow) / 2.0).ToString)
    End Function
    Private Function average(ByVal iHigh As Double, ByVal iLow As Double) As Double
        Dim avg As Double
        avg = (iHigh + iLow) / 2.0
        Return avg
    End Function
    ''' <summary>
    ''' Subtracts a fifth-order polynomial of the B voltage, coefficients AC0–AC5, from the A
    ''' voltage.
    ''' </summary>
    Private Function ACrossAxis(ByVal aVolts As Double, ByVal bVolts As Double) As Double
        Dim bOnA As Double
        Dim dblCross As Double

        bOnA = AC0 _
            + AC1 * bVolts _
            + AC2 * bVolts ^ 2 _
            + AC3 * bVolts ^ 3 _
            + AC4 * bVolts ^ 4 _
            + AC5 * bVolts ^ 5

        dblCross = aVolts - bOnA

        Return dblCross

    End Function
    Private Function BCrossAxis(ByVal bVolts As Double, ByVal aVolts As Double) As Double
        Dim aOnB As Double
        Dim dblCross As Double

        aOnB = BC0 _
            + BC1 * aVolts _
            + BC2 * aVolts ^ 2 _
            + BC3 * aVolts ^ 3 _
            + BC4 * aVolts ^ 4 _
            + BC5 * aVolts ^ 5

        dblCross = bVolts - aOnB

        Return dblCross

    End Function
    ''' <summary>
    ''' Every term is multiplied by zero, so this returns aVolts unchanged.
    ''' </summary>
    Private Function dummyCrossAxis(ByVal aVolts As Double) As Double
        Dim bOnA As Double
        Dim ACrossAxis As Double

        bOnA = 0.0 _
            + AC1 * 0.0 _
            + AC2 * 0.0 _
            + AC3 * 0.0 _
            + AC4 * 0.0 _
            + AC5 * 0.0

        ACrossAxis = aVolts - bOnA

        Return ACrossAxis

    End Function
    ''' <summary>
    ''' Fifth-order calibration polynomial, coefficients AP0–AP5.
    ''' </summary>
    Private Function applyAPolynomial(ByVal dblValue As Double) As Double

        Dim dblReturnValue As Double

        dblReturnValue = AP0 _
                       + AP1 * dblValue _
                       + AP2 * dblValue ^ 2 _
                       + AP3 * dblValue ^ 3 _
                       + AP4 * dblValue ^ 4 _
                       + AP5 * dblValue ^ 5

        Return dblReturnValue

    End Function
    Private Function applyBPolynomial(ByVal dblValue As Double) As Double

        Dim dblReturnValue As Double

        dblReturnValue = BP0 _
                       + BP1 * dblValue _
                       + BP2 * dblValue ^ 2 _
                       + BP3 * dblValue ^ 3 _
                       + BP4 * dblValue ^ 4 _
                       + BP5 * dblValue ^ 5

        Return dblReturnValue

    End Function

#End Region

#Region " Menu and Button Clicks"

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        startAgain()

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ' The last set is the profile's readings of the past week before today, newest first.
        Dim strLast As String = ""
        Dim drLast As SqlCeDataReader = getLastReadingSet(strCurrentHole)
        While drLast.Read()
            strLast &= drLast("ReadingNo") & "   " & CDbl(drLast("A0Reading")).ToString("##0.000") & vbCrLf
        End While
        drLast.Close()
        MessageBox.Show(strLast)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        Dim int As Integer
        ' closes the current form and application
        If runDone Then
            shutDown()
        Else
            int = MessageBox.Show(resMgr.GetString("Incomplete"), "", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            If int = DialogResult.Yes Then shutDown()
        End If

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If runDone Then
            startAgain()
        Else

            Dim int As Integer
            int = MessageBox.Show(resMgr.GetString("Incomplete"), "", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            'if int = yes then confirm & restart
            If int = DialogResult.Yes Then startAgain()
        End If
    End Sub

    Private Sub cmbBorehole_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorehole.SelectedIndexChanged
        If blnLoading Then Exit Sub
        strCurrentHole = cmbBorehole.SelectedValue.ToString
        dtReadingsDate = Now
        strReadingsDate = dateToString(dtReadingsDate)
        blnStartingHole = True
        runDone = False
        disable(btnRead)
        dblZeroOffset = 0.0

        'Next line ensures that it gets set!!
        enable(btnRead0)

        readBorehole(strCurrentHole)
        radA0.Checked = True
        'Maybe need to be a DO LOOP!!
        initReadings()

        MenuItem7.Enabled = True

        If bholeStat = "Y" Then
            If iNoOfRefs > 0 Then
                MenuItem6.Enabled = False
                iRefCount = 0
                enable(btnRead0)
                btnRead0.Text = "Read Zero"
                MiscRoutines.myBeep()
                ' A nonzero stored Ref1 means the first ref was already accepted, so counting
                ' resumes at 1.
                If dblRef1 <> 0.0 Then
                    labZeros.Text = resMgr.GetString("OneTaken")
                    iRefCount = 1
                Else
                    If iNoOfRefs = 1 Then
                        labZeros.Text = resMgr.GetString("Ref1")
                    Else
                        labZeros.Text = resMgr.GetString("Ref2")
                    End If
                    btnRead0.Text = "Read Ref 1"
                End If
                disable(btnAccept0)
            Else
                MenuItem6.Enabled = True
                disable(btnRead0)
                disable(btnAccept0)
                enable(btnRead)
            End If
        Else
            If blnContinueRun = False Then
                If iNoOfRefs > 0 Then
                    MenuItem6.Enabled = False
                    iRefCount = 0
                    enable(btnRead0)
                    MiscRoutines.myBeep()
                    If iNoOfRefs = 1 Then
                        labZeros.Text = resMgr.GetString("Ref1")
                    Else
                        labZeros.Text = resMgr.GetString("Ref2")
                    End If
                    btnRead0.Text = "Ref 1"
                    disable(btnAccept0)
                Else
                    MenuItem6.Enabled = True
                    disable(btnRead0)
                    disable(btnAccept0)
                    enable(btnRead)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The probe's reply arrives through commReadingsHandler, which must be attached for it to be
    ''' shown.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Disbale Read button.
        disable(btnRead)

        ' Send command to probe.
        sPort.WriteLine("D")

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Dim i As Integer
        i = MessageBox.Show(resMgr.GetString("Sure"), "", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)

        If i = DialogResult.Yes Then
            decCurrentDepth = dudBack.Text
            ' Rewinds the reading number by the depth gap. For example, reading 10 at depth 41
            ' with interval 1, going back to 45, gives 10 - (45 - 41) / 1 = 6. This relies on
            ' txtReading and txtDepth still holding the current values.
            iCurrentReading = CShort(CDec(txtReading.Text) - ((decCurrentDepth - CDec(txtDepth.Text)) / iInterval))
            txtReading.Text = iCurrentReading
            txtDepth.Text = decCurrentDepth
            txtA.Text = ""
            MessageBox.Show(resMgr.GetString("Makesure"))
        End If


    End Sub
    'One click button from 2 sequences
    Private Sub btnRead0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead0.Click

        ' The next stable reading is shown raw and offered for Accept instead of being saved.
        blnZeroPressed = True

        disable(btnRead)
        ' Send command to probe.
        sPort.WriteLine("D")

    End Sub

    Private Sub btnAccept0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept0.Click
        ' Cleared so readings after this are saved as real readings.
        blnZeroPressed = False
        iRefCount += 1
        Dim sql As String
        ' The count starts at 0, or at 1 when Ref1 is already stored. Reaching iNoOfRefs ends the
        ' zero phase and enables Read.
        If iRefCount = iNoOfRefs Then
            myBeep()
            labZeros.Text = resMgr.GetString("Accept1")

            blnTakingReadings = True
        ElseIf iRefCount <> -1 Then        'This applies it iRefCount =1 or more than 2
            myBeep()
            labZeros.Text = resMgr.GetString("Accept2")
            btnRead0.Text = "Read Ref 2"  'Changed from D0 as it changed immediately and looked odd!!
        End If

        disable(btnAccept0)
        Select Case iRefCount
            Case 1
                dblRef1 = dblAReading
                'Use this if there is only ONE ref or make the first ref only so that it is free to come back and get fresh if you have to retry! 
                dblZeroOffset = dblRef1
                'Save initial ref in borehole here
                sql = CStr(dblRef1)
                'has to be done like this otherwise it will save to a non US database - NOT ROBUST!!
                sql = sql.Replace(",", ".")
                sql = "update borehole set Ref1 = " & sql & " where BoreholeNo = '" & Replace(strCurrentHole, "'", "''") & "' and SiteCode = '" & Replace(strSiteCode, "'", "''") & "'"
                commExec(sql)
            Case 2
                dblRef2 = dblAReading
            Case -1     'This is in fact the third in sequence as we have already advanced 1 after the previous one
                dblRef3 = dblAReading
        End Select
        If iRefCount = iNoOfRefs Then
            disable(btnRead0)       'Opposite function.
            enable(btnRead)
        End If

        If iRefCount = -1 Then

            labZeros.Text = resMgr.GetString("Complete")
            MenuItem6.Enabled = True
            MenuItem9.Enabled = True

            'Repeat code from above to press the final ZALRIDOR reading button
            'We have 2 readings to take when required but
            '   - have took most recernt over await - do NO MORE durther timed readings here - do not reset repeats.

            runDone = True
            myBeep()

            enable(cmbBorehole)
            disable(btnRead0)       'Opposite function.
            updateRefs(strCurrentHole, iNoOfRefs, dblRef1, dblRef2, dblRef3)
            wait(2)
            ' runDone is True at this point, so this goes straight to startAgain without the
            ' confirmation prompt.
            MenuItem9_Click(Me, New System.EventArgs)
        End If

    End Sub

    Private Sub btnAccept0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnAccept0.KeyPress

    End Sub

    Private Sub cmbBorehole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorehole.Click
        ' Clearing this makes initReadings run doZeros again for the newly chosen hole.
        blnZerosDone = False
    End Sub


#End Region


End Class
