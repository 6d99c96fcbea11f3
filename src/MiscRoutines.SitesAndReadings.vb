Imports BeltaTec.CommRoutines
Imports BeltaTec.DataRoutines
Partial Module MiscRoutines
    ''' <summary>
    ''' Holds one borehole's row. Fields stay at their defaults until the full constructor or read()
    ''' fills them.
    ''' </summary>
    Public Class Borehole
        Friend StartDepth As Decimal
        Friend TubeLength As Decimal
        Friend Interval As Short
        Friend A0Dir As String
        Friend SiteCode As String
        Friend units As Char
        Friend BoreholeNo As String
        Friend BHOperator As String
        Friend status As Char
        Friend currentDir As Int16
        Friend ZeroReading As Double
        Friend NoOfRefs As Short
        Friend Ref1, Ref2, Ref3 As Decimal
        ''' <summary>
        ''' The interval arrives as Decimal but is stored as Short.
        ''' </summary>
        Friend Sub New(ByVal s As Decimal, ByVal tl As Decimal, ByVal i As Decimal, ByVal A0 As String, ByVal sc As String, ByVal b As String, ByVal u As Char, ByVal op As String, ByVal refs As Short, ByVal r1 As Decimal, ByVal r2 As Decimal, ByVal r3 As Decimal)
            StartDepth = s
            TubeLength = tl
            ' Convert.ToInt16 rounds to the nearest value, with ties going to the even number, so
            ' 2.5 becomes 2. A value outside the Int16 range throws OverflowException.
            Interval = Convert.ToInt16(i)
            A0Dir = A0
            SiteCode = sc
            BoreholeNo = b
            units = u
            BHOperator = op
            NoOfRefs = refs
            Ref1 = r1
            Ref2 = r2
            Ref3 = r3
        End Sub
        ''' <summary>
        ''' Sets only the key fields. Call read() to load everything else from the database.
        ''' </summary>
        Friend Sub New(ByVal s As String, ByVal b As String)
            SiteCode = s
            BoreholeNo = b
        End Sub
        Friend Function read() As Boolean
            Dim res As Boolean = False
            ' GetDecimal below reads by position (0, 1, 7, 9, 10, 11), so the column order here
            ' must stay in step with those indices.
            Dim strSQL As String = "select StartDepth, TubeLength, Interval, A0Dir, Units ,ReadOK,CurrentDir,ZeroReading, NoOfRefs,Ref1,Ref2,Ref3 from Borehole where SiteCode = '" & sqlText(SiteCode) & "' and BoreholeNo = '" & sqlText(BoreholeNo) & "'"
            Dim dr As SqlServerCe.SqlCeDataReader = readData(strSQL)
            ' When no row matches, the method returns False and every field keeps its previous
            ' value.
            If dr.Read = True Then
                A0Dir = dr.Item("A0Dir")
                TubeLength = dr.GetDecimal(1)
                StartDepth = dr.GetDecimal(0)
                Interval = dr.Item("Interval")
                units = dr.Item("Units")
                status = dr.Item("readOK")
                currentDir = dr.Item("CurrentDir")
                ZeroReading = dr.GetDecimal(7)
                NoOfRefs = dr.Item("NoofRefs")
                Ref1 = dr.GetDecimal(9)
                Ref2 = dr.GetDecimal(10)
                Ref3 = dr.GetDecimal(11)
                res = True
            End If
            dr.Close()
            Return res
        End Function
    End Class

    Friend Structure Reading
        Public SiteCode As String
        Public Probe As Short
        Public Borehole As String
        Public A0Min As Double
        Public A0Max As Double
        Public B0Min As Double
        Public B0Max As Double
        Public A180Min As Double
        Public A180Max As Double
        Public B180Min As Double
        Public B180Max As Double
        Public A0Reading As Double
        Public A180Reading As Double
        Public B0Reading As Double
        Public B180Reading As Double
        Public RDate As String
        Public Op As String
        Public Temp As Short
        Public SeqNo As Short
        Public Depth As Decimal
    End Structure

    ' Define the PlaySoundFlags enumeration.
    Public Enum PlaySoundFlags As Integer
        SND_SYNC = &H0
        SND_ASYNC = &H1
        SND_NODEFAULT = &H2
        SND_MEMORY = &H4
        SND_LOOP = &H8
        SND_NOSTOP = &H10

        SND_NOWAIT = &H2000
        SND_ALIAS = &H10000
        SND_ALIAS_ID = &H110000
        SND_FILENAME = &H20000
        SND_RESOURCE = &H40004
    End Enum
    ''' <summary>
    ''' SND_FILENAME makes the first argument a file path. SND_ASYNC returns at once while the sound
    ''' plays.
    ''' </summary>
    Declare Function PlaySound Lib "coredll.dll" (ByVal szSound() As Char, _
                    ByVal hMod As IntPtr, ByVal flags As PlaySoundFlags) As Integer

    ''' <summary>
    ''' The base name must match the embedded strings resource. GetString returns Nothing for an
    ''' unknown key.
    ''' </summary>
    Public resMgr As Resources.ResourceManager = New Resources.ResourceManager("BeltaTec.strings", System.Reflection.Assembly.GetExecutingAssembly)

    Public commsOpened As Boolean = False
    ''' <summary>
    ''' Have the calibrations been read?
    ''' </summary>
    ''' <remarks></remarks>
    Public calsRead As Boolean = False
    ''' <summary>
    ''' The acceptable difference between two derived readings
    ''' </summary>
    ''' <remarks></remarks>
    Public icheckDiff As Short = 5
    Public strProbeType As String = "H"
    ''' <summary>
    ''' Check conversion legitimacy
    ''' </summary>
    ''' <remarks></remarks>
    Public strCalibration As String
    Public strOperator, strReadings, strInput As String
    Public dblZeroOffset As Double
    Public cProbe As Short
    Public cUnits As Char
    Public A0Offset, B0Offset As Double
    Public AplusP0, AplusP1, AplusP2, AplusP3, AplusP4 As Double
    Public AplusC0, AplusC1, AplusC2, AplusC3, AplusC4 As Double
    Public AminusP0, AminusP1, AminusP2, AminusP3, AminusP4 As Double
    Public AminusC0, AminusC1, AminusC2, AminusC3, AminusC4 As Double

    Public BplusP0, BplusP1, BplusP2, BplusP3, BplusP4 As Double
    Public BplusC0, BplusC1, BplusC2, BplusC3, BplusC4 As Double
    Public BminusP0, BminusP1, BminusP2, BminusP3, BminusP4 As Double
    Public BminusC0, BminusC1, BminusC2, BminusC3, BminusC4 As Double
    Public AC0, AC1, AC2, AC3, AC4, AC5 As Double
    Public AP0, AP1, AP2, AP3, AP4, AP5 As Double
    Public BC0, BC1, BC2, BC3, BC4, BC5 As Double
    Public BP0, BP1, BP2, BP3, BP4, BP5 As Double
    Public cCalDate as date
    ''' <summary>
    ''' The site code used by a particular user session
    ''' </summary>
    ''' <remarks></remarks>
    Public setSite, strSiteCode as String
    Public strSiteName, strReadingsDate As String
    ''' <summary>
    ''' The date when the latest readings were made
    ''' </summary>
    ''' <remarks></remarks>
    Public dtReadingsDate As Date
    ''' <summary>
    ''' The number of boreholes for a given site
    ''' </summary>
    ''' <remarks></remarks>
    Public intBoreholes, intSamples As Short
    Public frmWelcome, frmCal, frmSetup1, frmSetup2, frmUse1, frmUse1a As Form
    Public frmUse2, frmErr, frmDump, frmDump0 As Form
    Public iHole As Short
    Public g_borehole As String

    ''' <summary>
    ''' Double any quotes so a value can be placed inside an SQL string
    ''' </summary>
    ''' <param name="value">The value to place in the SQL string</param>
    ''' <returns>The value with its quotes doubled</returns>
    ''' <remarks></remarks>
    Friend Function sqlText(ByVal value As String) As String
        ' Nothing passes through unchanged. Once concatenated into the SQL, it becomes an empty
        ' literal ''.
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Send a string to the probe
    ''' </summary>
    ''' <param name="txString">The string to send</param>
    ''' <remarks></remarks>
    Friend Sub sendToProbe(ByVal txString As String)
        commSend(txString)
    End Sub
    ''' <summary>
    ''' Close down all processes and drop out of the program
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub shutDown()
        closeComms()
        connClose()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Save a complete new set of calibrations to the database
    ''' </summary>
    ''' <returns>True if OK</returns>
    ''' <remarks></remarks>
    Friend Function saveCals() As Boolean
        Dim strSQL As String
        Dim res As Boolean
        ' CalDate comes from getdate() in the database, not from cCalDate.
        strSQL = "insert into calibration (ProbeNo,Operator,Samples,Units,CalDate) values (" & _
                  cProbe & ",'" & sqlText(strOperator) & "'," & intSamples & ",'" & sqlText(cUnits) & "',getdate())"
        res = commExec(strSQL) > 0
        Return res
    End Function
    ''' <summary>
    ''' Reads site variables into public variables
    ''' </summary>
    ''' <param name="strSite"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function readSite(ByVal strSite As String) As Boolean
        Dim strSQL As String
        Dim DataReader As SqlServerCe.SqlCeDataReader
        ' A DBNull in any of these columns throws when it is assigned to a String or Short.
        strSQL = "select SiteCode,SiteName,Operator,Boreholes from Site where SiteCode = '" & sqlText(strSite) & "'"
        DataReader = readData(strSQL)
        If DataReader.Read = True Then
            strSiteCode = DataReader.Item("SiteCode")
            strSiteName = DataReader.Item("SiteName")
            intBoreholes = DataReader.Item("Boreholes")
            strOperator = DataReader.Item("Operator")
            DataReader.Close()
            Return True
        Else
            DataReader.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Save a siite after editing
    ''' </summary>
    ''' <param name="NeworAmend">Whether adding a new one or amending a saved one</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function saveSite(ByVal NeworAmend As Char) As Boolean
        Dim strSQL As String
        Dim res As Boolean
        ' Only "N" inserts. Any other value updates the row whose key is strSiteCode.
        If NeworAmend = "N" Then
            strSQL = "insert into Site (SiteCode, SiteName,Operator, Boreholes) values ('" & _
                sqlText(strSiteCode) & "','" & sqlText(strSiteName) & "','" & sqlText(strOperator) & "'," & intBoreholes & ")"
        Else
            strSQL = "Update Site set SiteName = '" & sqlText(strSiteName) & "',Operator = '" & _
                    sqlText(strOperator) & "',Boreholes = " & intBoreholes & " where SiteCode = '" & sqlText(strSiteCode) & "'"
        End If
        res = commExec(strSQL) > 0

        Return res
    End Function
    ''' <summary>
    ''' Delete entire site
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub deleteSite()
        Dim strSQL As String
        Try
            ' Readings and boreholes are deleted before the site itself. The three deletes are
            ' separate statements, so a failure part way leaves the earlier tables already
            ' cleared.
            strSQL = "delete from reading where sitecode='" & sqlText(strSiteCode) & "'"
            commExec(strSQL)
            strSQL = "delete from borehole where sitecode='" & sqlText(strSiteCode) & "'"
            commExec(strSQL)
            strSQL = "delete from site where sitecode='" & sqlText(strSiteCode) & "'"
            commExec(strSQL)
            MessageBox.Show("Site " & strSiteName & resMgr.GetString("Sitegone"))
        Catch outerr As Exception
            MessageBox.Show(outerr.Message)
        End Try
    End Sub
    Friend Function requestCals() As Boolean
        If connReqCals() = True Then
            ' The wait state is entered only after the request was written without error.
            EnableWait()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Build the borehole combo boz specifically for this site
    ''' </summary>
    ''' <param name="cmbCombo"></param>
    ''' <remarks></remarks>
    Friend Sub popBoreholeCombo(ByRef cmbCombo As ComboBox)
        Dim strSQL As String
        Dim DataReader As SqlServerCe.SqlCeDataReader
        strSQL = "select BoreholeNo,BoreholeNo  from Borehole where SiteCode = '" & sqlText(strSiteCode) & "'"
        DataReader = readData(strSQL)
        build_combo(DataReader, cmbCombo)
        DataReader.Close()
    End Sub
    ''' <summary>
    ''' Returns the number of boreholes for this site
    ''' </summary>
    ''' <param name="strSite">The site code to count the holes of</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function countBoreholes(ByVal strSite As String) As Short
        Dim intR As Short
        Dim strSQL As String
        Dim DataReader As SqlServerCe.SqlCeDataReader
        strSQL = "select count(*) from borehole where sitecode = '" & sqlText(strSite) & "'"
        DataReader = readData(strSQL)
        ' count(*) always returns exactly one row, so Read needs no check here.
        DataReader.Read()
        intR = DataReader.Item(0)
        DataReader.Close()
        Return intR
    End Function
    ''' <summary>
    ''' Delete an entire borehole and its readings
    ''' </summary>
    ''' <param name="strHole">The holew to delete</param>
    ''' <remarks></remarks>
    Friend Sub deleteHole(ByVal strHole As String)
        ' The key is padded to six characters before matching, so "B1" is compared as "B1    ".
        strHole = strHole.PadRight(6)
        Dim strSQL As String
        strSQL = "delete from Borehole where SiteCode = '" & sqlText(strSiteCode) & "' and BoreholeNo = '" & sqlText(strHole) & "'"
        commExec(strSQL)
        strSQL = "delete from reading where SiteCode = '" & sqlText(strSiteCode) & "' and BoreholeNo = '" & sqlText(strHole) & "'"
        commExec(strSQL)
    End Sub
    ''' <summary>
    ''' Set the button back to the enabled colours
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Friend Sub enable(ByRef ctrl As Control)
        ctrl.BackColor = Color.MediumBlue
        ctrl.ForeColor = Color.White
        ctrl.Enabled = True
    End Sub
    ''' <summary>
    ''' Mark the button as disabled
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Friend Sub disable(ByRef ctrl As Control)
        ctrl.BackColor = Color.LightGray
        ctrl.ForeColor = Color.DarkGray
        ctrl.Enabled = False
    End Sub
    ''' <summary>
    ''' Initialise the setup form
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub setupCalForm()
    End Sub
    Friend Sub setupSetupForm()
        closeForms()
        ' frmSetup2 is created here but not shown. Only frmSetup1 appears.
        frmSetup1 = New FormSet1
        frmSetup2 = New FormSet2
        frmSetup1.Show()
    End Sub
    ''' <summary>
    ''' Set up the user form the very first time
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub setupUserForm()
        closeForms()
        frmUse1 = New FormUse1
        frmUse1.Show()
    End Sub
    Friend Sub setupDumpForm()
        closeForms()
        frmDump = New FormDump
        frmDump.Show()
    End Sub
    Friend Sub startAgain()
        Try
            ' Failures while stopping the wait state or the port are ignored, so the app still
            ' returns to the welcome screen.
            DisableWait()
            closeComms()
        Catch outerr As Exception
        End Try
        closeForms()
        frmWelcome.Show()
    End Sub
    ''' <summary>
    ''' Close all the open forms
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub closeForms()
        Try
            ' Each group has its own Try, so a form that is Nothing or already closed does not
            ' stop the other groups. Forms sharing a Try are closed in order: if the first throws,
            ' the second stays open. frmWelcome is not closed here, so startAgain can show it
            ' again.
            frmCal.Close()
        Catch outerr As Exception
        End Try
        Try
            frmSetup1.Close()
            frmSetup2.Close()
        Catch outerr As Exception
        End Try
        Try
            frmUse1.Close()
            frmUse2.Close()
        Catch outerr As Exception
        End Try
        Try
            frmDump.Close()
        Catch outerr As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the list box showing the available sites
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function buildSiteList(ByRef cmbBox As ComboBox) As Boolean
        buildSiteList = True
        Dim strSQL As String
        Dim DataReader As SqlServerCe.SqlCeDataReader
        strSQL = "select SiteCode, SiteName,Boreholes from Site order by SiteName"
        DataReader = readData(strSQL)
        If build_combo(DataReader, cmbBox) = False Then
            buildSiteList = False
        End If
        DataReader.Close()
        ' Reselects the site chosen earlier by matching elCode. With no match, the selection left
        ' by build_combo stays. This step runs even when build_combo returned False.
        If Not strSiteCode Is Nothing Then
            If strSiteCode <> "" Then
                For x As Short = 0 To cmbBox.Items.Count - 1
                    With CType(cmbBox.Items(x), Controls.ComboEntry)
                        If .elCode = strSiteCode Then
                            cmbBox.SelectedIndex = x
                        End If
                    End With
                Next
            End If
        End If
    End Function
    ''' <summary>
    ''' A simple wait loop
    ''' </summary>
    ''' <param name="waitTime">how long to wait in seconds</param>
    ''' <remarks></remarks>
    Friend Sub wait(ByVal waitTime As Double)
        ' Blocks the calling thread until Timer (seconds since midnight) passes the end time, or
        ' goes back to 0 at midnight. The form does not repaint meanwhile.
        Dim endTime As Double = Microsoft.VisualBasic.Timer + waitTime
        While Microsoft.VisualBasic.Timer < endTime And Microsoft.VisualBasic.Timer >= endTime - waitTime
            Threading.Thread.Sleep(10)
        End While
    End Sub
    ''' <summary>
    ''' Get a double from 4 bytes in an array
    ''' </summary>
    ''' <param name="ba">The array</param>
    ''' <param name="iStart">The starting element</param>
    ''' <returns>A double</returns>
    ''' <remarks>The first byte holds the sign and high byte
    ''' </remarks>
    Friend Function get4BytesFromInput(ByRef ba() As Byte, ByVal iStart As Integer) As Double
        Dim sign As Integer = 1
        ' The top bit is cleared in the caller's array itself. Decoding the same bytes a second
        ' time reads them as positive.
        If ba(iStart) >= 128 Then ' negative
            ba(iStart) -= 128
            sign = -1
        End If
        ' The first two bytes give the whole part and the last two give ten-thousandths, then the
        ' result is divided by 10. Example: 80 01 00 64 gives -(1 + 100/10000)/10 = -0.101.
        Dim iInt As Double = ba(iStart) * 256 + ba(iStart + 1)
        Dim iDec As Double = ba(iStart + 2) * 256 + ba(iStart + 3)
        get4BytesFromInput = iInt + iDec / 10000
        get4BytesFromInput *= sign
        get4BytesFromInput /= 10
        Return get4BytesFromInput
    End Function
    Friend Function getFromHiLoMed(ByRef ba() As Byte, ByVal iStart As Integer) As Double
        Dim sign As Integer
        sign = 1
        ' The sign bit is cleared in the caller's array, as in get4BytesFromInput.
        If ba(iStart) >= 128 Then ' negative
            ba(iStart) -= 128
            sign = -1
        End If
        Dim hi As Double = CDbl(ba(iStart))
        Dim med, low As Double
        med = ba(iStart + 1) * 65536
        low = ba(iStart + 2) * 256 + ba(iStart + 3)
        ' The first byte is the whole part and the other three bytes form a fraction over 10^7.
        ' Example: 02 00 27 10 gives 2 + 10000/10000000 = 2.001.
        Dim res As Double = hi + (med + low) / 10000000
        res *= sign
        Return res
    End Function
    ''' <summary>
    ''' Convert an array element into a double
    ''' </summary>
    ''' <param name="ba">The array of elements to convert</param>
    ''' <param name="intStart">The number of the element to start the convesion from</param>
    ''' <returns>The double equivalent of the numbers contained in the array</returns>
    ''' <remarks>Element 1 is the lower byte
    ''' Element 2 is the upper byte
    ''' </remarks>
    Friend Function getWordFromString2(ByRef ba() As Byte, ByVal intStart As Short) As Double
        ' The first byte is the high byte. Example: 01 02 gives 258.
        Dim cm As Double = ba(intStart)
        Dim cl As Double = ba(intStart + 1)
        Dim res As Double = (cm * 256) + cl
        Return res
    End Function
    ''' <summary>
    ''' Convert a double of digits to millimetres
    ''' </summary>
    ''' <param name="dblFig">A double of digits</param>
    ''' <returns>The millimetres equivalent to the number of digits</returns>
    ''' <remarks></remarks>
    Friend Function convToMM(ByVal dblFig As Double) As Double
        Dim degs As Double
        Dim rads As Double
        ' A raw value of 32767 gives zero. Example: 35801 gives 3034/0.3034 = 10000, /3600 =
        ' 2.7778 degrees, and sin × 500 ≈ 24.23.
        degs = (dblFig - 32767) / 0.3034 / 3600
        rads = degs * Math.PI / 180
        Dim res As Double = Math.Sin(rads) * 500
        Return res
    End Function
    ''' <summary>
    ''' Convert a raw probe value to volts
    ''' </summary>
    ''' <param name="dblFig">Denary +or- #</param>
    ''' <returns>The converted double value</returns>
    ''' <remarks>Negative numbers need 128 added already.
    ''' </remarks>
    Friend Function convToVolts(ByVal dblFig As Double) As Double
        ' Example: 65534 / 13106.8 = 5.0.
        convToVolts = dblFig / 13106.8
        Return convToVolts
    End Function
    Public Function ASCIItoInteger(s As String, istart As Short) As Integer
    End Function
    Friend Function dateToString(ByVal dt As DateTime) As String
        ' 24-hour time, three spaces, then day, abbreviated month and four-digit year. The month
        ' name follows the current culture.
        Return dt.ToString("HH:mm:ss   dd MMM yyyy")
    End Function
End Module
