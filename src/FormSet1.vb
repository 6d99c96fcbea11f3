''' <summary>
''' Sets up a site, either a new one or an amendment of an existing one, then saves it and opens the
''' second setup form. Picking a radio button rearranges the controls: New shows a free-text site
''' code, while Change fills a combo through buildSiteList and needs Read before the fields hold
''' that site's data. Save validates the entries and copies them into shared variables (strSiteCode,
''' strSiteName, strOperator, intBoreholes). It then calls saveSite with the "N" or "A" flag set by
''' the radio handler. A separate menu path sends a command over the serial port and reveals two
''' messages as replies arrive, until OK detaches the handler and closes the port.
''' </summary>
Public Class FormSet1

    ''' <summary>
    ''' Set to "N" or "A" only by the radio handler and passed to saveSite; fieldsOK refuses to save
    ''' while neither radio is checked.
    ''' </summary>
    Private NeworAmend As Char
    ''' <summary>
    ''' True after a successful readSite, so switching to New asks for confirmation before the
    ''' loaded values are blanked.
    ''' </summary>
    Private blnSiteRead As Boolean = False
    Private Sub FormSet1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.ControlBox = False
        Me.MinimizeBox = False
        MenuItem4.Enabled = False

        frmSetup1.Show()
        ' Name, borehole count and Save stay disabled until a radio choice or a site read enables
        ' them.
        txtBoreholes.Enabled = False
        txtSiteName.Enabled = False

        btnSetSave.Enabled = False
        txtFobMess.Visible = False
        txtFobMess2.Visible = False
        btnOK.Visible = False

    End Sub

    Private Sub btnSetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSave.Click

        If fieldsOK() Then
            If radNew.Checked Then strSiteCode = txtSiteCode.Text ' whether a new site or amendment, can access the site code (from text box or combo box)
            strSiteName = txtSiteName.Text
            strOperator = txtOp.Text
            ' fieldsOK has already parsed this text as a Short, so CShort cannot meet non-numeric
            ' or out-of-range text here.
            intBoreholes = CShort(txtBoreholes.Text)
            Call saveSite(NeworAmend)
            frmSetup2.Show()
        Else
            Call myBeep()
            MessageBox.Show(resMgr.GetString("Flds"))
        End If
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Call shutDown()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Call startAgain()
    End Sub
    ''' <summary>
    ''' The parse check runs first, so text such as "abc" or "40000" returns False before any CShort
    ''' below. New needs a code, a name and a nonzero count, and Change needs a name and a nonzero
    ''' count. With neither radio checked the result is False.
    ''' </summary>
    Private Function fieldsOK() As Boolean
        Dim blnOK As Boolean = True
        Dim shtProfiles As Short

        If Not Short.TryParse(txtBoreholes.Text, shtProfiles) Then Return False

        If radNew.Checked Then
            If txtSiteCode.Text = "" Or txtSiteName.Text = "" Or CShort(txtBoreholes.Text) = 0 Then blnOK = False
        ElseIf radChange.Checked Then
            If txtSiteName.Text = "" Or CShort(txtBoreholes.Text) = 0 Then blnOK = False
        Else
            blnOK = False
        End If

        Return blnOK
    End Function

    Private Sub cmbSite_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSite.SelectedIndexChanged

        ' Only the code is recorded on selection, and the text boxes are filled when Read is
        ' pressed.
        strSiteCode = cmbSite.SelectedValue.ToString

        btnRead.Enabled = True

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        ' Read disables itself until the selection changes again. The fields are enabled even when
        ' readSite fails, so they keep whatever text they held.
        btnRead.Enabled = False

        If readSite(strSiteCode) Then
            blnSiteRead = True
            txtSiteName.Text = strSiteName
            txtBoreholes.Text = intBoreholes.ToString
            txtOp.Text = strOperator
        End If

        txtSiteName.Enabled = True
        txtBoreholes.Enabled = True
        btnSetSave.Enabled = True

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call setupCalForm()
    End Sub

    Private Sub mnuRegFob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegFob.Click
        ' The port is opened only if it is not open already. The "S" plus carriage return is sent
        ' before commHandler is attached.
        If commsOpened = False Then Call openComms()

        commSend("S" & vbCr)

        AddHandler sPort.DataReceived, AddressOf commHandler
        EnableWait()

    End Sub

    Private Sub commHandler(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' DataReceived runs off the UI thread, so the control update is marshalled onto it through
        ' Label4.Invoke.
        Label4.Invoke(New EventHandler(AddressOf FobMessUpdate))

    End Sub

    Private Sub FobMessUpdate(ByVal sender As Object, ByVal e As EventArgs)
        ' Each reply advances the display one step. The first shows txtFobMess, and the second
        ' shows txtFobMess2, then OK after the pause. Any later reply repeats the second branch.
        If txtFobMess.Visible = True Then  ' second time around
            txtFobMess2.Visible = True
            ' Forces txtFobMess2 to paint before wait(5) holds the UI thread.
            txtFobMess2.Refresh()
            wait(5)
            btnOK.Visible = True

        Else ' first time round
            txtFobMess.Visible = True
        End If

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        txtFobMess.Visible = False
        txtFobMess2.Visible = False
        btnOK.Visible = False

        ' Detaching before closeComms stops further replies from updating the form. Hiding both
        ' messages makes the next registration start at the first message again.
        RemoveHandler sPort.DataReceived, AddressOf commHandler
        Call DisableWait()

        Call closeComms()

    End Sub
    Private Sub MenuDLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDLoad.Click
        Call setupDumpForm()
    End Sub

    ''' <summary>
    ''' Handles both radios. Setting radNew.Checked = False inside re-enters this handler, and with
    ''' neither radio checked it takes the last branch and shows radNew again.
    ''' </summary>
    Private Sub radNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNew.CheckedChanged, radChange.CheckedChanged

        If radNew.Checked Then
            ' if currently reading an existing site, confirm first
            If (blnSiteRead AndAlso MessageBox.Show(resMgr.GetString("Newsite"), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) OrElse Not blnSiteRead Then
                blnSiteRead = False  ' to ensure this msgbox does not appear again

                radNew.Visible = False
                radChange.Visible = False

                ' blank fields
                txtSiteName.Text = ""
                NeworAmend = "N"
                txtBoreholes.Text = "0"
                txtOp.Text = ""
                ' set the other fields
                labNewSite.Visible = True
                txtSiteCode.Visible = True
                txtSiteCode.Focus()
                labChangeSite.Visible = False
                cmbSite.Visible = False
                txtSiteName.Enabled = True
                txtBoreholes.Enabled = True
                btnSetSave.Enabled = True
                btnRead.Visible = False
            Else
                radNew.Checked = False ' avoids a recursive loop
            End If
        ElseIf radChange.Checked Then
            ' If buildSiteList returns False, radNew is shown again so the user can still create a
            ' site.
            If buildSiteList(cmbSite) Then
                radNew.Checked = False
                radChange.Visible = False
                ' The code is taken from the combo's current selection at once, so Read works
                ' without the user changing the selection.
                strSiteCode = cmbSite.SelectedValue.ToString
                NeworAmend = "A"
                labNewSite.Visible = False
                txtSiteCode.Visible = False
                btnRead.Visible = True
                labChangeSite.Visible = True
                cmbSite.Visible = True
            Else
                radNew.Visible = True
            End If
        Else
            radNew.Visible = True
        End If
    End Sub


    Private Sub mnuDeleteSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteSite.Click
        ' strSiteName is empty until a site has been read or saved, so deletion needs a current
        ' site.
        If strSiteName = "" Then
            MessageBox.Show(resMgr.GetString("Nosite"))
        Else
            If MessageBox.Show(resMgr.GetString("Delsure1") & strSiteName & resMgr.GetString("Delsure2"), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                deleteSite()
                txtBoreholes.Text = ""
                txtOp.Text = ""
                txtSiteCode.Text = ""
                txtSiteName.Text = ""

                ' After a delete the list is rebuilt. If that fails, the form returns to a state
                ' where only New is offered.
                If buildSiteList(cmbSite) Then
                    strSiteCode = cmbSite.SelectedValue.ToString
                    btnRead.Enabled = True
                Else
                    cmbSite.Visible = False
                    btnRead.Visible = False
                    txtBoreholes.Text = "0"
                    txtOp.Text = ""
                    txtSiteName.Text = ""
                    radNew.Visible = True
                    radChange.Visible = False
                    radChange.Checked = False
                    labNewSite.Visible = False
                    labChangeSite.Visible = False
                End If
            End If
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        Call setupUserForm()

    End Sub
End Class
