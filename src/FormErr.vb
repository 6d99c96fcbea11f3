''' <summary>
''' An error form that keeps its close button but drops minimize.
''' </summary>
Public Class FormErr

    Private Sub FormErr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ControlBox = True
        Me.MinimizeBox = False

    End Sub

End Class
