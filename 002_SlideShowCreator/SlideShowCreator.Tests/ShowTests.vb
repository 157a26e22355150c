Imports Slide_Show_Creator

''' <summary>The slide show: from the beginning, from this slide, Test, and the mouse and keys in it.</summary>
Public Class ShowTests

    <Fact>
    Public Sub TheShowFadesThroughTheEnabledSlidesAndAnyKeyEndsIt()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a", "b", "c")
                ' With b disabled, the show goes from a straight to c.
                Added(1).bEnabled = False
                Dim A = Frame(Window, "A"), B = Frame(Window, "B")
                ' The show runs on the frames' timers, and the click returns before a slide
                ' appears, so PumpUntil has to let them tick.
                Click(Window, "PlayButton1_Click")
                For Each Slide In Added
                    Slide.Duration = 2000
                Next
                Assert.Same(Added(0), CurrentSlide)
                Assert.True(PumpUntil(Function() A.Timer2.Enabled), "a shown")
                ' A 640x480 picture on the 1440x900 screen fills the height: 900 ÷ 480 = 1.875
                ' gives a width of 640 × 1.875 = 1200.
                Assert.Equal(New Size(1200, 900), A.PictureBox1.Size)
                ' Frames A and B take turns, so c, the second slide shown, is in B.
                Assert.True(PumpUntil(Function() CurrentSlide Is Added(2) And B.Timer2.Enabled), "c shown")
                Assert.True(PumpUntil(Function() Not B.Timer3.Enabled), "faded out")
                ' Any key, here x, ends the show and hides both frames and the background.
                CallPrivate(B, "FrameType_KeyPress", B, New KeyPressEventArgs("x"c))
                Assert.False(A.Visible Or B.Visible Or Global.Slide_Show_Creator.My.MyProject.Forms.Background.Visible)
                ' A second of pumping lets any pending timer fire before the check that c stays
                ' current and selected.
                PumpUntil(Function() False, 1000)
                Assert.Same(Added(2), CurrentSlide)
                Assert.True(Added(2).bSelected)
            End Sub)
    End Sub

    <Fact>
    Public Sub AKeyInTheMiddleOfTheShowLeavesTheCurrentSlideSelected()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a", "b", "c")
                Window.SetCurrentSlide(Added(1))
                Click(Window, "PlayButton2_Click")
                Dim A = Frame(Window, "A")
                Assert.True(PumpUntil(Function() A.Timer2.Enabled))
                ' A space pressed while b is showing ends the show, and four seconds of pumping
                ' show that no later slide takes over and B never appears.
                CallPrivate(A, "FrameType_KeyPress", A, New KeyPressEventArgs(" "c))
                PumpUntil(Function() False, 4000)
                Assert.Same(Added(1), CurrentSlide)
                Assert.True(Added(1).bSelected)
                Assert.False(Frame(Window, "B").Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub TestShowsTheCurrentSlideAloneAndComesBackAndEveryShowFillsTheScreen()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a", "b")
                Window.SetCurrentSlide(Added(0))
                Added(0).Duration = 2000
                Click(Window, "Test_Click")
                Dim A = Frame(Window, "A")
                ' Test shows the current slide alone in frame A with testing set, and testing is
                ' cleared once A hides.
                Assert.True(A.Visible And testing)
                Assert.True(PumpUntil(Function() Not A.Visible))
                Assert.False(testing)
                Assert.Same(Added(0), CurrentSlide)
                PumpUntil(Function() False, 500)                    ' back in the editor for a moment, as a user is
                Click(Window, "Test_Click")
                Dim Whole = Screen.PrimaryScreen.Bounds
                ' The second run is checked for both frames and the background covering the whole
                ' primary screen.
                Assert.True(PumpUntil(Function() A.Bounds = Whole And Frame(Window, "B").Bounds = Whole And Global.Slide_Show_Creator.My.MyProject.Forms.Background.Bounds = Whole), A.Bounds.ToString)
                Assert.True(PumpUntil(Function() Not A.Visible))
            End Sub)
    End Sub

    <Fact>
    Public Sub ClicksOnThePictureStepBackAndForward()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a", "b", "c")
                For Each Slide In Added
                    ' Minute-long durations keep the show from moving on by itself, so each change
                    ' of slide comes from a click.
                    Slide.Duration = 60000
                Next
                Window.SetCurrentSlide(Added(1))
                Click(Window, "PlayButton2_Click")
                Dim A = Frame(Window, "A"), B = Frame(Window, "B")
                Assert.True(PumpUntil(Function() A.Timer2.Enabled))
                A.BringToFront()                                    ' the click lands on the slide being shown
                Dim At = Centre(A.PictureBox1)
                ' xdotool's button 3, the right, steps forward to c, and button 1, the left, steps
                ' back.
                Drive($"mousemove {At.X} {At.Y} mousedown 3 sleep 0.2 mouseup 3")
                Assert.True(PumpUntil(Function() CurrentSlide Is Added(2)), "forward")
                Assert.True(PumpUntil(Function() B.Timer2.Enabled))
                B.BringToFront()
                Drive($"mousemove {At.X} {At.Y} mousedown 1 sleep 0.2 mouseup 1")
                Assert.True(PumpUntil(Function() CurrentSlide Is Added(1)), "back")
                ' The show is still running here and has to be ended.
                Window.TerminateSlideShow()
            End Sub)
    End Sub

    <Fact>
    Public Sub HoldingTheMiddleButtonHoldsTheSlide()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a")
                Window.SetCurrentSlide(Added(0))
                Added(0).Duration = 2000
                Dim A = Frame(Window, "A")
                ' Drive pumps for 300 ms and then starts xdotool without waiting, so the middle
                ' button stays held for four seconds while Test starts the two-second slide.
                Drive("mousedown 2 sleep 4 mouseup 2")
                Dim Clock = Stopwatch.StartNew
                Click(Window, "Test_Click")
                Assert.True(PumpUntil(Function() A.Timer3.Enabled))
                ' A's Timer3 starts only after the hold, more than 3.8 seconds on, though the
                ' slide lasts two.
                Assert.True(Clock.ElapsedMilliseconds > 3800, Clock.ElapsedMilliseconds.ToString)
                Assert.True(PumpUntil(Function() Not A.Visible))
            End Sub)
    End Sub

End Class
