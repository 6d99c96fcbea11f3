Imports System.Resources

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'The main entry point for the application.
    Public Shared Sub Main()
        ' The message loop runs until this form instance closes.
        Application.Run(My.Forms.Form1)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' *** Welcome form events Page_Load ***

        Dim VersionStr As String

        ' pick up the version number from the AssemblyInfo attributes at compile-time
        VersionStr = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major & "." & _
            Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor & "." & _
            Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build
        ' now concoct the version number string with appropriate context
        ' use it as the text for the corresponding label
        labVersion.Text = "Version " & VersionStr

        ' stop users from using the close button at top right of screen
        Me.ControlBox = False

        ' and stop them from minimising the window
        Me.MinimizeBox = False

        ' enable use of the menu system
        Me.MenuItem4.Enabled = True
        Me.MenuItem5.Enabled = True

        ' set the welcome screen to show now we're ready
        Me.Show()

        ' declare the welcome form as such
        frmWelcome = Me

        ' frmWelcome was set just above, so the mode routines can close this instance through it.
        connOpen()

        ' mark the radio buttons as enabled
        Me.radUser.Enabled = True
        Me.radSetup.Enabled = True

    End Sub
    Private Sub MenuActionExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click


        ' shutDown closes the port and the database, then Application.Exit closes every form and
        ' ends the program.
        shutDown()

    End Sub

    Private Sub MenuModeUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        setupUserForm()
    End Sub

    Private Sub MenuModeSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        setupSetupForm()
    End Sub

    Private Sub MenuModeCal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        setupCalForm()
    End Sub

    ''' <summary>
    ''' The designer checks neither radio button, so on first display Go only beeps and prompts
    ''' until one is picked.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' Set the main menu according to the user's mode, then display it

        If Me.radUser.Checked Then
            setupUserForm()
        ElseIf Me.radSetup.Checked Then
            setupSetupForm()
        Else
            ' one of the two radio buttons must be chosen then 

            myBeep()

            ' resMgr must already be set by loadStrings; GetString returns Nothing for an unknown
            ' key.
            MessageBox.Show(resMgr.GetString("Choosemode"))

        End If

    End Sub

End Class
