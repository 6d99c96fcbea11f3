<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDump
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.cmbSite = New System.Windows.Forms.ComboBox
        Me.radAll = New System.Windows.Forms.RadioButton
        Me.radNew = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.radYesAll = New System.Windows.Forms.RadioButton
        Me.radYesDL = New System.Windows.Forms.RadioButton
        Me.radNo = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.labDone1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.Text = "Action"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Start again - new probe"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Exit"
        '
        'cmbSite
        '
        Me.cmbSite.Location = New System.Drawing.Point(102, 26)
        Me.cmbSite.Name = "cmbSite"
        Me.cmbSite.Size = New System.Drawing.Size(113, 22)
        Me.cmbSite.TabIndex = 0
        '
        'radAll
        '
        Me.radAll.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.radAll.Location = New System.Drawing.Point(85, 82)
        Me.radAll.Name = "radAll"
        Me.radAll.Size = New System.Drawing.Size(100, 20)
        Me.radAll.TabIndex = 1
        Me.radAll.Text = "All readings"
        '
        'radNew
        '
        Me.radNew.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.radNew.Location = New System.Drawing.Point(85, 101)
        Me.radNew.Name = "radNew"
        Me.radNew.Size = New System.Drawing.Size(100, 20)
        Me.radNew.TabIndex = 2
        Me.radNew.Text = "Just new ones"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radYesAll)
        Me.Panel1.Controls.Add(Me.radYesDL)
        Me.Panel1.Controls.Add(Me.radNo)
        Me.Panel1.Location = New System.Drawing.Point(3, 163)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(234, 75)
        '
        'radYesAll
        '
        Me.radYesAll.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.radYesAll.Location = New System.Drawing.Point(32, 55)
        Me.radYesAll.Name = "radYesAll"
        Me.radYesAll.Size = New System.Drawing.Size(138, 20)
        Me.radYesAll.TabIndex = 4
        Me.radYesAll.Text = "Yes - all of them"
        '
        'radYesDL
        '
        Me.radYesDL.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.radYesDL.Location = New System.Drawing.Point(32, 34)
        Me.radYesDL.Name = "radYesDL"
        Me.radYesDL.Size = New System.Drawing.Size(152, 20)
        Me.radYesDL.TabIndex = 3
        Me.radYesDL.Text = "Yes - just downloaded ones"
        '
        'radNo
        '
        Me.radNo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.radNo.Location = New System.Drawing.Point(32, 12)
        Me.radNo.Name = "radNo"
        Me.radNo.Size = New System.Drawing.Size(100, 20)
        Me.radNo.TabIndex = 2
        Me.radNo.Text = "No"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(17, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Delete Readings?"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(87, 128)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(72, 20)
        Me.btnStart.TabIndex = 5
        Me.btnStart.Text = "START"
        '
        'btnDel
        '
        Me.btnDel.Location = New System.Drawing.Point(87, 241)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(72, 20)
        Me.btnDel.TabIndex = 6
        Me.btnDel.Text = "DELETE"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(17, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(212, 20)
        Me.Label2.Text = "ZALRIDOR _ Download Readings"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(14, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(210, 20)
        Me.Label3.Text = "Dump all, or just new ones?"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.Text = "Select Site :"
        '
        'labDone1
        '
        Me.labDone1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.labDone1.ForeColor = System.Drawing.Color.Green
        Me.labDone1.Location = New System.Drawing.Point(8, 100)
        Me.labDone1.Name = "labDone1"
        Me.labDone1.Size = New System.Drawing.Size(216, 20)
        Me.labDone1.Text = "Download complete!"
        Me.labDone1.Visible = False
        '
        'FormDump
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.cmbSite)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.radNew)
        Me.Controls.Add(Me.radAll)
        Me.Controls.Add(Me.labDone1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Menu = Me.mainMenu1
        Me.Name = "FormDump"
        Me.Text = "FormDump"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbSite As System.Windows.Forms.ComboBox
    Friend WithEvents radAll As System.Windows.Forms.RadioButton
    Friend WithEvents radNew As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radYesAll As System.Windows.Forms.RadioButton
    Friend WithEvents radYesDL As System.Windows.Forms.RadioButton
    Friend WithEvents radNo As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents labDone1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

End Class
