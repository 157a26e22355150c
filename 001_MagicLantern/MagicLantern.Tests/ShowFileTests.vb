Imports Magic_Lantern

''' <summary>File menu: Load New Slideshow, Append Slideshow, Save Slideshow.</summary>
Public Class ShowFileTests

    <Fact>
    Public Sub SaveThenLoadKeepsEverySlideField()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                ' The first slide gets a non-default value in every field, so the round trip can
                ' show that each one survived.
                Dim First = AddPicture(Window, MakePicture(Folder, "a.jpg", 800, 600))
                First.ZfactorStart = 1.5 : First.ZfactorFinish = 0.75
                First.OriginStart = New Point(-35, 20) : First.OriginFinish = New Point(12, -8)
                First.Interval1 = 1500 : First.Interval2 = 6000 : First.Interval3 = 500
                First.PanFlag = True : First.PauseFlag = True : First.PointSize = 30
                First.Caption = "Two" & vbLf & "lines"                 ' as the caption box gives a line break
                ' This slide is disabled, and so is the terminal slide added next, so enable flags
                ' of both slide types are saved.
                Dim Second = AddPicture(Window, MakePicture(Folder, "b.jpg", 600, 800))
                Second.EnableFlag = False
                Click(Window, "AddTerminalSlide_Click")
                Slides(Window)(2).EnableFlag = False
                Dim Path = IO.Path.Combine(Folder, "show.mgl")
                ' TypeFileName fills the Save dialog with the path, and the "Save" answer closes
                ' it.
                Answer("Save", Sub(Box) TypeFileName(Box, Path))
                Click(Window, "menuitemSaveSlideShow_Click")
                ' After saving, the title shows the file path without the modified mark, and
                ' Modified is cleared.
                Assert.Equal(Path, Window.Text)
                Assert.False(Modified)

                ' A fresh window clears the shared state, so everything checked below has to come
                ' from the file.
                Window = NewMainWindow()
                ' LoadSlideShow is private and is called through CallPrivate with the path.
                CallPrivate(Window, "LoadSlideShow", Path)
                Dim Loaded = Slides(Window)
                Assert.Equal("a,b,[The End]", Names(Window))
                With Loaded(0)
                    Assert.Equal({1.5, 0.75, 1500, 6000, 500, 30}, {.ZfactorStart, .ZfactorFinish, .Interval1, .Interval2, .Interval3, .PointSize})
                    Assert.Equal({New Point(-35, 20), New Point(12, -8)}, {.OriginStart, .OriginFinish})
                    Assert.True(.PanFlag And .PauseFlag And .EnableFlag)
                    ' The single line feed that was saved is read back as a CR LF pair.
                    Assert.Equal("Two" & vbCrLf & "lines", .Caption)
                End With
                Assert.False(Loaded(1).EnableFlag Or Loaded(2).EnableFlag)
                Assert.Equal({Color.LightGray, Color.LightGray}, {Loaded(1).Panel1.BackColor, Loaded(2).Panel1.BackColor})
                ' The terminal slide is a BLANK slide captioned "The End" at point size 36.
                Assert.Equal({"BLANK", "The End", "36"}, {Loaded(2).Type, Loaded(2).Caption, CStr(Loaded(2).PointSize)})
                ' The show's screen size comes back as the primary screen's bounds.
                Assert.Equal(Screen.PrimaryScreen.Bounds.Size, ScreenSize)
            End Sub)
    End Sub

    <Fact>
    Public Sub AFileWithAnotherFirstLineIsCalledCorrupt()
        Run(Sub()
                Dim Path = IO.Path.Combine(NewFolder(), "other.mgl")
                ' The first line is not the MAGIC LANTERN header, so the loader rejects the file
                ' and adds no slides.
                File.WriteAllText(Path, "Some other file" & vbCrLf & "NEW SLIDE:          BLANK" & vbCrLf)
                Dim Window = NewMainWindow()
                Answer("OK")
                CallPrivate(Window, "LoadSlideShow", Path)
                Assert.Equal({"This file is either corrupt or not a Magic Lantern file."}, Seen)
                Assert.Empty(Window.pnlSlides.Controls)
                Dim Broken = IO.Path.Combine(NewFolder(), "broken.mgl")
                ' A valid header followed by an INTERVAL1 line with no value is rejected the same
                ' way.
                File.WriteAllLines(Broken, {"MAGIC LANTERN file", "NEW SLIDE:          BLANK", "INTERVAL1:"})
                ' The Open answer types the path, and the OK that follows answers the corrupt-file
                ' message.
                Answer("Open", Sub(Box) TypeFileName(Box, Broken))
                Answer("OK")
                Click(Window, "menuitemLoadNewSlideShow_Click")
                Assert.Equal("This file is either corrupt or not a Magic Lantern file.", Seen.Last)
                Assert.Equal("SlideShow.mgl *", Window.Text)        ' a show read in part is not that file
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadAsksBeforeDroppingAModifiedShowAndCancelKeepsIt()
        Run(Sub()
                Dim Window = NewMainWindow()
                AddPicture(Window, MakePicture(NewFolder(), "kept.jpg", 400, 300))
                ' Cancel on the overwrite prompt must leave the modified show as it was.
                Answer("Cancel")
                Click(Window, "menuitemLoadNewSlideShow_Click")
                Assert.Equal({"This slideshow has been modified. Click 'OK' if you wish to overwrite it."}, Seen)
                Assert.Equal("kept", Names(Window))
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadNewSlideshowReplacesTheSlidesAndAppendAddsAfterThem()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Path = IO.Path.Combine(Folder, "show.mgl")
                ' The file sets a screen size and a stretch of 1 before its single IMAGE slide,
                ' and its DURATION line is read into Interval2.
                File.WriteAllLines(Path, {"MAGIC LANTERN file", "SCREEN SIZE:        {Width=1024, Height=768}", "WIDESCREEN FACTOR:  1",
                                          "NEW SLIDE:          IMAGE", "FILENAME:           " & MakePicture(Folder, "c.jpg", 400, 300),
                                          "DURATION:           7000", "---"})
                Dim Window = NewMainWindow()
                AddPicture(Window, MakePicture(Folder, "old.jpg", 400, 300))
                ' Clearing Modified keeps the load from asking first, so the only queued answer
                ' goes to the Open dialog.
                Modified = False
                Answer("Open", Sub(Box) TypeFileName(Box, Path))
                Click(Window, "menuitemLoadNewSlideShow_Click")
                Assert.Equal("c", Names(Window))
                Assert.Equal(7000, Slides(Window)(0).Interval2)
                ' The screen size from the file replaces the current one.
                Assert.Equal(New Size(1024, 768), ScreenSize)
                Assert.Equal(Path, Window.Text)

                Answer("Open", Sub(Box) TypeFileName(Box, Path))
                ' Append reads the same file again and adds its slide after the existing one. The
                ' title then gets the " *" mark because the show no longer matches the file.
                Click(Window, "MenuitemAppendSlideshow_Click")
                Assert.Equal("c,c", Names(Window))
                Assert.EndsWith(" *", Window.Text)
            End Sub)
    End Sub

End Class
