''' <summary>
''' Lets the user pick a site, then download and mark its readings (all or only new) or delete
''' readings (all or only downloaded), with the shared routine modules doing the work. The chosen
''' site code lives in a shared field that is set on load and again on every selection change. After
''' a download, the start controls stay hidden until the site changes.
''' </summary>
Public Class FormDump
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removing the title-bar buttons leaves the menu handlers below as the way to shut down or
    ''' start again.
    ''' </summary>
    Private Sub FormDump_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ControlBox = False
        Me.MinimizeBox = False
        labDone1.Visible = False
        ' With no site in the list there is no selected value to take.
        If MiscRoutines.buildSiteList(cmbSite) Then
            MiscRoutines.strSiteCode = cmbSite.SelectedValue.ToString
        End If

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        MiscRoutines.shutDown()

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Readings are downloaded before they are marked, in the mode picked by the radio buttons;
        ' with neither option checked, only a message is shown.
        If radAll.Checked Or radNew.Checked Then
            If radAll.Checked Then
                DataRoutines.downloadReadings("ALL")
                DataRoutines.markReadings("ALL")
            Else
                DataRoutines.downloadReadings("NEW")
                DataRoutines.markReadings("NEW")
            End If

            MiscRoutines.myBeep()
            ' Hiding these stops a second download for the same site until
            ' cmbSite_SelectedIndexChanged shows them again.
            Me.btnStart.Visible = False
            Me.radAll.Visible = False
            Me.radNew.Visible = False
            labDone1.Visible = True

        Else
            MessageBox.Show(MiscRoutines.resMgr.GetString("Allornew"))
        End If

    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click

        ' Nothing is hidden here, so a delete can be repeated.
        If radYesAll.Checked Then
            DataRoutines.deleteReadings("ALL")
        ElseIf radYesDL.Checked Then
            DataRoutines.deleteReadings("DL")
        Else
            MiscRoutines.myBeep()
            MessageBox.Show(MiscRoutines.resMgr.GetString("Allordownloaded"))
        End If


    End Sub

    Private Sub cmbSite_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSite.SelectedIndexChanged
        MiscRoutines.strSiteCode = cmbSite.SelectedValue.ToString
        labDone1.Visible = False

        Me.btnStart.Visible = True
        Me.radAll.Visible = True
        Me.radNew.Visible = True

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        MiscRoutines.startAgain()

    End Sub

End Class
