' Lets the user pick a borehole and set its reading interval and number of reference points before
' readings begin. Loading stamps the run's reading date, fills the borehole combo and shows the
' first hole's details. Selecting a hole records it in FormUse2.strCurrentHole and
' MiscRoutines.iHole, which the Continue handler later uses to target its update. Continue
' validates the fields, writes NoOfRefs and Interval to that hole's Borehole row and closes the
' dialog with OK.
Option Explicit On 

Imports System.Data.SqlServerCe
Public Class FormUse1a
    Dim strHole As String
    ''' <summary>
    ''' Keeps the combo's change handler from touching the shared values while the form is still
    ''' being filled.
    ''' </summary>
    Dim blnLoading As Boolean = True
    Dim chBholeStat As Char
    Dim drLup As SqlCeDataReader

    Private Sub FormUse1a_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MiscRoutines.dtReadingsDate = Now                       'date/time of this run of the program's start
        strReadingsDate = dateToString(dtReadingsDate)          'put date as text to global
        strHole = MiscRoutines.g_borehole
        popBoreholeCombo(cmbBorehole)                           'puts boreholes in the combo
        ' Clearing the selection while blnLoading is set, then choosing index 0 once it is
        ' cleared, makes the change handler fire for the first hole so the shared current-hole
        ' values are set.
        Me.cmbBorehole.SelectedIndex = -1
        blnLoading = False
        cmbBorehole.SelectedIndex = 0
        readBorehole(Me.cmbBorehole.SelectedValue)              'reads some fields from borehole record into this form
    End Sub
    Private Sub readBorehole(ByVal strHole As String)
        With New Borehole(MiscRoutines.strSiteCode, strHole)
            .read()
            txtInt.Text = 1
            Me.chBholeStat = .status
            Me.txtHole.Text = strHole
        End With
    End Sub
    Private Sub setUpRefs()

    End Sub
    Private Function checkFields(ByRef strErr As String) As Boolean
        Dim blnGood As Boolean = True
        Dim strSql As String
        g_borehole = CStr(cmbBorehole.SelectedValue)
        If Not IsNumeric(txtInt.Text) Then
            blnGood = False
            strErr = "Error in Interval field."
        Else
            ' Round-trips the text through an integer: "5" passes, while "5.5" becomes "6" and
            ' "05" becomes "5", so both are rejected.
            If CStr(CInt(txtInt.Text)) <> txtInt.Text Then
                blnGood = False
                strErr = "Interval must be a whole number of metres"
            Else
                strSql = "select NoOfRefs,Ref1 from Borehole where BoreholeNo = '" & Replace(MiscRoutines.g_borehole, "'", "''") & "' and SiteCode = '" & Replace(MiscRoutines.strSiteCode, "'", "''") & "'"
                drLup = readData(strSql)
                drLup.Read()
                Dim sNo As Int16 = drLup.Item(0)
                Dim sRef As Double = drLup.Item(1)
                drLup.Close()
                ' A Ref1 of zero means no reference has been recorded yet, so any count is
                ' accepted; otherwise the count must match the stored NoOfRefs.
                If sRef <> 0 And sNo <> nudRefs.Value Then
                    strErr = "Number of reference points not same as first declared"
                    blnGood = False
                End If
            End If
        End If
        checkFields = blnGood
    End Function

    Private Sub btnCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCont.Click
        Dim strErr As String

        If checkFields(strErr) Then
            Dim updateHoleStr As String = "Update Borehole set NoOfRefs = " & nudRefs.Value & ",Interval = " & txtInt.Text & " where Sitecode = '" & Replace(MiscRoutines.strSiteCode, "'", "''") & "' and Boreholeno = '" & Replace(FormUse2.strCurrentHole, "'", "''") & "'"
            DataRoutines.commExec(updateHoleStr)
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show(strErr)
        End If
    End Sub

    Private Sub cmbBorehole_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorehole.SelectedIndexChanged
        If Not blnLoading Then
            FormUse2.strCurrentHole = CStr(cmbBorehole.SelectedValue)
            MiscRoutines.iHole = Me.cmbBorehole.SelectedIndex
        End If
    End Sub


End Class
