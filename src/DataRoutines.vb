' Keeps inclinometer-style site data in a SQL Server Compact database file on the device's storage
' card and exports it to text files. Every statement runs through one shared SqlCeCommand via
' execParams or readParams. These fill positional @p0, @p1… parameters, so connOpen must run first
' to bind that command to a connection. Most queries are scoped by the global strSiteCode and
' cover boreholes, readings, reference values (Refs) and a ReadingBackup table that records a
' reading set in progress. For export, downloadReadings walks each borehole of the site.
' writeDataFile and writeHeader then share lastDate, lastHole, iHoleFileNo and aFile to start a
' new file for each reading date.
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Globalization

Module DataRoutines

    ''' <summary>
    ''' One command object is reused by every method here, and each call overwrites its CommandText
    ''' and parameters. A caller must therefore finish using a command's settings before the next
    ''' query is issued.
    ''' </summary>
    Private objCmd As New SqlCeCommand()
    ''' <summary>
    ''' Set by connOpen, which also binds objCmd to it, and cleared by connClose.
    ''' </summary>
    Private objConn As SqlCeConnection
    ''' <summary>
    ''' readParams stores every reader it opens here; getLatestReadingDate and saveReading also read
    ''' through this field.
    ''' </summary>
    Private drCE As SqlCeDataReader
    ''' <summary>
    ''' The export file being written. writeHeader closes it and opens a new one for each new
    ''' reading date or hole, and writeDataFile closes it when its rows run out.
    ''' </summary>
    Private aFile As StreamWriter
    ''' <summary>
    ''' Export state compared against each row in writeDataFile; a different date or hole starts a
    ''' new header and file.
    ''' </summary>
    Private lastDate As DateTime = Date.Parse("Jan 1,1900")
    Private lastHole As String = ""
    ''' <summary>
    ''' Per-hole file counter used in export file names. It restarts at 1 for each new hole and
    ''' rises by one per reading date, so a hole read on two dates gets files numbered 1 and 2.
    ''' </summary>
    Private iHoleFileNo As Int16 = 0
    ''' <summary>
    ''' Fixed en-US culture (False ignores user overrides), so the stored RealDate text does not
    ''' follow the device's regional settings.
    ''' </summary>
    Private cultureUS As New System.Globalization.CultureInfo("en-US", False)
    Private storageDevice As String = ""


    ''' <summary>
    ''' Returns a folder name with no leading backslash. writeHeader adds one when building paths,
    ''' while connOpen uses the name as is.
    ''' </summary>
    Friend Function getStorageDeviceName() As String
        Dim tempDeviceName As String = ""
        If Directory.Exists("\SD Card") Then
            tempDeviceName = "SD Card"
        Else
            tempDeviceName = "Storage Card"
        End If
        getStorageDeviceName = tempDeviceName
    End Function

    ''' <summary>
    ''' Runs a statement with no parameters and returns the affected row count.
    ''' </summary>
    Friend Function commExec(ByVal commString As String) As Int16
        commExec = execParams(commString)
    End Function

    Private Sub setParams(ByVal args() As Object)
        objCmd.Parameters.Clear()
        For i As Integer = 0 To args.Length - 1
            Dim value As Object = args(i)
            If value Is Nothing Then
                value = String.Empty
            ElseIf TypeOf value Is Char Then
                value = value.ToString()
            End If
            objCmd.Parameters.Add(New SqlCeParameter("@p" & i.ToString(), value))
        Next
    End Sub

    ''' <summary>
    ''' Returns the affected row count from ExecuteNonQuery, narrowed to Int16. On a SqlCeException
    ''' the failing SQL text is shown in a message box before the rethrow; other exceptions pass
    ''' through without it.
    ''' </summary>
    Private Function execParams(ByVal commString As String, ByVal ParamArray args() As Object) As Int16
        objCmd.CommandText = commString
        setParams(args)
        Try
            execParams = objCmd.ExecuteNonQuery
        Catch eX As SqlCeException
            MessageBox.Show(commString)
            ' Callers receive the SqlCeException itself, with its message and native error.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader that the caller must Close; any exception is rethrown unchanged.
    ''' </summary>
    Private Function readParams(ByVal strComm As String, ByVal ParamArray args() As Object) As SqlCeDataReader
        Try
            objCmd.CommandText = strComm
            setParams(args)
            drCE = objCmd.ExecuteReader
            readParams = drCE

        Catch eX As Exception
            Dim intResult As Int16 = 1
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Errors from Close are ignored, so this can be called when no connection is open.
    ''' </summary>
    Friend Function connClose() As Boolean
        Try
            objConn.Close()
            objConn = Nothing
        Catch eX As Exception
        End Try
    End Function

    Friend Function connOpen() As Boolean
        Try
            ' Builds the path to DB_ZALRIDOR2.sdf inside the storage folder. If opening fails,
            ' only the native error number is shown and nothing is thrown.
            objConn = New SqlCeConnection("Data Source = " & getStorageDeviceName() & "\DB_ZALRIDOR2.sdf")

            objConn.Open()
            objCmd.Connection = objConn
        Catch eX As SqlCeException
            MessageBox.Show(eX.NativeError.ToString)
        End Try
    End Function

    ''' <summary>
    ''' For each borehole of the current site, builds a Borehole, fetches its readings and writes
    ''' them to files. If the site code has no Site row, reading SiteName throws.
    ''' </summary>
    Friend Function downloadReadings(ByVal strMode As String) As Boolean
        ' read site code - then get info from table, start to appear...
        Dim thisBorehole As Borehole
        Dim drReading As SqlCeDataReader
        Dim strComm = " select SiteName from Site where SiteCode = @p0"
        ' This local drCE shadows the module field, so the getReadings calls inside the loop do
        ' not replace the borehole reader being walked.
        Dim drCE As SqlCeDataReader = readParams(strComm, strSiteCode)
        drCE.Read()
        Dim strSite As String = drCE("SiteName")
        drCE.Close()
        strComm = "select BoreholeNo,StartDepth,TubeLength,Interval,A0Dir,Units,Operator,NoofRefs,Ref1,Ref2,Ref3 from Borehole where SiteCode = @p0"
        drCE = readParams(strComm, strSiteCode)
        While drCE.Read
            ' GetDecimal is used for StartDepth, TubeLength and Ref1–Ref3, so those columns must
            ' be decimal columns or the call throws.
            thisBorehole = New Borehole(drCE.GetDecimal(1), drCE.GetDecimal(2), drCE("Interval"), drCE("A0Dir"), strSiteCode, drCE("BoreholeNo"), _
                                        drCE("Units"), drCE("Operator"), drCE("NoOfRefs"), drCE.GetDecimal(8), drCE.GetDecimal(9), drCE.GetDecimal(10))
            ' strMode "ALL" returns every reading of the hole; any other value returns only rows
            ' with Downloaded = 'N'.
            drReading = getReadings(thisBorehole.BoreholeNo, strMode)

            ' writeDataFile resets its own tracking state at the start, so file numbering restarts
            ' for each borehole.
            writeDataFile(strSite, thisBorehole, drReading)
            thisBorehole = Nothing
            drReading.Close()

        End While
        drCE.Close()

    End Function

    ''' <summary>
    ''' "NEW" flags only the site's readings still marked 'N'; "ALL" flags every reading of the
    ''' site.
    ''' </summary>
    Friend Sub markReadings(ByVal strMode As String)
        Dim strComm As String
        Select Case strMode
            Case "NEW"
                strComm = "Update Reading set Downloaded = 'Y'" & _
                          "where SiteCode = @p0 and Downloaded = 'N'"
            Case "ALL"
                strComm = "Update Reading set Downloaded = 'Y'" & _
                          "where SiteCode = @p0"
        End Select
        execParams(strComm, strSiteCode)

    End Sub

    ''' <summary>
    ''' "DL" removes readings already marked downloaded, and "ALL" removes every reading of the
    ''' site. In both cases the matching Refs rows are deleted first, then the Reading rows by the
    ''' statement executed after the Select.
    ''' </summary>
    Friend Sub deleteReadings(ByVal strMode As String)
        Dim strComm As String
        Dim CE_DataReader As SqlCeDataReader
        Dim result As Int16
        Select Case strMode

            Case "DL"

                ' Refs rows are removed before their Reading rows. Each delete matches on site, date
                ' and hole, so refs of another hole's readings of that date stay.
                strComm = "select Readingdate, BoreholeNo from reading where SiteCode = @p0 and Downloaded = 'Y'"
                CE_DataReader = readParams(strComm, strSiteCode)
                While CE_DataReader.Read
                    strComm = "delete from refs where sitecode = @p0 " & _
                              " and ReadingDate = @p1 and BoreholeNo = @p2"
                    execParams(strComm, strSiteCode, CE_DataReader("Readingdate"), CE_DataReader("BoreholeNo"))
                End While

                CE_DataReader.Close()

                ' delete whole reading
                strComm = "Delete from Reading where SiteCode = @p0 and Downloaded = 'Y'"


            ' Refs are matched on site and date only, since every reading of the site is removed
            ' anyway. A date shared by several readings repeats the delete, and the later repeats
            ' remove nothing.
            Case "ALL"
                strComm = "select Readingdate from reading where SiteCode = @p0"
                CE_DataReader = readParams(strComm, strSiteCode)
                While CE_DataReader.Read
                    strComm = "delete from refs where sitecode = @p0 " & _
                              " and ReadingDate = @p1"
                    execParams(strComm, strSiteCode, CE_DataReader("Readingdate"))
                End While
                CE_DataReader.Close()

                strComm = "Delete from Reading where SiteCode = @p0"
        End Select
        ' The count shown covers only the Reading rows deleted, not the Refs rows.
        result = execParams(strComm, strSiteCode)
        MessageBox.Show(resMgr.GetString("Deldone1") & result & resMgr.GetString("Deldone2"))

    End Sub

    ''' <summary>
    ''' Keeps readings whose RealDate is 1 to 7 days before today. For example, yesterday gives a
    ''' datediff of 1 and is kept, today gives 0 and is left out, and 8 days ago is left out. Rows
    ''' come newest first, highest ReadingNo first within the same time.
    ''' </summary>
    Friend Function getLastReadingSet(ByVal strHole As String) As SqlCeDataReader
        Dim strComm As String
        strComm = "select ProbeNo,ReadingNo,A0Reading,A180Reading,B0Reading,B180Reading,ReadingDate,Operator,RealDate from Reading " & _
                  "where SiteCode = @p0 and BoreholeNo = @p1" & _
                  " and datediff(dd,RealDate,getdate())<=7 and datediff(dd,RealDate,getdate())>0 order by RealDate desc,ReadingNo desc"

        getLastReadingSet = readParams(strComm, strSiteCode, strHole)

    End Function

    ''' <summary>
    ''' max() yields NULL when the hole has no readings. Assigning that DBNull to the String result
    ''' throws, and the catch turns it into "".
    ''' </summary>
    Friend Function getLatestReadingDate(ByVal strHole As String) As String
        Dim strComm As String = "Select max(readingdate) from reading where SiteCode = @p0" & _
                                " and BoreholeNo = @p1 "
        drCE = readParams(strComm, strSiteCode, strHole)
        drCE.Read()
        Try
            getLatestReadingDate = drCE(0)
        Catch eX As Exception
            getLatestReadingDate = ""
        End Try
        drCE.Close()

    End Function
    ''' <summary>
    ''' Rows are sorted by ReadingDate ascending, so each date arrives as one contiguous block.
    ''' writeDataFile relies on this to write one header and file per date. Within a date, ReadingNo
    ''' runs high to low.
    ''' </summary>
    Friend Function getReadings(ByVal strHole As String, ByVal strMode As String) As SqlCeDataReader
        Dim strComm As String
        If strMode = "ALL" Then
            strComm = "select ProbeNo,ReadingNo,Temperature,ReadingDate,Operator,A0Reading,A180Reading,B0Reading,B180Reading,Depth from Reading " & _
                      "where SiteCode = @p0 and BoreholeNo = @p1 order by ReadingDate,ReadingNo Desc"
        Else
            strComm = "select ProbeNo,ReadingNo,Temperature,ReadingDate,Operator,A0Reading,A180Reading,B0Reading,B180Reading,Depth from Reading " & _
                      "where SiteCode = @p0 and BoreholeNo = @p1 and Downloaded='N' order by ReadingDate,ReadingNo Desc"
        End If

        getReadings = readParams(strComm, strSiteCode, strHole)

    End Function

    Friend Function readData(ByVal strComm As String) As SqlCeDataReader
        ' Runs raw SQL with no parameters.
        readData = readParams(strComm)
    End Function

    ''' <summary>
    ''' NorA "N" inserts a new borehole with ReadOK 'Y' and zero direction, zero reading and zero
    ''' refs; any other value updates it. The update leaves Interval unchanged. Returns False after
    ''' showing the message on a SqlCeException.
    ''' </summary>
    Friend Function SaveHole(ByVal B_no As String, ByVal strStart As String, ByVal strLength As String, _
                             ByVal strInt As String, ByVal strA0Dir As String, ByVal chUnits As Char, ByVal NorA As Char) As Boolean
        ' if NorA = N then New Hole insert else Update Hole
        strInt = strInt.Replace(",", ".")
        ' Turns comma decimals into dots, so input "1,5" is stored as "1.5".
        strStart = strStart.Replace(",", ".")
        strLength = strLength.Replace(",", ".")
        Try
            Dim strComm As String
            Dim args() As Object
            If NorA = "N" Then
                strComm = "insert into Borehole (SiteCode,BoreholeNo, StartDepth,TubeLength,Interval,A0Dir,Units,Operator,ReadOK,CurrentDir,ZeroReading,NoOfRefs,Ref1,Ref2,Ref3) " & _
                "values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,'Y',0,0,0,0,0,0)"
                args = New Object() {strSiteCode, B_no, strStart, strLength, strInt, strA0Dir, chUnits, strOperator}
            Else
                strComm = "Update Borehole set StartDepth = @p0, TubeLength = @p1" _
                    & ", A0Dir = @p2, Units = @p3, Operator = @p4" & _
                    " where BoreholeNo = @p5 and SiteCode = @p6"
                args = New Object() {strStart, strLength, strA0Dir, chUnits, strOperator, B_no, strSiteCode}
            End If
            ' An Object array passed to the ParamArray fills it directly, so its elements become
            ' @p0, @p1… in order.
            execParams(strComm, args)
            SaveHole = True
        Catch eX As SqlCeException
            MessageBox.Show(eX.Message)
            SaveHole = False
        End Try

    End Function

    ''' <summary>
    ''' Inserts a Refs row keyed by site, hole and strReadingsDate. Converting a Double to String
    ''' follows the current culture and can produce "12,345"; the Replace turns that into "12.345".
    ''' </summary>
    Friend Sub saveRefs(ByVal strHole As String, ByVal iRefs As Int16, ByVal dblR1 As Double, ByVal dblR2 As Double, ByVal dblR3 As Double)
        Dim strComm As String
        Dim CEDate As String = dtReadingsDate.ToString(cultureUS.DateTimeFormat)
        Dim strR1 As String = dblR1
        Dim strR2 As String = dblR2
        Dim strR3 As String = dblR3
        strR1 = strR1.Replace(",", ".")
        strR2 = strR2.Replace(",", ".")
        strR3 = strR3.Replace(",", ".")
        strComm = "insert into Refs (SiteCode,BoreholeNo,ReadingDate,NoOfRefs,Ref1,Ref2,Ref3) " & _
         "values (@p0,@p1,@p2,@p3,@p4,@p5,@p6)"
        execParams(strComm, strSiteCode, strHole, strReadingsDate, iRefs, strR1, strR2, strR3)

    End Sub

    ''' <summary>
    ''' Updates the Refs row for this hole and reading date. Then it zeroes Ref1–Ref3 in Borehole
    ''' with no WHERE clause, which affects every borehole row.
    ''' </summary>
    Friend Sub updateRefs(ByVal strHole As String, ByVal iRefs As Int16, ByVal dblR1 As Double, ByVal dblR2 As Double, ByVal dblR3 As Double)
        Dim strComm As String
        Dim CEDate As String = dtReadingsDate.ToString(cultureUS.DateTimeFormat)
        Dim strR1 As String = dblR1
        Dim strR2 As String = dblR2
        Dim strR3 As String = dblR3
        strR1 = strR1.Replace(",", ".")
        strR2 = strR2.Replace(",", ".")
        strR3 = strR3.Replace(",", ".")
        strComm = " update refs set  Ref1 = @p0,Ref2 = @p1, Ref3= @p2" & _
                  " where sitecode = @p3 and boreholeno = @p4" & _
                  " and Readingdate = @p5"
        execParams(strComm, strR1, strR2, strR3, strSiteCode, strHole, strReadingsDate)
        strComm = "update borehole set ref1=0,ref2=0,ref3=0"
        commExec(strComm)
    End Sub

    ''' <summary>
    ''' Reader of reference values for one hole and reading-date string; the caller must close it.
    ''' writeHeader uses it for file headers.
    ''' </summary>
    Friend Function readRefs(ByVal strHole As String, ByVal strDate As String) As SqlCeDataReader
        Dim thisReader As SqlCeDataReader
        Dim strComm As String = "select NoOfRefs,Ref1,Ref2,Ref3 from refs where sitecode = @p0" & _
            "  and Boreholeno = @p1 and Readingdate = @p2"
        thisReader = readParams(strComm, strSiteCode, strHole, strDate)
        readRefs = thisReader
    End Function


    ''' <summary>
    ''' Removes a reading set that was not finished. The date comes from ReadingBackup, so
    ''' getInterruptDate must run before the backup rows are deleted. Reading and Refs rows for that
    ''' date and hole are removed, along with all backup rows of the hole.
    ''' </summary>
    Friend Sub deleteInterrupted(ByVal strHole As String)
        Dim strComm As String
        Dim strDate As String = getInterruptDate(strHole)

        strComm = "delete from reading where Sitecode = @p0 and BoreholeNo = @p1" & _
                  " and ReadingDate = @p2"
        execParams(strComm, strSiteCode, strHole, strDate)
        strComm = "delete from readingbackup where Sitecode=@p0 and BoreholeNo=@p1"
        execParams(strComm, strSiteCode, strHole)
        strComm = "delete from refs where Sitecode = @p0 and BoreholeNo = @p1" & _
                  " and ReadingDate = @p2"
        execParams(strComm, strSiteCode, strHole, strDate)

    End Sub

    ''' <summary>
    ''' Returns the readingdate of the first backup row found for the hole. With no backup rows,
    ''' Read returns False and the field access throws.
    ''' </summary>
    Friend Function getInterruptDate(ByVal strHole As String) As String
        Dim strComm As String
        Dim thisReader As SqlCeDataReader
        strComm = "select readingdate from ReadingBackup where SiteCode = @p0" & _
              " and BoreholeNo = @p1"
        thisReader = readParams(strComm, strSiteCode, strHole)
        thisReader.Read()
        getInterruptDate = thisReader("ReadingDate")
        thisReader.Close()
        thisReader = Nothing
    End Function

    ''' <summary>
    ''' Inserts or updates one reading, keyed by site, probe (cProbe), hole, ReadingNo and reading
    ''' date. A new row gets Downloaded 'N', zero B readings and RealDate set to the en-US text of
    ''' dtReadingsDate. An existing row has its A readings and temperature replaced and its B
    ''' readings zeroed.
    ''' </summary>
    Friend Function saveReading(ByRef thisReading As Reading, ByVal strDir As String) As Boolean
        Dim strComm As String
        Dim strCnt As String
        Dim iCount As Int16
        Dim CEDate As String = dtReadingsDate.ToString(cultureUS.DateTimeFormat)
        Dim A0Rd As String = thisReading.A0Reading
        Dim A180Rd As String = thisReading.A180Reading
        A0Rd = A0Rd.Replace(",", ".")
        A180Rd = A180Rd.Replace(",", ".")

        Try
            ' see if record for the probeno/readingdate/boreholeno/seq. exists
            ' if count > 0 then update else insert
            strCnt = "select count(*) from Reading where SiteCode = @p0" _
            & " and ProbeNo = @p1 and BoreholeNo = @p2" _
            & " and ReadingNo = @p3" _
            & " and ReadingDate = @p4"
            drCE = readParams(strCnt, strSiteCode, cProbe, thisReading.Borehole, thisReading.SeqNo, thisReading.RDate)
            drCE.Read()
            ' The count decides the branch: 0 means insert, and anything else means update.
            iCount = drCE(0)
            drCE.Close()

            Dim args() As Object
            If iCount = 0 Then
                strComm = "Insert into Reading (SiteCode, ProbeNo, BoreholeNo,ReadingNo, A0Reading,A180Reading,B0Reading,B180Reading, " & _
                "Temperature,ReadingDate,Operator,Downloaded,RealDate,Depth) Values (" & _
                "@p0,@p1,@p2,@p3,@p4,@p5,0,0,@p6,@p7,@p8,'N',@p9,@p10)"
                args = New Object() {strSiteCode, cProbe, thisReading.Borehole, thisReading.SeqNo, A0Rd, A180Rd, _
                                     thisReading.Temp, thisReading.RDate, strOperator, CEDate, thisReading.Depth}

            Else
                strComm = "Update Reading set A0Reading = @p0, A180Reading = @p1, B0Reading" & _
                    " = 0, B180Reading = 0, Temperature = @p2 where SiteCode = @p3" _
                & " and ProbeNo = @p4 and BoreholeNo = @p5" _
                & " and ReadingNo = @p6" _
                & " and ReadingDate = @p7"
                args = New Object() {A0Rd, A180Rd, thisReading.Temp, strSiteCode, cProbe, thisReading.Borehole, _
                                     thisReading.SeqNo, thisReading.RDate}
            End If

            ' Wrapping here gives save failures an InnerException; the outer catch uses that to
            ' tell them from failures of the count query.
            Try
                execParams(strComm, args)
            Catch ex As Exception
                Throw New Exception("Error on saving", ex)
            End Try

        Catch eX As Exception
            ' Save errors already carry an inner exception and are passed on with it. Others without
            ' one, such as a failed count query, are wrapped as a checking error.
            If eX.InnerException Is Nothing Then
                Throw New Exception("Error on checking reading", eX)
            Else
                Throw New Exception(eX.Message, eX.InnerException)
            End If
        End Try


    End Function

    ''' <summary>
    ''' Records the reading in ReadingBackup, including its B readings and RealDate text. A set
    ''' interrupted mid-way can then be found by getInterruptDate. Any failure is rethrown wrapped
    ''' as "Error on saving".
    ''' </summary>
    Friend Function backupReading(ByRef thisReading As Reading, ByVal strDir As String) As Boolean
        Dim strComm As String
        Dim CEDate As String = dtReadingsDate.ToString(cultureUS.DateTimeFormat)
        Dim A0Rd As String = thisReading.A0Reading
        Dim A180Rd As String = thisReading.A180Reading
        A0Rd = A0Rd.Replace(",", ".")
        A180Rd = A180Rd.Replace(",", ".")
        strComm = "Insert into ReadingBackup (SiteCode, ProbeNo, BoreholeNo,ReadingNo, A0Reading,A180Reading,B0Reading,B180Reading, " & _
                "Temperature,ReadingDate,Operator,RealDate) Values (" & _
                "@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11)"
        Try
            execParams(strComm, strSiteCode, cProbe, thisReading.Borehole, thisReading.SeqNo, A0Rd, A180Rd, _
                       thisReading.B0Reading, thisReading.B180Reading, thisReading.Temp, thisReading.RDate, _
                       strOperator, CEDate)

        Catch eX As Exception
            Throw New Exception("Error on saving", eX)
        End Try

    End Function


    ''' <summary>
    ''' Removes every backup row of the hole on the current site.
    ''' </summary>
    Friend Sub clearBackup(ByVal theBorehole As String)
        Dim strComm As String
        strComm = "delete from ReadingBackup where siteCode=@p0" & _
            " and BoreholeNo = @p1"
        execParams(strComm, strSiteCode, theBorehole)
    End Sub

    ''' <summary>
    ''' Marks the borehole as being read: ReadOK 'N', plus the given direction and the global
    ''' dblZeroOffset. The offset is stored as dot-decimal text, so 0,25 is stored as "0.25". Errors
    ''' are shown, not thrown.
    ''' </summary>
    Friend Sub setBHoleActive(ByVal B_no As String, ByVal dir As Int16)
        Dim zeroStr As String
        Dim zeroD As Double = dblZeroOffset
        zeroStr = CStr(zeroD)
        zeroStr = zeroStr.Replace(",", ".")
        Dim strComm = "Update Borehole set ReadOK = 'N',currentDir=@p0,ZeroReading = @p1" & _
        " where BoreholeNo = @p2 and SiteCode = @p3"
        Try
            execParams(strComm, dir, zeroStr, B_no, strSiteCode)
        Catch eX As Exception
            MessageBox.Show("Error on borehole " & B_no & " - " & eX.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the borehole to ReadOK 'Y' with direction and zero reading set to 0. Errors are
    ''' shown, not thrown.
    ''' </summary>
    Friend Sub setBHoleInactive(ByVal B_no As String, ByVal dir As Int16)
        Dim zeroD As Double = 0.0
        Dim strComm = "Update Borehole set ReadOK = 'Y',currentDir=0,ZeroReading = 0 where BoreholeNo = @p0 and SiteCode = @p1"
        Try
            execParams(strComm, B_no, strSiteCode)

        Catch eX As Exception
            MessageBox.Show("Error on borehole " & B_no & " - " & eX.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of drReadings and starts a new header and file whenever ReadingDate or the
    ''' hole differs from the previous row. Each data line holds column 9 (Depth) with two decimals,
    ''' then column 5 (A0Reading) with three. For example, 12.5 and 0.1234 give "12.50 0.123".
    ''' </summary>
    Friend Function writeDataFile(ByVal strSite As String, ByRef bHole As Borehole, ByRef drReadings As SqlCeDataReader) As Boolean
        ' A 1900 date makes the first row always differ, so a header is written before any data
        ' line.
        lastDate = CDate("00:00:00   01 Jan 1900")
        lastHole = ""
        iHoleFileNo = 0
        Dim thisDec As Decimal
        Dim thisDbl As Double
        Dim strOp As String
        While drReadings.Read

            If drReadings("ReadingDate") <> lastDate Or bHole.BoreholeNo <> lastHole Then

                strOp = drReadings("Operator")
                writeHeader(strSite, bHole, drReadings("ProbeNo"), drReadings("ReadingDate"), strOp)
                lastDate = drReadings("ReadingDate")
                lastHole = bHole.BoreholeNo
            End If
            thisDec = drReadings.GetDecimal(9)

            thisDbl = Convert.ToDouble(drReadings.GetDecimal(5))

            aFile.WriteLine(drReadings.GetDecimal(9).ToString("##0.00") + " " & _
            thisDbl.ToString("##0.000"))

        End While
        ' Close errors are ignored, for instance when no rows were read and no file was opened.
        Try
            aFile.Close()
        Catch eX As Exception
        End Try
    End Function

    ''' <summary>
    ''' Each call closes the previous file and makes sure the export folder exists. It opens a file
    ''' named from site code, hole, the per-hole counter and the reading date as yyyyMMddhhmm, with
    ''' extension .zalridor. "hh" is a 12-hour field, so 14:05 and 02:05 both give "02".
    ''' </summary>
    Friend Sub writeHeader(ByVal strSite As String, ByRef bHole As Borehole, ByVal iProbe As Int16, ByVal rDate As String, ByVal strOp As String)
        ' writeDataFile sets lastHole only after this returns, so here it still holds the previous
        ' row's hole.
        If bHole.BoreholeNo <> lastHole Then iHoleFileNo = 0
        iHoleFileNo = iHoleFileNo + 1
        Dim thisRef As SqlCeDataReader
        Dim iNoRefs As Int16
        Dim r1 As Double
        Dim r2 As Double
        Dim r3 As Double

        Try
            aFile.Close()
        Catch eX As Exception

        End Try

        System.IO.Directory.CreateDirectory("\" & getStorageDeviceName() & "\ZALRIDOR Files")
        aFile = New StreamWriter("\" & getStorageDeviceName() & "\ZALRIDOR Files\" & strSiteCode & bHole.BoreholeNo & iHoleFileNo.ToString _
         & Date.Parse(rDate).ToString("yyyyMMddhhmm") & ".zalridor")
        ' A Refs row must exist for this hole and reading-date text; otherwise Read returns False
        ' and reading NoOfRefs throws.
        thisRef = readRefs(bHole.BoreholeNo, rDate)
        thisRef.Read()
        iNoRefs = thisRef("NoOfRefs")

        r1 = thisRef.GetDecimal(1)
        r2 = thisRef.GetDecimal(2)
        r3 = thisRef.GetDecimal(3)

        thisRef.Close()

        aFile.WriteLine("DATE = " & Date.Parse(rDate).ToString("dd MMM yyyy"))
        aFile.WriteLine("TIME = " & Date.Parse(rDate).ToString("HH:mm:ss"))
        aFile.WriteLine("ZALRIDOR SERIAL No. = " & iProbe.ToString)
        aFile.WriteLine("SITE NAME = " & strSiteCode)
        aFile.WriteLine("HOLE No. = " & bHole.BoreholeNo)
        aFile.WriteLine("JOB DESC = " & strSite)
        aFile.WriteLine("OPERATOR = " & strOp)
        aFile.WriteLine("No. OF REF POINTS = " & iNoRefs)
        aFile.WriteLine("TUBE LENGTH = " & bHole.TubeLength)
        aFile.WriteLine("START DISTANCE = " & bHole.StartDepth.ToString)
        ' The interval is written with no decimal places, followed by "m".
        aFile.WriteLine("INCREMENT = " & bHole.Interval.ToString("#0") & "m")
        aFile.WriteLine("")
        aFile.WriteLine("DISTANCE READING")

        ' One or more refs write REF1A and REF1B, and REF2 is added only when there are exactly
        ' two. With three refs, only the REF1 lines appear.
        If iNoRefs >= 1 Then
            aFile.WriteLine("REF1A " & r1.ToString("##0.000"))
            aFile.WriteLine("REF1B " & r3.ToString("##0.000"))  ' <- note switch
        End If
        If iNoRefs = 2 Then
            aFile.WriteLine("REF2 " & r2.ToString("##0.000"))
        End If

    End Sub


End Module
