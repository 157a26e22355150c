Imports Slide_Show_Creator

''' <summary>The Slides and Screen size menus, the slide panel and the framing of a slide.</summary>
Public Class EditorTests

    <Fact>
    Public Sub RemoveDisabledEnableAllAndAClickOnTheNameTogglesTheSlide()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a", "b", "c", "d")
                Window.SetCurrentSlide(Added(0))
                ' A click on the name label goes through the slide's own Control_Click, which
                ' disables b and greys its panel, while c is disabled directly.
                CallPrivate(Added(1), "Control_Click", Added(1).lblFilename, EventArgs.Empty)
                Assert.False(Added(1).bEnabled)
                Assert.Equal(Color.LightGray, Added(1).Panel1.BackColor)
                Added(2).bEnabled = False
                ' Remove selected drops the disabled slides b and c, and the current slide a keeps
                ' its start preview.
                Click(Window, "menuitemRemoveSelected_Click")
                Assert.Equal("a,d", Names(Window))
                Assert.NotNull(Window.picPhotoStart.Image)
                AddPictures(Window, "e", "f")
                ' Slides sit 128 pixels apart from 8, by index: after a,d,e,f are repositioned,
                ' the fourth is at 8 + 3 × 128 = 392.
                Assert.Equal({8, 136, 264, 392}, Slides(Window).Select(Function(S) S.Left))
                Added(3).bEnabled = False
                Click(Window, "menuitemEnableAll_Click")
                Assert.True(Added(3).bEnabled)
                Click(Window, "menuitemRemoveAll_Click")
                Assert.Empty(Window.pnlSlides.Controls)
                ' Answer is queued before the click because the message box is modal and the click
                ' returns only after the ticker presses OK.
                Answer("OK")
                Click(Window, "PlayButton2_Click")
                Assert.Equal({"Please select a slide from which to start."}, Seen)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddFolderTakesItsJpegsAndAddIndividualTheChosenFile()
        Run(Sub()
                ' The folder goes under the home folder, where the folder dialog's tree reaches;
                ' the text file beside the JPEG must not become a slide.
                Dim Folder = NewFolder(InHome:=True)
                MakePicture(Folder, "x.jpg", 300, 200)
                File.WriteAllText(IO.Path.Combine(Folder, "notes.txt"), "not a slide")
                Dim Window = NewMainWindow()
                AnswerFolder(Folder)
                Click(Window, "menuitemAddFolder_Click")
                Assert.Equal("x", Names(Window))
                Dim Other = MakePicture(Folder, "y.jpg", 300, 200)
                Answer("Open", Sub(Box) TypeFileName(Box, Other))
                Click(Window, "menuitemAddIndividual_Click")
                Assert.Equal("x,y", Names(Window))
                Assert.Equal(136, Slides(Window)(1).Left)
                Directory.Delete(Folder, True)
            End Sub)
    End Sub

    <Fact>
    Public Sub DroppedJpegsFoldersAndShowsAreAdded()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Inner = Directory.CreateDirectory(IO.Path.Combine(Folder, "inner")).FullName
                MakePicture(Inner, "f.jpg", 300, 200)
                Dim Show = IO.Path.Combine(Folder, "show.txt")
                ' A show file in the saved layout: a header line, the screen size and a number,
                ' then a slide record closed by a ---- line.
                File.WriteAllLines(Show, {"MAGIC LANTERN file", "{Width=1440, Height=900}", "1", "----",
                                          MakePicture(Folder, "s.jpg", 300, 200), "1", "1", "1", "{X=0,Y=0}", "{X=0,Y=0}", "3000", "False", "True", "----"})
                Dim Window = NewMainWindow()
                ' The drop mixes plain JPEGs, one with an upper-case extension, a folder holding a
                ' JPEG, and a show file, and the slides follow the drop order.
                Dim Drop As New DataObject(DataFormats.FileDrop, New String() {MakePicture(Folder, "j.jpg", 300, 200), MakePicture(Folder, "K.JPG", 300, 200), Inner, Show})
                CallPrivate(Window, "pnlSlides_DragDrop", Window.pnlSlides, New DragEventArgs(Drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                Assert.Equal("j,K,f,s", Names(Window))
            End Sub)
    End Sub

    <Fact>
    Public Sub ScreenSizeEntriesResizeThePreviewsAndTickOnlyThemselves()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' Each pair of entries shares a height and the second is wider; the default
                ' 1440x900 gives 288x180, a fifth of the screen.
                Dim Expected = {New Size(288, 180), New Size(320, 180), New Size(256, 160), New Size(284, 160), New Size(205, 154), New Size(273, 154)}
                Dim Entries = Window.ScreenSizeToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).ToList
                For i = 0 To 5
                    Entries(i).PerformClick()
                    Assert.Equal(Expected(i), Window.pnlPhotoStart.Size)
                    Assert.Equal(Expected(i), Window.pnlPhotoFinish.Size)
                    Assert.Equal({Entries(i)}, Entries.Where(Function(Item) Item.Checked))
                Next
                ' The last entry leaves 1024x768 with factor .75, matching previews of 1024 ÷ 5 ÷
                ' .75 ≈ 273 by 768 ÷ 5 ≈ 154.
                Assert.Equal("{Width=1024, Height=768}  Widescreen factor = .75", Window.Label4.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectingASlideShowsItCentredAndRestoreFitsOrFills()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Folder = NewFolder()
                ' On 1440x900 a 2000x500 picture fits the width: 1440 ÷ 2000 = 0.72 makes it 360
                ' high, centred at (900 − 360) ÷ 2 = 270.
                Dim Wide = CType(Window.AddSlide(MakePicture(Folder, "wide.jpg", 2000, 500)), Slide)
                Assert.Equal(0.72, Wide.ZfactorStart)
                Assert.Equal({New Point(0, 270), New Point(0, 270)}, {Wide.OriginStart, Wide.OriginFinish})
                Window.SetCurrentSlide(Wide)
                ' The preview is the screen at a fifth, so 1440x360 shows as 288x72 at y = 270 ÷ 5
                ' = 54.
                Assert.Equal(New Point(0, 54), Window.picPhotoStart.Location)
                Assert.Equal(New Size(288, 72), Window.picPhotoStart.Size)
                Click(Window, "RestoreMaxButton1_Click")
                ' Fill scales to the height instead: 900 ÷ 500 = 1.8 makes the picture 3600 wide,
                ' centred at (1440 − 3600) ÷ 2 = −1080, and turns panning on.
                Assert.Equal(1.8, Wide.ZfactorStart)
                Assert.Equal(New Point(-1080, 0), Wide.OriginStart)
                Assert.True(Wide.PanFlag And Window.CheckBox1.Checked)
                Click(Window, "RestoreMinButton1_Click")
                Assert.False(Wide.PanFlag)
                Window.X768WideToolStripMenuItem.PerformClick()
                Dim Tall = CType(Window.AddSlide(MakePicture(Folder, "tall.jpg", 500, 1000)), Slide)
                Assert.Equal(0.768, Tall.ZfactorStart)
                ' The tall picture fits the height at 768 ÷ 1000 = 0.768, so it is 384 wide; with
                ' factor .75 the width is 1024 ÷ .75 ≈ 1365, centring it at (1365 − 384) ÷ 2 ≈
                ' 491.
                Assert.Equal(New Point(491, 0), Tall.OriginFinish)
                Window.SetCurrentSlide(Tall)
                Click(Window, "RestoreMaxButton2_Click")
                Assert.Equal(1024 / (500 * 0.75), Tall.ZfactorFinish)
                ' Fill matches that width, so the picture is 1000 × 1024 ÷ 375 ≈ 2731 tall,
                ' centred at (768 − 2731) ÷ 2 ≈ −981.
                Assert.Equal(New Point(0, -981), Tall.OriginFinish)
                Click(Window, "RestoreMinButton2_Click")
                Assert.Equal(New Point(491, 0), Tall.OriginFinish)
            End Sub)
    End Sub

    <Fact>
    Public Sub DraggingAndTheWheelInThePreviewsSetPanAndZoomAndTheDuration()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPictures(Window, "a")(0)
                For Each Handler In {"picPhotoStart_MouseDown", "picPhotoStart_MouseMove", "picPhotoStart_MouseUp", "picPhotoFinish_MouseWheel"}
                    ' Each handler is called before any slide is current, and the test needs it to
                    ' do nothing rather than throw.
                    CallPrivate(Window, Handler, Window.picPhotoStart, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 120))    ' no slide chosen yet
                Next
                Window.SetCurrentSlide(Slide)
                Dim Before = Slide.OriginFinish
                Dim From = Centre(Window.picPhotoFinish)
                ' xdotool drags the real pointer with the left button, 30 right and 40 down in
                ' all, while PumpUntil keeps the UI thread serving events.
                Drive($"mousemove {From.X} {From.Y} mousedown 1 sleep 0.2 mousemove {From.X + 10} {From.Y} sleep 0.2 mousemove {From.X + 30} {From.Y + 40} sleep 0.2 mouseup 1")
                Assert.True(PumpUntil(Function() Slide.PanFlag))
                Dim Moved = Slide.OriginFinish - New Size(Before)
                Assert.True(Moved.X >= 30 And Moved.Y >= 40, Moved.ToString)
                ' Panning lengthens the slide by its distance in pixels: a move of (30, 40) would
                ' give 3000 + 50 = 3050 ms, shown in seconds in NumericUpDown1.
                Assert.Equal(3000 + CInt(Math.Sqrt(Moved.X ^ 2 + Moved.Y ^ 2)), Slide.Duration)
                Assert.Equal(Slide.Duration / 1000, Window.NumericUpDown1.Value)
                Dim Start = Centre(Window.picPhotoStart)
                Dim Zoom = Slide.ZfactorStart
                ' X button 4 is a wheel step up, which zooms the start frame by 1.1.
                Drive($"mousemove {Start.X} {Start.Y} sleep 0.2 click 4")
                Assert.True(PumpUntil(Function() Slide.ZfactorStart <> Zoom))
                Assert.Equal(Zoom * 1.1, Slide.ZfactorStart, 6)
                Window.NumericUpDown1.Value = 8
                Assert.Equal(8000, Slide.Duration)
            End Sub)
    End Sub

    <Fact>
    Public Sub ARightButtonDragMovesTheSlideToTheGapUnderTheCursor()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Added = AddPictures(Window, "a", "b", "c", "d")
                Dim From = Centre(Added(3).picSlide)
                ' A right-button drag of 384 pixels, three 128-pixel slots, carries d to a's
                ' centre, and d ends up second, at 136.
                Drive($"mousemove {From.X} {From.Y} mousedown 3 sleep 0.3 mousemove {From.X - 200} {From.Y} sleep 0.3 mousemove {From.X - 384} {From.Y} sleep 0.5 mouseup 3")
                Assert.True(PumpUntil(Function() Names(Window) <> "a,b,c,d"), "unmoved")
                Assert.Equal("a,d,b,c", Names(Window))
                Assert.Equal(136, Added(3).Left)
            End Sub)
    End Sub

End Class
