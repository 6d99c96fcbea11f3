' Stand-in for the OpenNETCF registry and sound classes (a Windows CE library that no host here has):
' they hand on to Microsoft.Win32.Registry, which Mono keeps in files. The handheld's speaker is a device:
' its beep is Console.Beep (the terminal's bell), since Mono's System.Media player never ends where there is no sound card.
Namespace OpenNETCF.Win32
    Public Class Registry
        Public Shared ReadOnly LocalMachine As New RegistryKey(Global.Microsoft.Win32.Registry.LocalMachine)
    End Class

    Public Class RegistryKey
        Private ReadOnly key As Global.Microsoft.Win32.RegistryKey

        Friend Sub New(ByVal key As Global.Microsoft.Win32.RegistryKey)
            Me.key = key
        End Sub

        Public Function CreateSubKey(ByVal subkey As String) As RegistryKey
            Return New RegistryKey(key.CreateSubKey(subkey))
        End Function

        Public ReadOnly Property ValueCount As Integer
            Get
                Return key.ValueCount
            End Get
        End Property

        Public Function GetValue(ByVal name As String) As Object
            Return key.GetValue(name)
        End Function

        Public Sub SetValue(ByVal name As String, ByVal value As Object)
            key.SetValue(name, value)
        End Sub

        Public Sub Close()
            key.Close()
        End Sub
    End Class
End Namespace

Namespace OpenNETCF.Media.SoundPlayer
    Public Class SystemSounds
        Public Shared ReadOnly Asterisk As New SystemSound
    End Class

    Public Class SystemSound
        Public Sub Play()
            Console.Beep()
        End Sub
    End Class
End Namespace
