Imports Magic_Lantern

''' <summary>Test, the slide show itself, movie slides and captions.</summary>
Public Class ShowTests

    <Fact>
    Public Sub TestPlaysTheSelectedSlideAloneThenReturnsToTheEditor()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                ' QuickSlide shortens the fade and the intervals so that a slide plays through in
                ' a moment.
                Dim First = QuickSlide(Window, MakePicture(Folder, "a.jpg", 640, 480))
                QuickSlide(Window, MakePicture(Folder, "b.jpg", 640, 480))
                Window.SetSelectedSlide(First)
                ' Test shows only the selected slide, in frame A, and sets testing while it plays.
                Click(Window, "Test_Click")
                Dim A = Frame(Window, "A")
                Assert.True(A.Visible And testing)
                ' The frame hides itself when the slide ends, and the test pumps messages until
                ' then.
                Assert.True(PumpUntil(Function() Not A.Visible))
                Assert.False(testing)
                ' Once the test play is over, the current and selected slides are again the one
                ' tested, and the background form is hidden.
                Assert.Same(First, CurrentSlide)
                Assert.Same(First, SelectedSlide)
                Assert.False(Global.Magic_Lantern.My.MyProject.Forms.Background.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheShowCrossFadesThroughEnabledSlidesPausesOnceAndEndsOnEscape()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                ' The second slide is disabled so the show must skip it, and the third carries the
                ' pause flag.
                Dim Slide1 = QuickSlide(Window, MakePicture(Folder, "a.jpg", 640, 480))
                QuickSlide(Window, MakePicture(Folder, "b.jpg", 640, 480)).EnableFlag = False
                Dim Slide3 = QuickSlide(Window, MakePicture(Folder, "c.jpg", 640, 480))
                Slide3.PauseFlag = True
                Dim A = Frame(Window, "A"), B = Frame(Window, "B")
                ' Play from the start makes the first slide current at once.
                Click(Window, "PlayButton1_Click")
                Assert.Same(Slide1, CurrentSlide)
                Assert.True(PumpUntil(Function() A.Opacity > 0.9))
                ' A 640×480 picture fitted to the frame is shown at twice its size, 1280×960.
                Assert.Equal(New Size(1280, 960), A.PictureBox1.Size)
                ' Frames take turns, so c, the second enabled slide shown, plays in frame B. The
                ' message strings name the step that timed out.
                Assert.True(PumpUntil(Function() CurrentSlide Is Slide3 AndAlso B.Timer1.Enabled), "c")
                Assert.True(PumpUntil(Function() Paused), "paused")
                ' Label2 on frame B is expected to appear once the show has paused.
                Assert.True(PumpUntil(Function() B.Label2.Visible), "label")
                ' Space resumes the paused show. The key handler is private and is reached through
                ' CallPrivate.
                CallPrivate(B, "FrameType_KeyDown", B, New KeyEventArgs(Keys.Space))
                ' After c, the last slide, B's timer stops and the pause is cleared.
                Assert.True(PumpUntil(Function() Not B.Timer1.Enabled), "end")
                Assert.False(Paused)
                ' Escape closes both frames and leaves the last slide shown, c, selected.
                CallPrivate(B, "FrameType_KeyDown", B, New KeyEventArgs(Keys.Escape))
                Assert.False(A.Visible Or B.Visible)
                Assert.Same(Slide3, SelectedSlide)
            End Sub)
    End Sub

    <Fact>
    Public Sub ArrowKeysStepBackAndForwardAndTabTogglesCaptions()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                Dim Slide1 = QuickSlide(Window, MakePicture(Folder, "a.jpg", 640, 480))
                Dim Slide2 = QuickSlide(Window, MakePicture(Folder, "b.jpg", 640, 480))
                ' A minute-long hold keeps the slides still while the keys drive the show, and a
                ' 1-second fade leaves time for a key to land mid-fade.
                Slide1.Interval2 = 60000 : Slide2.Interval2 = 60000
                Global.Magic_Lantern.My.MySettings.Default.FadeTime = 1
                Window.SetSelectedSlide(Slide2)
                ' PlayButton2 starts the show from the selected slide, b, in frame A.
                Click(Window, "PlayButton2_Click")
                Dim A = Frame(Window, "A")
                Assert.True(PumpUntil(Function() A.Opacity > 0.9))
                ' Left steps back to a.
                CallPrivate(A, "FrameType_KeyDown", A, New KeyEventArgs(Keys.Left))
                Assert.True(PumpUntil(Function() CurrentSlide Is Slide1))
                CallPrivate(A, "FrameType_KeyDown", A, New KeyEventArgs(Keys.Right))    ' reaches the slide fading out
                Dim B = Frame(Window, "B")
                ' After the Right press during the fade, a stays current and ends up fully shown
                ' in frame B.
                Assert.True(PumpUntil(Function() B.Opacity > 0.9))
                Assert.Same(Slide1, CurrentSlide)
                ' A second Right, after the fade, moves on to b.
                CallPrivate(B, "FrameType_KeyDown", B, New KeyEventArgs(Keys.Right))
                Assert.True(PumpUntil(Function() CurrentSlide Is Slide2))
                Assert.False(B.Label1.Visible)
                ' Tab switches captions on, and ShowCaption, CheckBox3 and B's caption label all
                ' follow.
                CallPrivate(B, "FrameType_KeyDown", B, New KeyEventArgs(Keys.Tab))
                Assert.True(ShowCaption And Window.CheckBox3.Checked And B.Label1.Visible)
                ' Unticking CheckBox3 in the editor clears ShowCaption in turn.
                Window.CheckBox3.Checked = False
                Assert.False(ShowCaption)
                ' Escape ends the show so the frames are closed before the test returns.
                CallPrivate(B, "FrameType_KeyDown", B, New KeyEventArgs(Keys.Escape))
            End Sub)
    End Sub

    <Fact>
    Public Sub KeysAndClicksReachTheFrameShowingTheSlideAndEveryShowFillsTheScreen()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                ' All three slides hold for a minute, so only the keys and the click move the show
                ' on.
                Dim Added = {"a", "b", "c"}.Select(Function(Name) QuickSlide(Window, MakePicture(Folder, Name & ".jpg", 640, 480))).ToList
                Added.ForEach(Sub(Slide) Slide.Interval2 = 60000)
                Dim A = Frame(Window, "A"), B = Frame(Window, "B")
                Click(Window, "PlayButton1_Click")
                Assert.True(PumpUntil(Function() A.Opacity > 0.9))
                ' Drive sends a real key press, which must reach whichever frame is showing. Slide
                ' 2 plays in B, and slide 3 back in A.
                Drive("key Right")
                Assert.True(PumpUntil(Function() CurrentSlide Is Added(1) And B.Opacity > 0.9), "Right on the first slide")
                Drive("key Right")
                Assert.True(PumpUntil(Function() CurrentSlide Is Added(2) And A.Opacity > 0.9), "Right on the second slide")
                Dim At = Centre(A)
                ' A left click on the showing frame steps back, from the third slide to the
                ' second.
                Drive($"mousemove {At.X} {At.Y} click 1")
                Assert.True(PumpUntil(Function() CurrentSlide Is Added(1)), "a left click on the third slide")
                Drive("key Escape")
                Assert.True(PumpUntil(Function() Not B.Visible))
                ' Playing a second time checks that both frames and the background each cover the
                ' whole primary screen.
                Click(Window, "PlayButton1_Click")
                Dim Whole = Screen.PrimaryScreen.Bounds
                Assert.True(PumpUntil(Function() A.Bounds = Whole And B.Bounds = Whole And Global.Magic_Lantern.My.MyProject.Forms.Background.Bounds = Whole), A.Bounds.ToString)
                ' KeyPressed on the window ends this show with Escape.
                Window.KeyPressed(Keys.Escape)
            End Sub)
    End Sub

    <Fact>
    Public Sub AMovieSlideIsOpenedInTheFrameSizedPlayedPausedAndClosed()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                Global.Magic_Lantern.My.MySettings.Default.FadeTime = 0.1
                Dim Movie = Window.AddSlide("MOVIE", False)
                ' 100 frames at 40 000 µs each make a 4-second movie of 320×240.
                Movie.Filename = MakeMovie(Folder, "m.avi", 100, 40000, 320, 240)
                ' Zero first and third intervals leave only the movie's own length to play.
                Movie.Interval1 = 0 : Movie.Interval3 = 0
                Window.SetSelectedSlide(Movie)
                Click(Window, "PlayButton2_Click")
                Dim A = Frame(Window, "A")
                ' After Play the media is open with no error, at its natural size.
                Assert.Equal(0, mediaErrorCode)
                Assert.Equal("open", mediaGetStatus())
                Assert.Equal(New Size(320, 240), A.PictureBox1.Size)
                ' The picture is centred: (1280 − 320)/2 = 480 and (1024 − 240)/2 = 392 on a
                ' 1280×1024 frame.
                Assert.Equal(New Point(480, 392), A.PictureBox1.Location)
                Assert.Equal(New Rectangle(0, 0, 320, 240), mediaGetDimentions())
                ' Playback starts asynchronously, so the test waits for the "play" status.
                Assert.True(PumpUntil(Function() mediaGetStatus() = "play"))
                ' Space pauses the movie, and Escape then closes it, leaving an empty status.
                CallPrivate(A, "FrameType_KeyDown", A, New KeyEventArgs(Keys.Space))
                Assert.Equal("pause", mediaGetStatus())
                CallPrivate(A, "FrameType_KeyDown", A, New KeyEventArgs(Keys.Escape))
                Assert.Equal("", mediaGetStatus())
                ' The movie's length, 100 × 40 ms, is stored as Interval2 = 4000.
                Assert.Equal(4000, Movie.Interval2)
            End Sub)
    End Sub

    <Fact>
    Public Sub AMovieThatCannotBeReadLeavesTheErrorAndTheShowGoesOn()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                Dim Movie = Window.AddSlide("MOVIE", False)
                Dim Path = IO.Path.Combine(Folder, "broken.mpg")
                File.WriteAllText(Path, "not a movie")
                Movie.Filename = Path
                ' Text that is not a movie gives no length, so Interval2 stays 0.
                Assert.Equal(0, Movie.Interval2)
                CurrentSlide = Movie
                ' Start is called on frame A directly with this slide current, without going
                ' through the editor.
                Frame(Window, "A").Start(1)
                ' The failed open leaves a nonzero error code and no status, but the frame's timer
                ' still runs so the show can carry on.
                Assert.NotEqual(0L, mediaErrorCode)
                Assert.Equal("", mediaGetStatus())
                Assert.True(Frame(Window, "A").Timer1.Enabled)
                ' Finish closes the frame so that nothing stays open after the test.
                Frame(Window, "A").Finish()
            End Sub)
    End Sub

End Class
