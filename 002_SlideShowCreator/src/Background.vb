''' <summary>
''' Form that maximizes itself to fill the screen when it loads.
''' </summary>
Public Class Background

    Private Sub Background_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
    End Sub
End Class
