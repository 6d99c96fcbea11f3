' Lets the user set up boreholes for the current site one at a time. A mode flag, NeworAmend, is
' "N" while a new hole name is typed into a text box and "A" while an existing hole is picked from
' a combo box. Saving checks the fields, stores the hole through SaveHole with that flag, and
' counts new holes against intBoreholes; once the count is reached, the form switches to amend
' mode with delete shown. Picking a hole in the visible combo loads its fields through a Borehole
' object, and deleting a hole lowers the count and returns the form to new entry.
Imports System.Data.SqlServerCe
Imports BeltaTec.MiscRoutines
Imports System.Text.RegularExpressions

Public Class FormSet2
    Dim strNextHole As String
    Dim strMaxBorehole As String
    Dim intHolesSetUp As Int16
    Dim objBorehole As Borehole
    ''' <summary>
    ''' Mode flag: "N" means the hole name comes from txtBorehole, and "A" means it comes from
    ''' cmbBorehole.SelectedValue. SaveHole also receives it.
    ''' </summary>
    Dim NeworAmend As Char
    Dim strLastHole As String
    ''' <summary>
    ''' Set once every required hole exists. While it is True, saving an amended hole keeps the form
    ''' in amend mode instead of returning to new entry.
    ''' </summary>
    Dim blnAllDone As Boolean = False
    ''' <summary>
    ''' Unit code passed to SaveHole. clearScreen resets it to "M".
    ''' </summary>
    Dim chUnits As Char = "M"
    Dim blnLoading As Boolean = True

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmUse1.Show()
    End Sub

    Private Sub FormSet2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim holearr As New ArrayList
        ControlBox = False
        MinimizeBox = False
        MenuItem4.Enabled = False
        NeworAmend = "N"
        Try
            popBoreholeCombo(cmbBorehole)
            intHolesSetUp = countBoreholes(strSiteCode)
            If intHolesSetUp > 0 Then btnAmend.Enabled = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
        blnLoading = False

        ' Example: with intBoreholes = 5 and five holes already saved for the site, the form opens
        ' straight into amend mode.
        If intHolesSetUp >= intBoreholes Then
            NeworAmend = "A"
            myBeep()
            MessageBox.Show(resMgr.GetString("Holesdone"))
            enterAmendMode()
        End If
        ' In amend mode the fields hold the hole loaded by enterAmendMode.
        If NeworAmend = "N" Then clearScreen()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        shutDown()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The key comes from the text box for a new hole, or from the selected combo value when
        ' amending.
        Dim hole As String
        If NeworAmend = "N" Then
            hole = txtBorehole.Text
        Else
            hole = cmbBorehole.SelectedValue.ToString
        End If
        Try
            If checkFields() Then
                If SaveHole(hole, txtStart.Text, txtTubeLength.Text, 0, "", chUnits, NeworAmend) = True Then 'saved OK
                    If NeworAmend = "N" Then
                        ' The count is only raised for new holes. Reaching intBoreholes switches
                        ' the form to amend mode.
                        intHolesSetUp = intHolesSetUp + 1
                        popBoreholeCombo(cmbBorehole)
                        If (intHolesSetUp < intBoreholes) Then
                            clearScreen()
                            btnAmend.Enabled = True
                        Else
                            MessageBox.Show(resMgr.GetString("Holesdone"))
                            enterAmendMode()
                        End If
                    Else
                        ' blnAllDone is False only when the form got into amend mode through
                        ' btnAmend or after a delete. In that case the form goes back to new
                        ' entry.
                        If blnAllDone = False Then
                            cmbBorehole.Visible = False
                            txtBorehole.Visible = True
                            NeworAmend = "N"
                            btnAmend.Enabled = True
                            btnDelete.Visible = False
                        End If
                    End If
                    If NeworAmend = "N" Then clearScreen()
                Else
                    MessageBox.Show("Error on save")
                End If
            Else
                myBeep()
                MessageBox.Show(resMgr.GetString("Flds"))
            End If
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        startAgain()
    End Sub

    ''' <summary>
    ''' Runs on the combo selection, and it sets the mode. A hole that is found puts the form in
    ''' amend mode. A hole that is missing sends the form back to new entry with empty fields.
    ''' </summary>
    Private Sub getHole()
        objBorehole = New Borehole(strSiteCode, cmbBorehole.SelectedValue.ToString)
        If objBorehole.read Then
            With objBorehole
                txtTubeLength.Text = .TubeLength
                txtStart.Text = .StartDepth
            End With
            NeworAmend = "A"
        Else 'not found
            myBeep()
            MessageBox.Show(resMgr.GetString("Bhnotdone"))
            txtStart.Text = ""
            txtTubeLength.Text = ""
            NeworAmend = "N"
            txtBorehole.Visible = True
            cmbBorehole.Visible = False
            btnAmend.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The tube length field is not cleared here, so it carries over to the next new hole.
    ''' </summary>
    Private Sub clearScreen()
        txtStart.Text = ""
        chUnits = "M"
        txtBorehole.Text = ""
        txtBorehole.Focus()
    End Sub

    Private Function checkFields() As Boolean
        checkFields = True
        If NeworAmend = "N" Then
            If txtBorehole.Text = "" Then
                checkFields = False
            ElseIf Regex.Match(txtBorehole.Text, "^[a-zA-Z\-_\s0-9]+[a-zA-Z\-_\s0-9.]+$").Success = False Then
                checkFields = False
            ElseIf IsNumeric(txtStart.Text) = False Then
                checkFields = False
            End If
        Else
            If cmbBorehole.SelectedValue.ToString = "" Then
                checkFields = False
            End If
            ' This check is not an ElseIf, so both amend checks run. Either one can fail the form.
            If IsNumeric(txtStart.Text) = False Then
                checkFields = False
            End If
        End If
    End Function

    Private Sub btnAmend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAmend.Click
        txtBorehole.Visible = False
        ' The flag is not changed here. It becomes "A" only when a selection change runs getHole.
        cmbBorehole.Visible = True
        btnAmend.Enabled = False
    End Sub

    Private Sub enterAmendMode()
        btnAmend.Enabled = False
        txtBorehole.Visible = False
        ' The combo is made visible before SelectedIndex is set. That way the change handler loads
        ' the first hole into the fields; Mono raises no change when the index is already 0, so
        ' getHole is also called here.
        cmbBorehole.Visible = True
        btnDelete.Visible = True
        blnAllDone = True
        cmbBorehole.SelectedIndex = 0
        getHole()
        MenuItem5.Enabled = True
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        setupCalForm()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        setupUserForm()
    End Sub

    Private Sub cmbBorehole_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorehole.SelectedIndexChanged
        ' The visibility test keeps getHole from running while popBoreholeCombo refills the combo
        ' in new-entry mode.
        If cmbBorehole.Visible = True Then
            getHole()
            ' Delete is offered only when the selected hole was found in storage.
            btnDelete.Visible = (NeworAmend = "A")
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' An empty selection just beeps and nothing is deleted.
        If cmbBorehole.SelectedValue.ToString <> "" Then
            deleteHole(cmbBorehole.SelectedValue.ToString)
            intHolesSetUp = intHolesSetUp - 1
            MessageBox.Show(resMgr.GetString("Deleted"))
            popBoreholeCombo(cmbBorehole)
            ' Clearing the flag means the form is below the required count again. The next amended
            ' save then returns to new entry.
            blnAllDone = False
            cmbBorehole.Visible = False
            txtBorehole.Visible = True
            NeworAmend = "N"
            btnAmend.Enabled = True
            btnDelete.Visible = False
            clearScreen()
        Else
            myBeep()
        End If
    End Sub

    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        startAgain()
    End Sub

End Class
