<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSet1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuRegFob = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuDLoad = New System.Windows.Forms.MenuItem()
        Me.mnuDeleteSite = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radNew = New System.Windows.Forms.RadioButton()
        Me.radChange = New System.Windows.Forms.RadioButton()
        Me.cmbSite = New System.Windows.Forms.ComboBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.labChangeSite = New System.Windows.Forms.Label()
        Me.labNewSite = New System.Windows.Forms.Label()
        Me.txtSiteName = New System.Windows.Forms.TextBox()
        Me.txtOp = New System.Windows.Forms.TextBox()
        Me.txtBoreholes = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSetSave = New System.Windows.Forms.Button()
        Me.txtFobMess2 = New System.Windows.Forms.TextBox()
        Me.txtFobMess = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtSiteCode = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.Text = "Mode"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Admin"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "User"
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.Add(Me.mnuRegFob)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem3.MenuItems.Add(Me.MenuDLoad)
        Me.MenuItem3.MenuItems.Add(Me.mnuDeleteSite)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem3.Text = "Action"
        '
        'mnuRegFob
        '
        Me.mnuRegFob.Text = "Register key fob with reel"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Start again - new probe"
        '
        'MenuDLoad
        '
        Me.MenuDLoad.Text = "Download readings"
        '
        'mnuDeleteSite
        '
        Me.mnuDeleteSite.Text = "Delete this site"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Exit"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 31)
        Me.Label1.Text = "ZALRIDOR Logger - Admin (Site setup)"
        '
        'radNew
        '
        Me.radNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.radNew.Location = New System.Drawing.Point(24, 45)
        Me.radNew.Name = "radNew"
        Me.radNew.Size = New System.Drawing.Size(100, 20)
        Me.radNew.TabIndex = 1
        Me.radNew.Text = "New site"
        '
        'radChange
        '
        Me.radChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.radChange.Location = New System.Drawing.Point(118, 45)
        Me.radChange.Name = "radChange"
        Me.radChange.Size = New System.Drawing.Size(100, 20)
        Me.radChange.TabIndex = 2
        Me.radChange.Text = "Change site"
        '
        'cmbSite
        '
        Me.cmbSite.Location = New System.Drawing.Point(69, 71)
        Me.cmbSite.Name = "cmbSite"
        Me.cmbSite.Size = New System.Drawing.Size(106, 22)
        Me.cmbSite.TabIndex = 3
        '
        'btnRead
        '
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRead.Location = New System.Drawing.Point(182, 71)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(53, 23)
        Me.btnRead.TabIndex = 4
        Me.btnRead.Text = "READ"
        '
        'labChangeSite
        '
        Me.labChangeSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.labChangeSite.Location = New System.Drawing.Point(9, 67)
        Me.labChangeSite.Name = "labChangeSite"
        Me.labChangeSite.Size = New System.Drawing.Size(51, 33)
        Me.labChangeSite.Text = "Select Site:"
        '
        'labNewSite
        '
        Me.labNewSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.labNewSite.Location = New System.Drawing.Point(32, 65)
        Me.labNewSite.Name = "labNewSite"
        Me.labNewSite.Size = New System.Drawing.Size(67, 37)
        Me.labNewSite.Text = "6-character site code :"
        Me.labNewSite.Visible = False
        '
        'txtSiteName
        '
        Me.txtSiteName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtSiteName.Location = New System.Drawing.Point(102, 109)
        Me.txtSiteName.MaxLength = 100
        Me.txtSiteName.Name = "txtSiteName"
        Me.txtSiteName.Size = New System.Drawing.Size(66, 19)
        Me.txtSiteName.TabIndex = 8
        '
        'txtOp
        '
        Me.txtOp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtOp.Location = New System.Drawing.Point(102, 133)
        Me.txtOp.MaxLength = 3
        Me.txtOp.Name = "txtOp"
        Me.txtOp.Size = New System.Drawing.Size(66, 19)
        Me.txtOp.TabIndex = 9
        '
        'txtBoreholes
        '
        Me.txtBoreholes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtBoreholes.Location = New System.Drawing.Point(102, 158)
        Me.txtBoreholes.Name = "txtBoreholes"
        Me.txtBoreholes.Size = New System.Drawing.Size(100, 19)
        Me.txtBoreholes.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(29, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 23)
        Me.Label2.Text = "Site name :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(33, 135)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 21)
        Me.Label3.Text = "Operator :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(8, 158)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 26)
        Me.Label4.Text = "No. of profiles :"
        '
        'btnSetSave
        '
        Me.btnSetSave.Location = New System.Drawing.Point(59, 187)
        Me.btnSetSave.Name = "btnSetSave"
        Me.btnSetSave.Size = New System.Drawing.Size(140, 23)
        Me.btnSetSave.TabIndex = 17
        Me.btnSetSave.Text = "Set up profiles"
        '
        'txtFobMess2
        '
        Me.txtFobMess2.BackColor = System.Drawing.Color.Blue
        Me.txtFobMess2.ForeColor = System.Drawing.Color.White
        Me.txtFobMess2.Location = New System.Drawing.Point(27, 214)
        Me.txtFobMess2.Name = "txtFobMess2"
        Me.txtFobMess2.Size = New System.Drawing.Size(188, 21)
        Me.txtFobMess2.TabIndex = 18
        Me.txtFobMess2.Text = "PRESS AGAIN - WAIT FOR BEEP"
        '
        'txtFobMess
        '
        Me.txtFobMess.BackColor = System.Drawing.Color.Blue
        Me.txtFobMess.ForeColor = System.Drawing.Color.White
        Me.txtFobMess.Location = New System.Drawing.Point(65, 214)
        Me.txtFobMess.Name = "txtFobMess"
        Me.txtFobMess.Size = New System.Drawing.Size(127, 21)
        Me.txtFobMess.TabIndex = 19
        Me.txtFobMess.Text = "     PRESS KEY FOB"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(97, 241)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(55, 24)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "OK"
        '
        'txtSiteCode
        '
        Me.txtSiteCode.Location = New System.Drawing.Point(114, 71)
        Me.txtSiteCode.MaxLength = 6
        Me.txtSiteCode.Name = "txtSiteCode"
        Me.txtSiteCode.Size = New System.Drawing.Size(61, 21)
        Me.txtSiteCode.TabIndex = 27
        Me.txtSiteCode.Visible = False
        '
        'FormSet1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txtFobMess2)
        Me.Controls.Add(Me.txtSiteCode)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtFobMess)
        Me.Controls.Add(Me.btnSetSave)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBoreholes)
        Me.Controls.Add(Me.txtOp)
        Me.Controls.Add(Me.txtSiteName)
        Me.Controls.Add(Me.labNewSite)
        Me.Controls.Add(Me.labChangeSite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.cmbSite)
        Me.Controls.Add(Me.radChange)
        Me.Controls.Add(Me.radNew)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "FormSet1"
        Me.Text = "FormSet1"
        Me.ResumeLayout(False)

    End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents radNew As System.Windows.Forms.RadioButton
  Friend WithEvents radChange As System.Windows.Forms.RadioButton
  Friend WithEvents cmbSite As System.Windows.Forms.ComboBox
  Friend WithEvents btnRead As System.Windows.Forms.Button
  Friend WithEvents labChangeSite As System.Windows.Forms.Label
  Friend WithEvents labNewSite As System.Windows.Forms.Label
  Friend WithEvents txtSiteName As System.Windows.Forms.TextBox
  Friend WithEvents txtOp As System.Windows.Forms.TextBox
  Friend WithEvents txtBoreholes As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents btnSetSave As System.Windows.Forms.Button
  Friend WithEvents txtFobMess2 As System.Windows.Forms.TextBox
  Friend WithEvents txtFobMess As System.Windows.Forms.TextBox
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuRegFob As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuDLoad As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDeleteSite As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
  Friend WithEvents txtSiteCode As System.Windows.Forms.TextBox
End Class
