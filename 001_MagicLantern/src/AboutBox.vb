''' <summary>
''' Shown without waiting (Show, not ShowDialog), so OK closes it itself. Label4 holds the version
''' that the caller writes in.
''' </summary>
Public Class AboutBox

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
