Imports Magic_Lantern

''' <summary>The Slides menu.</summary>
Public Class SlideMenuTests

    <Fact>
    Public Sub AddIndividualSlidesMakesPictureAndMovieSlidesAndUpdatesTheTotalTime()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Picture = MakePicture(Folder, "p.jpg", 800, 600)
                Dim Window = NewMainWindow()
                ' The Open dialog is answered with the picture's path, which gives one IMAGE
                ' slide.
                Answer("Open", Sub(Box) TypeFileName(Box, Picture))
                Click(Window, "menuitemAddIndividual_Click")
                Assert.Equal("IMAGE", Slides(Window)(0).Type)
                ' The total is given in whole minutes, and one picture with default intervals
                ' stays under a minute.
                Assert.Equal("Total time = 0 minutes", Window.Label5.Text)
                ' A movie slide's Interval2 is the movie's length: 1500 frames × 40 ms = 60 000
                ' ms.
                Window.AddSlide("MOVIE", False).Filename = MakeMovie(Folder, "m.avi", 1500, 40000, 320, 240)
                Assert.Equal(60000, Slides(Window)(1).Interval2)
                Assert.Equal("MOVIE", Slides(Window)(1).Type)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddFolderPutsACaptionSlideBeforeItsPicturesSortedByName()
        Run(Sub()
                ' The folder is created under the home directory and is removed at the end.
                Dim Folder = NewFolder(InHome:=True)
                For Each Name In {"c.jpg", "a.jpg", "b.JPG"}
                    MakePicture(Folder, Name, 300, 200)
                Next
                ' notes.txt is neither a picture nor a movie and must be left out.
                File.WriteAllText(IO.Path.Combine(Folder, "notes.txt"), "not a slide")
                MakeMovie(Folder, "b2.avi", 25, 40000, 32, 24)
                Dim Window = NewMainWindow()
                ' AnswerFolder answers the folder browser with this folder.
                AnswerFolder(Folder)
                Click(Window, "menuitemAddFolder_Click")
                ' A caption slide named after the folder comes first. Then come the slides in name
                ' order, whatever the case of the extension: a, b (b.JPG), b2 (the movie), c.
                Assert.Equal("[" & IO.Path.GetFileName(Folder) & "],a,b,b2,c", Names(Window))
                Assert.Equal("MOVIE", Slides(Window)(3).Type)
                Directory.Delete(Folder, True)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddBlankSlideInsertsTheCaptionAfterTheSelectedSlideAndCancelAddsNothing()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                Dim First = AddPicture(Window, MakePicture(Folder, "a.jpg", 300, 200))
                AddPicture(Window, MakePicture(Folder, "b.jpg", 300, 200))
                Window.SetSelectedSlide(First)
                ' The caption holds a CR LF line break, with point size 40.
                Answer("OK", Sub(Box)
                                 CType(Box, CaptionDialog).TextBox1.Text = "Part" & vbCrLf & "one"
                                 CType(Box, CaptionDialog).NumericUpDown1.Value = 40
                             End Sub)
                Click(Window, "AddBlankSlide_Click")
                ' With a selected, the blank slide goes in right after it, before b.
                Assert.Equal("a,[Part" & vbCrLf & "one],b", Names(Window))
                Assert.Equal(40, Slides(Window)(1).PointSize)
                ' Cancel on the caption dialog must add nothing, leaving the three slides.
                Answer("Cancel")
                Click(Window, "AddBlankSlide_Click")
                Assert.Equal(3, Window.pnlSlides.Controls.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddTerminalSlideAddsTheEndLast()
        Run(Sub()
                Dim Window = NewMainWindow()
                Window.SetSelectedSlide(AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 300, 200)))
                ' The End caption slide is appended after the existing slide.
                Click(Window, "AddTerminalSlide_Click")
                Assert.Equal("a,[The End]", Names(Window))
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveDisabledSlidesThenRemoveAll()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                For Each Name In {"a", "b", "c", "d"}
                    ' b and c are disabled, while a and d stay enabled.
                    AddPicture(Window, MakePicture(Folder, Name & ".jpg", 300, 200)).EnableFlag = Name <> "b" And Name <> "c"
                Next
                ' UpdateTotalTime is private, and calling it refreshes Label5 for the four slides
                ' just added.
                CallPrivate(Window, "UpdateTotalTime")
                Assert.Equal("Total time = 1 minutes", Window.Label5.Text)
                ' Here Remove Selected removes the disabled slides and keeps a and d.
                Click(Window, "menuitemRemoveSelected_Click")
                Assert.Equal("a,d", Names(Window))
                ' Indices are renumbered from 1 without gaps.
                Assert.Equal({1, 2}, Slides(Window).Select(Function(S) S.Index))
                ' With two slides left, the total drops below a minute.
                Assert.Equal("Total time = 0 minutes", Window.Label5.Text)
                Click(Window, "menuitemRemoveAll_Click")
                Assert.Empty(Window.pnlSlides.Controls)
                ' Removing everything also clears the modified flag.
                Assert.False(Modified)
            End Sub)
    End Sub

    <Fact>
    Public Sub EnableAllSlides()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 300, 200))
                Slide.EnableFlag = False
                ' Enable All sets every flag and turns the grey panel of a disabled slide back to
                ' white.
                Click(Window, "menuitemEnableAll_Click")
                Assert.True(Slide.EnableFlag)
                Assert.Equal(Color.White, Slide.Panel1.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub SortByNumberSortsUpToTheNextBlankSlideAndWantsASelection()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                Answer("OK")
                ' Without a selection, Sort by number only shows a message asking for the slide to
                ' start from.
                Click(Window, "SortByNumberToolStripMenuItem_Click")
                Assert.StartsWith("Please select the slide from which", Seen.Single)
                ' The bracketed numbers sort as numbers, 7, 9, 12, where a text sort would put 12
                ' first.
                For Each Name In {"(12) Sea", "(7) Beach", "(9) Hill"}
                    AddPicture(Window, MakePicture(Folder, Name & ".jpg", 300, 200))
                Next
                ' The blank slide bounds the sort, so (1) Town after it keeps its place.
                Window.AddSlide("BLANK", False).Filename = "Part two"
                AddPicture(Window, MakePicture(Folder, "(1) Town.jpg", 300, 200))
                Window.SetSelectedSlide(Slides(Window)(0))
                Click(Window, "SortByNumberToolStripMenuItem_Click")
                Assert.Equal("(7) Beach,(9) Hill,(12) Sea,[Part two],(1) Town", Names(Window))
                ' A sorted slide's caption is its name without the bracketed number.
                Assert.Equal("Beach", Slides(Window)(0).Caption)
            End Sub)
    End Sub

    <Fact>
    Public Sub SetAllPauseFlagsOnAndOff()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 300, 200))
                ' On sets every pause flag, and the editor's CheckBox2 is ticked with them.
                Click(Window, "OnToolStripMenuItem_Click")
                Assert.True(Slide.PauseFlag And Window.CheckBox2.Checked)
                Click(Window, "OffToolStripMenuItem_Click")
                Assert.False(Slide.PauseFlag Or Window.CheckBox2.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub ResetAllSlidesAfterConfirmation()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 640, 480))
                Slide.ZfactorStart = 3 : Slide.Interval1 = 9000
                ' Cancel on the confirmation leaves the slide's zoom at 3.
                Answer("Cancel")
                Click(Window, "ResetAllSlidesToolStripMenuItem_Click")
                Assert.Equal(3.0, Slide.ZfactorStart)
                Answer("OK")
                Click(Window, "ResetAllSlidesToolStripMenuItem_Click")
                ' OK resets the zoom to the width ratio, e.g. 1280/640 = 2, and Interval1 to the
                ' default of 2 seconds, which is 2000 ms.
                Assert.Equal(ScreenSize.Width / 640, Slide.ZfactorStart)
                Assert.Equal(2000, Slide.Interval1)
            End Sub)
    End Sub

End Class
