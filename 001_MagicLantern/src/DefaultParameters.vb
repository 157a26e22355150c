''' <summary>
''' Edits the defaults that new slides and Reset take from My.Settings. OK stores them; Cancel
''' (its button carries the DialogResult) leaves them as they were.
''' </summary>
Public Class DefaultParameters

    Private Sub DefaultParameters_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Refilled at every showing, so values left by a cancelled edit are not shown again.
        If Not Visible Then Exit Sub
        NumericUpDown1.Value = My.Settings.Interval1
        NumericUpDown2.Value = My.Settings.Interval2
        NumericUpDown3.Value = My.Settings.Interval3
        NumericUpDown4.Value = My.Settings.FadeTime
        NumericUpDown5.Value = My.Settings.PanSpeed
        NumericUpDown6.Value = My.Settings.ZoomSpeed
        ComboBox1.Text = My.Settings.Aspect
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Settings.Interval1 = NumericUpDown1.Value
        My.Settings.Interval2 = NumericUpDown2.Value
        My.Settings.Interval3 = NumericUpDown3.Value
        My.Settings.FadeTime = NumericUpDown4.Value
        My.Settings.PanSpeed = NumericUpDown5.Value
        My.Settings.ZoomSpeed = NumericUpDown6.Value
        My.Settings.Aspect = ComboBox1.Text
        ' Saved here, because the program ends with End, which skips the save at shutdown.
        My.Settings.Save()
    End Sub

End Class
