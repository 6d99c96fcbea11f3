<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormUse2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBorehole As System.Windows.Forms.ComboBox
    Friend WithEvents txtReading As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRead0 As System.Windows.Forms.Button
    Friend WithEvents btnAccept0 As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents txtDepth As System.Windows.Forms.TextBox
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labZeros As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents dudBack As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents radA0 As System.Windows.Forms.RadioButton
    Friend WithEvents radA180 As System.Windows.Forms.RadioButton
    Friend WithEvents pbBattery As System.Windows.Forms.ProgressBar
    Friend WithEvents Label5 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbBorehole = New System.Windows.Forms.ComboBox
        Me.txtReading = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRead0 = New System.Windows.Forms.Button
        Me.btnAccept0 = New System.Windows.Forms.Button
        Me.btnRead = New System.Windows.Forms.Button
        Me.txtDepth = New System.Windows.Forms.TextBox
        Me.txtA = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.labZeros = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.Button
        Me.dudBack = New System.Windows.Forms.DomainUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.radA0 = New System.Windows.Forms.RadioButton
        Me.radA180 = New System.Windows.Forms.RadioButton
        Me.pbBattery = New System.Windows.Forms.ProgressBar
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem5)
        '
        'MenuItem5
        '
        Me.MenuItem5.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem5.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem5.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem5.Text = "Action"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Show last set"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Start again - new probe"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Exit"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 30)
        Me.Label1.Text = "ZALRIDOR Logger - Readings (2)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbBorehole
        '
        Me.cmbBorehole.Location = New System.Drawing.Point(86, 34)
        Me.cmbBorehole.Name = "cmbBorehole"
        Me.cmbBorehole.Size = New System.Drawing.Size(100, 22)
        Me.cmbBorehole.TabIndex = 1
        '
        'txtReading
        '
        Me.txtReading.Location = New System.Drawing.Point(197, 37)
        Me.txtReading.Name = "txtReading"
        Me.txtReading.Size = New System.Drawing.Size(30, 21)
        Me.txtReading.TabIndex = 2
        Me.txtReading.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 25)
        Me.Label2.Text = "Profile No :"
        '
        'btnRead0
        '
        Me.btnRead0.Location = New System.Drawing.Point(19, 91)
        Me.btnRead0.Name = "btnRead0"
        Me.btnRead0.Size = New System.Drawing.Size(104, 28)
        Me.btnRead0.TabIndex = 4
        Me.btnRead0.Text = "Read Zero"
        '
        'btnAccept0
        '
        Me.btnAccept0.Location = New System.Drawing.Point(134, 91)
        Me.btnAccept0.Name = "btnAccept0"
        Me.btnAccept0.Size = New System.Drawing.Size(95, 28)
        Me.btnAccept0.TabIndex = 5
        Me.btnAccept0.Text = "Accept"
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(10, 128)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(92, 44)
        Me.btnRead.TabIndex = 6
        Me.btnRead.Text = "Read"
        '
        'txtDepth
        '
        Me.txtDepth.Location = New System.Drawing.Point(162, 131)
        Me.txtDepth.Multiline = True
        Me.txtDepth.Name = "txtDepth"
        Me.txtDepth.ReadOnly = True
        Me.txtDepth.Size = New System.Drawing.Size(71, 34)
        Me.txtDepth.TabIndex = 7
        '
        'txtA
        '
        Me.txtA.BackColor = System.Drawing.Color.Bisque
        Me.txtA.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.txtA.Location = New System.Drawing.Point(62, 179)
        Me.txtA.Multiline = True
        Me.txtA.Name = "txtA"
        Me.txtA.ReadOnly = True
        Me.txtA.Size = New System.Drawing.Size(114, 34)
        Me.txtA.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(111, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 25)
        Me.Label3.Text = "Depth :"
        '
        'labZeros
        '
        Me.labZeros.Location = New System.Drawing.Point(18, 61)
        Me.labZeros.Name = "labZeros"
        Me.labZeros.Size = New System.Drawing.Size(204, 26)
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(6, 216)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(77, 24)
        Me.btnBack.TabIndex = 12
        Me.btnBack.Text = "GO BACK"
        '
        'dudBack
        '
        Me.dudBack.Location = New System.Drawing.Point(159, 216)
        Me.dudBack.Name = "dudBack"
        Me.dudBack.Size = New System.Drawing.Size(75, 22)
        Me.dudBack.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(85, 219)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 25)
        Me.Label4.Text = "To Depth :"
        '
        'radA0
        '
        Me.radA0.Location = New System.Drawing.Point(181, 174)
        Me.radA0.Name = "radA0"
        Me.radA0.Size = New System.Drawing.Size(41, 20)
        Me.radA0.TabIndex = 18
        Me.radA0.Text = "RadioButton1"
        Me.radA0.Visible = False
        '
        'radA180
        '
        Me.radA180.Location = New System.Drawing.Point(189, 180)
        Me.radA180.Name = "radA180"
        Me.radA180.Size = New System.Drawing.Size(41, 20)
        Me.radA180.TabIndex = 19
        Me.radA180.Text = "RadioButton2"
        Me.radA180.Visible = False
        '
        'pbBattery
        '
        Me.pbBattery.Location = New System.Drawing.Point(94, 244)
        Me.pbBattery.Maximum = 1350
        Me.pbBattery.Minimum = 1100
        Me.pbBattery.Name = "pbBattery"
        Me.pbBattery.Size = New System.Drawing.Size(142, 17)
        Me.pbBattery.Value = 1100
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 244)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 20)
        Me.Label5.Text = "Battery level :"
        '
        'FormUse2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.pbBattery)
        Me.Controls.Add(Me.radA180)
        Me.Controls.Add(Me.radA0)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dudBack)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.labZeros)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtA)
        Me.Controls.Add(Me.txtDepth)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnAccept0)
        Me.Controls.Add(Me.btnRead0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtReading)
        Me.Controls.Add(Me.cmbBorehole)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "FormUse2"
        Me.Text = "FormUse2"
        Me.ResumeLayout(False)

    End Sub

End Class
