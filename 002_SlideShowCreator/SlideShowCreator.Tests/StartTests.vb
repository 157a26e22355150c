''' <summary>
''' Checks that the editor opens at 1440x900 with widescreen factor 1 and 288x180 previews.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensAt1440x900()
        Run(Sub()
                Dim Window = NewMainWindow()
                Assert.Equal("{Width=1440, Height=900}  Widescreen factor = 1", Window.Label4.Text)
                Assert.Equal(New Size(288, 180), Window.pnlPhotoStart.Size)
            End Sub)
    End Sub

End Class
