Public Class FormUse1
    Inherits System.Windows.Forms.Form
    Dim iTimes As Short = 0
    Dim f As System.IO.StreamWriter 'declare a file object
    Friend iAmax, iAmin, iBmax, iBmin As Short
    Dim rKey As OpenNETCF.Win32.RegistryKey
    Dim strLastSite As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub FormUse1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'sets up all the defaults and opens the comms ready for sending and reading using serial routines
        Me.ControlBox = False
        Me.MinimizeBox = False

        Me.MenuItem8.Enabled = False
        '''''''''setting up items here
        Me.cmbSite.Enabled = True
        Me.txtOp.Enabled = True
        ' Readings stay off until guiUpdate runs after a good calibration frame.
        Me.btnBegin.Enabled = False
        Me.Show() 'start by displaying the user form
        '''''''''
        Try
            If Not commsOpened Then
                openComms()
            End If
        Catch ex As Exception
            'here we need to show an error dlg
            Dim myDlg As New FormErr
            myDlg.Label2.Text = ex.Message
            myDlg.Show()
        End Try

        ''''''''' ''''''''''
        ' Now trying connection to the probe
        ''''''''''''
        contactProbe()

        ' The site list is built first, so the last site used can be selected in it.
        If buildSiteList(cmbSite) Then
            strSiteCode = cmbSite.SelectedValue.ToString
        End If
        ' CreateSubKey also opens an existing key. On first run it has no values and no site is
        ' preselected.
        rKey = OpenNETCF.Win32.Registry.LocalMachine.CreateSubKey("Software\ZALRIDOR\LastUsed") 'this will load the site code if last saved
        Dim i As Short
        If rKey.ValueCount > 0 Then 'this key has values
            strLastSite = rKey.GetValue("Site")
            For i = 0 To cmbSite.Items.Count - 1
                cmbSite.SelectedIndex = i
                If cmbSite.SelectedValue = strLastSite Then
                    strSiteCode = strLastSite
                    Exit For
                End If
            Next
        End If
        rKey.Close()

        dtReadingsDate = Now
        strReadingsDate = dateToString(dtReadingsDate)
    End Sub

    Private Sub calsHandler(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' try to read the comms port using interrupts. Use whichever interrupt is appropriate. In our comms protocol we have command chars and carriage returns
        ' to show begin and and of data in each line. therefore look for either of these.  WHen you find one then exit.
        Dim SentChar As Char
        ' The array has 256 elements. Read fills at most 255, and the highest offset used is 0x6F.
        ' A frame can arrive in parts, so the bytes are kept until all 0x70 of a C frame are in.
        Static theBuff(255) As Byte
        Static iGot As Integer
        Dim dCalDate As Date

        ' array contains the chars from probe            
        iGot += sPort.Read(theBuff, iGot, 255 - iGot)
        If theBuff(0) = Asc("C") And iGot < &H70 Then Exit Sub
        iGot = 0
        If theBuff IsNot Nothing Then
            SentChar = Chr(theBuff(0)) 'the first byte read gives the command char
            If SentChar = "C" Then 'it is a memory read command
                calsRead = True
                ' The sample count takes the 4 bytes right after the command character.
                Dim dSamples As Double = get4BytesFromInput(theBuff, &H1)
                intSamples = Int(dSamples)
                ' The operator from the probe is 3 characters, matching txtOp.MaxLength.
                ' btnBegin_Click replaces it with the typed text.
                strOperator = Chr(theBuff(&H6A)) & Chr(theBuff(&H6B)) & Chr(theBuff(&H6C))
                cUnits = Chr(theBuff(&H69))
                cProbe = Int(get4BytesFromInput(theBuff, &H65))

                ' 24 coefficients of 4 bytes each follow in order from 0x05 to 0x64. The probe
                ' number at 0x65 comes right after them.
                AP0 = getFromHiLoMed(theBuff, &H5)
                AP1 = getFromHiLoMed(theBuff, &H9)
                AP2 = getFromHiLoMed(theBuff, &HD)
                AP3 = getFromHiLoMed(theBuff, &H11)
                AP4 = getFromHiLoMed(theBuff, &H15)
                AP5 = getFromHiLoMed(theBuff, &H19)
                AC0 = getFromHiLoMed(theBuff, &H1D)
                AC1 = getFromHiLoMed(theBuff, &H21)
                AC2 = getFromHiLoMed(theBuff, &H25)
                AC3 = getFromHiLoMed(theBuff, &H29)
                AC4 = getFromHiLoMed(theBuff, &H2D)
                AC5 = getFromHiLoMed(theBuff, &H31)
                BP0 = getFromHiLoMed(theBuff, &H35)
                BP1 = getFromHiLoMed(theBuff, &H39)
                BP2 = getFromHiLoMed(theBuff, &H3D)
                BP3 = getFromHiLoMed(theBuff, &H41)
                BP4 = getFromHiLoMed(theBuff, &H45)
                BP5 = getFromHiLoMed(theBuff, &H49)
                BC0 = getFromHiLoMed(theBuff, &H4D)
                BC1 = getFromHiLoMed(theBuff, &H51)
                BC2 = getFromHiLoMed(theBuff, &H55)
                BC3 = getFromHiLoMed(theBuff, &H59)
                BC4 = getFromHiLoMed(theBuff, &H5D)
                BC5 = getFromHiLoMed(theBuff, &H61)
                ' Bytes 0x6D, 0x6E and 0x6F hold day, month and years after 2000. A date that is not
                ' one, such as month 0 where it was never set, leaves dCalDate at its oldest.
                Try
                    dCalDate = New Date(CInt(theBuff(&H6F)) + 2000, CInt(theBuff(&H6E)), CInt(theBuff(&H6D)))
                Catch ex As ArgumentOutOfRangeException
                End Try
                ' Only more than 365 whole days warns. A calibration exactly 365 days old passes.
                If DateDiff(DateInterval.Day, dCalDate, Now) > 365 Then
                    MessageBox.Show(resMgr.GetString("Caldate"))
                End If
                DisableWait()
                ' Only one calibration frame is parsed. Later probe data must not reach this
                ' handler.
                RemoveHandler sPort.DataReceived, AddressOf calsHandler
                ' DataReceived runs off the UI thread, so label, menu and button changes go
                ' through Invoke.
                Label2.Invoke(New System.EventHandler(AddressOf guiUpdate))

            Else ' some other command - and if we get an answer it will be an error
                myBeep()
                Dim result As Integer = theBuff(0)
                ' A first byte of 0xFF means the probe holds no calibration. Any other command
                ' character is shown as a probe error.
                If result = &HFF Then
                    System.Windows.Forms.MessageBox.Show(resMgr.GetString("Nocals"))
                Else
                    System.Windows.Forms.MessageBox.Show(resMgr.GetString("Probeerr") & vbCrLf & SentChar)
                End If
            End If
        End If

    End Sub
    Private Sub guiUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.MenuItem6.Enabled = True
        Me.MenuItem5.Enabled = True
        Label3.Text = cProbe.ToString()
        Me.btnBegin.Enabled = True
        saveCals()
    End Sub


    Private Sub contactProbe()
        ' The handler must be attached before the request is sent, or a fast reply could be lost.
        AddHandler sPort.DataReceived, AddressOf calsHandler
        If connReqCals() Then
            EnableWait()
            Exit Sub
        Else
            myBeep() 'first failure to respond - complain and wait while probe is turned on
            MessageBox.Show(resMgr.GetString("Noprobe"), "", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    Private Sub cmbSite_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSite.SelectedIndexChanged
        strSiteCode = cmbSite.SelectedValue.ToString
    End Sub
  
    Private Sub btnBegin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBegin.Click
        rKey = OpenNETCF.Win32.Registry.LocalMachine.CreateSubKey("Software\ZALRIDOR\LastUsed")
        ' Form load reads this value on the next start.
        rKey.SetValue("Site", strSiteCode)
        rKey.Close()
        strOperator = txtOp.Text
        g_borehole = ""
        frmUse2 = New FormUse2
        frmUse2.Show()

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        shutDown()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        'start session again with a new probe
        startAgain()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        'As button1_click, and like it only once the calibration is in
        If btnBegin.Enabled Then btnBegin_Click(Me, New System.EventArgs())
    End Sub
End Class
