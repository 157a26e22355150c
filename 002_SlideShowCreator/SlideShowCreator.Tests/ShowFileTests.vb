Imports Slide_Show_Creator

''' <summary>File menu: Load Slideshow, Save Slideshow, Exit.</summary>
Public Class ShowFileTests

    <Fact>
    Public Sub SaveThenLoadKeepsEverySlideFieldAndSkipsAMissingPicture()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' The picture named gone is deleted once the show is saved, so loading must skip
                ' it.
                Dim Added = AddPictures(Window, "a", "b", "gone")
                With Added(0)
                    .ZfactorStart = 1.25 : .ZfactorFinish = 0.5
                    .OriginStart = New Point(-40, 12) : .OriginFinish = New Point(30, -6)
                    .Duration = 4500 : .PanFlag = True
                End With
                Added(1).bEnabled = False
                ' The screen size is saved with the show and comes back in the label after
                ' loading.
                Window.X768WideToolStripMenuItem.PerformClick()
                Dim Path = IO.Path.Combine(NewFolder(), "show.txt")
                Answer("Save", Sub(Box) TypeFileName(Box, Path))
                Click(Window, "menuitemSaveSlideShow_Click")
                File.Delete(Added(2).FileName)

                ' A fresh window shows that the values come from the file, not from slides left in
                ' memory.
                Window = NewMainWindow()
                Answer("Open", Sub(Box) TypeFileName(Box, Path))
                Click(Window, "menuitemLoadSlideShow_Click")
                Assert.Equal("a,b", Names(Window))
                Dim Loaded = Slides(Window)
                With Loaded(0)
                    Assert.Equal({1.25, 0.5}, {.ZfactorStart, .ZfactorFinish})
                    Assert.Equal({New Point(-40, 12), New Point(30, -6)}, {.OriginStart, .OriginFinish})
                    Assert.Equal(4500, .Duration)
                    Assert.True(.PanFlag And .bEnabled)
                End With
                Assert.False(Loaded(1).bEnabled)
                ' A disabled slide is loaded greyed, as a clicked-off slide is in the editor.
                Assert.Equal(Color.LightGray, Loaded(1).Panel1.BackColor)
                Assert.Equal("{Width=1024, Height=768}  Widescreen factor = .75", Window.Label4.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub AWrongFirstLineIsNotASlideShowFile()
        Run(Sub()
                Dim Path = IO.Path.Combine(NewFolder(), "notes.txt")
                File.WriteAllText(Path, "Shopping list" & vbCrLf & "eggs" & vbCrLf)
                Dim Window = NewMainWindow()
                Answer("OK")
                ' The load routine is given the path directly, so no open dialog is needed and
                ' only the warning box is answered.
                CallPrivate(Window, "LoadSlideShow", Path)
                Assert.Equal({"This is probably not a Slide Show file."}, Seen)
                Assert.Empty(Window.pnlSlides.Controls)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Run(Sub()
                Dim Window = NewMainWindow()
                Click(Window, "menuitemExit_Click")
                Assert.False(Window.Visible)
            End Sub)
    End Sub

End Class
