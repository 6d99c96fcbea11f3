Imports System
Imports System.Reflection
Imports System.resources
Imports System.threading

''' <summary>
''' One shared reference per screen; each setup routine closes the others and shows a fresh instance
''' of its own.
''' </summary>
Partial Module MiscRoutines

#Region " == Module Variables == "
    Public frmSetup As FormSet1
    Public frmUser As FormUse1
#End Region

#Region " == Means of leaving a form without closing it =="

    ''' <summary>
    ''' In each of these routines the other form variables must already hold a form, since Close on
    ''' Nothing throws.
    ''' </summary>
    Public Sub setupWelcomeForm()
        frmSetup.Close()
        frmUser.Close()
        frmCal.Close()
        frmWelcome = Nothing
        frmWelcome = New Form1
        frmWelcome.Show()
    End Sub

    Public Sub myBeep()

        ' ***** Make a confirmation beep *******

        OpenNETCF.Media.SoundPlayer.SystemSounds.Asterisk.Play()


    End Sub
#End Region

#Region "== Mouse and other 'wait' control =="

    ''' <summary>
    ''' Nothing here restores the cursor; callers set it back to Default afterwards.
    ''' </summary>
    Public Sub setWaitCursor(ByVal frm As Form)

        ' *** Change the mouse cursor to coy the user don't press other buttons until...
        ' *** ...the end of whatever lengthy operation we've just started ***

        frm.Cursor = Cursors.WaitCursor

    End Sub
#End Region

#Region "== Utility fucntions =="

    Public Function appVersion() As String
        Dim VersionStr As String

        ' pick up the version number from the AssemblyInfo attributes at compile-time
        VersionStr = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major & "." & _
            Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor & "." & _
            Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build
        'return the version number string
        Return (VersionStr)

    End Function

    ''' <summary>
    ''' Must run before any resMgr.GetString call; lookups follow the current UI culture.
    ''' </summary>
    Public Sub loadStrings()
        ' *** Setup Resource Manager to use correct string table based on current culture (current UI lanauage) 

        resMgr = New Resources.ResourceManager("BeltaTec.strings", Reflection.Assembly.GetExecutingAssembly())

    End Sub

#End Region

End Module
