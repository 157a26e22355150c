Imports Magic_Lantern

Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensOnTheWholeScreen()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' At start the custom size is the whole primary screen, so the label gives that
                ' size, two spaces, then compression factor 1.
                Assert.Equal(Screen.PrimaryScreen.Bounds.Size.ToString & "  Compression factor = 1", Window.Label4.Text)
                Assert.True(Window.CustomSizeToolStripMenuItem.Checked)
                Assert.False(Window.Button2.Enabled)
            End Sub)
    End Sub

End Class
