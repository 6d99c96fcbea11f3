<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUse1a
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbBorehole = New System.Windows.Forms.ComboBox()
        Me.nudRefs = New System.Windows.Forms.NumericUpDown()
        Me.txtInt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCont = New System.Windows.Forms.Button()
        Me.txtHole = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 45)
        Me.Label1.Text = "ZALRIDOR Logger - Readings (1) - Run Parameters"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbBorehole
        '
        Me.cmbBorehole.Location = New System.Drawing.Point(107, 63)
        Me.cmbBorehole.Name = "cmbBorehole"
        Me.cmbBorehole.Size = New System.Drawing.Size(100, 22)
        Me.cmbBorehole.TabIndex = 1
        '
        'nudRefs
        '
        Me.nudRefs.Location = New System.Drawing.Point(139, 110)
        Me.nudRefs.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudRefs.Name = "nudRefs"
        Me.nudRefs.Size = New System.Drawing.Size(68, 22)
        Me.nudRefs.TabIndex = 2
        '
        'txtInt
        '
        Me.txtInt.Location = New System.Drawing.Point(133, 151)
        Me.txtInt.Name = "txtInt"
        Me.txtInt.Size = New System.Drawing.Size(74, 21)
        Me.txtInt.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(6, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 20)
        Me.Label2.Text = "Profile name: "
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(34, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 20)
        Me.Label3.Text = "Reference points :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(40, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.Text = "Reading interval :"
        '
        'btnCont
        '
        Me.btnCont.Location = New System.Drawing.Point(70, 190)
        Me.btnCont.Name = "btnCont"
        Me.btnCont.Size = New System.Drawing.Size(97, 22)
        Me.btnCont.TabIndex = 9
        Me.btnCont.Text = "CONTINUE"
        '
        'txtHole
        '
        Me.txtHole.Location = New System.Drawing.Point(171, 235)
        Me.txtHole.Name = "txtHole"
        Me.txtHole.Size = New System.Drawing.Size(33, 21)
        Me.txtHole.TabIndex = 14
        Me.txtHole.Visible = False
        '
        'FormUse1a
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txtHole)
        Me.Controls.Add(Me.btnCont)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtInt)
        Me.Controls.Add(Me.nudRefs)
        Me.Controls.Add(Me.cmbBorehole)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "FormUse1a"
        Me.Text = "Start of Run"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBorehole As System.Windows.Forms.ComboBox
    Friend WithEvents nudRefs As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtInt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCont As System.Windows.Forms.Button
    Friend WithEvents txtHole As System.Windows.Forms.TextBox
End Class
