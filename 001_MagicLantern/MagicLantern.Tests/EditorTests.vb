Imports Magic_Lantern

''' <summary>The editor: selection, framing, caption and source of a slide, and the other menus.</summary>
Public Class EditorTests

    <Fact>
    Public Sub ALeftClickShowsTheSlideInThePreviewsAndControls()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 640, 480))
                ' Interval1 is held in milliseconds and shown in seconds, so 1500 should read 1.5
                ' in NumericUpDown2 once the slide is selected, and PauseFlag should tick
                ' CheckBox2.
                Slide.Interval1 = 1500 : Slide.PauseFlag = True
                Dim At = Centre(Slide.picSlide)
                Drive($"mousemove {At.X} {At.Y} mousedown 1 sleep 0.2 mouseup 1")
                ' The click is delivered through Drive and arrives asynchronously, so the test
                ' pumps messages until the selection changes instead of asserting at once.
                Assert.True(PumpUntil(Function() SelectedSlide Is Slide))
                Assert.True(Slide.SelectFlag)
                Assert.Equal(1.5D, Window.NumericUpDown2.Value)
                Assert.True(Window.CheckBox2.Checked And Window.Button2.Enabled)
                ' After selection, the start preview picture is expected to span the full width of
                ' its panel.
                Assert.Equal(Window.pnlPhotoStart.Width, Window.picPhotoStart.Width)
            End Sub)
    End Sub

    <Fact>
    Public Sub FramingButtonsWheelAndIntervalsChangeTheSelectedSlide()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 640, 320))
                ' SetSelectedSlide selects without the mouse, so the framing buttons below act on
                ' this slide.
                Window.SetSelectedSlide(Slide)
                Click(Window, "RestoreMaxButton1_Click")
                ' For a 2:1 picture, the maximised start zoom is the height ratio. On a 1280×1024
                ' screen that is 1024/320 = 3.2, which makes the picture 2048 wide, and the test
                ' expects PanFlag set and CheckBox1 ticked with it.
                Assert.Equal(ScreenSize.Height / 320, Slide.ZfactorStart)
                Assert.True(Slide.PanFlag)
                Assert.True(Window.CheckBox1.Checked)
                ' Equalise copies the start zoom to the finish zoom, and with equal zooms the pan
                ' flag is expected off.
                Click(Window, "EqualiseButton_Click")
                Assert.Equal(Slide.ZfactorStart, Slide.ZfactorFinish)
                Assert.False(Slide.PanFlag)
                ' One wheel notch down (delta −120) on the finish preview divides the finish zoom
                ' by 1.2. The comparison allows for floating-point division by checking six
                ' decimal places.
                CallPrivate(Window, "picPhotoFinish_MouseWheel", Window.picPhotoFinish, New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
                Assert.Equal(Slide.ZfactorStart / 1.2, Slide.ZfactorFinish, 6)
                ' Reset brings the finish zoom back to the width ratio, e.g. 1280/640 = 2 on a
                ' 1280×1024 screen.
                Click(Window, "Reset_Click")
                Assert.Equal(ScreenSize.Width / 640, Slide.ZfactorFinish)
                ' The interval spinners are in seconds and write through to the slide in
                ' milliseconds as soon as their value changes, so 3 becomes 3000.
                Window.NumericUpDown3.Value = 3
                Assert.Equal(3000, Slide.Interval3)
                Click(Window, "menuitemRemoveAll_Click")
                Assert.False(Window.picPhotoStart.Visible Or Window.picPhotoFinish.Visible)    ' nothing left to click or wheel
            End Sub)
    End Sub

    <Fact>
    Public Sub EditCaptionStoresTheCaptionAndWantsASelection()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' With no slide selected, the caption editor refuses with a message. The queued OK
                ' dismisses it, and Seen records its text.
                Answer("OK")
                Click(Window, "EditCaption_Click")
                Assert.Equal({"Please select a slide to edit."}, Seen)
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 300, 200))
                Window.SetSelectedSlide(Slide)
                ' The caption dialog opens prefilled with the file name without its extension, "a"
                ' for a.jpg. The test then types a new caption and point size before the queued OK
                ' accepts them.
                Answer("OK", Sub(Box)
                                 Assert.Equal("a", CType(Box, CaptionDialog).TextBox1.Text)
                                 CType(Box, CaptionDialog).TextBox1.Text = "Harbour"
                                 CType(Box, CaptionDialog).NumericUpDown1.Value = 48
                             End Sub)
                Click(Window, "EditCaption_Click")
                ' Caption and PointSize land on the slide, and the thumbnail label shows the new
                ' caption as well.
                Assert.Equal({"Harbour", "48"}, {Slide.Caption, CStr(Slide.PointSize)})
                Assert.Equal("Harbour", Slide.LblCaption.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub EditSourceRenamesRefusesAnExistingNameRotatesAndDeletes()
        Run(Sub()
                Dim Folder = NewFolder()
                ' taken.jpg occupies the name that the first rename will ask for.
                MakePicture(Folder, "taken.jpg", 40, 30)
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(Folder, "a.jpg", 400, 300))
                Window.SetSelectedSlide(Slide)
                ' A new name together with CheckBox3 drives the rename, and "taken" collides with
                ' taken.jpg in the same folder.
                Answer("OK", Sub(Box)
                                 CType(Box, RenameDialog).TextBox1.Text = "taken"
                                 CType(Box, RenameDialog).CheckBox3.Checked = True
                             End Sub)
                ' The second OK answers the refusal message that follows the dialog.
                Answer("OK")
                Click(Window, "Rename_Click")
                Assert.Equal("A file with this name already exists. Choose another name", Seen(1))
                ' This time the rename goes to a free name, and CheckBox2 with RadioButton2 also
                ' asks for the picture to be turned.
                Answer("OK", Sub(Box)
                                 With CType(Box, RenameDialog)
                                     .TextBox1.Text = "renamed" : .CheckBox3.Checked = True
                                     .CheckBox2.Checked = True : .RadioButton2.Checked = True
                                 End With
                             End Sub)
                Click(Window, "Rename_Click")
                Dim Renamed = IO.Path.Combine(Folder, "renamed.jpg")
                ' The old file name is gone, so the file is moved rather than copied, and the
                ' slide follows the new path.
                Assert.False(File.Exists(IO.Path.Combine(Folder, "a.jpg")))
                Assert.Equal(Renamed, Slide.Filename)
                Using Turned As New Bitmap(Renamed)
                    ' A quarter turn swaps the sides, so the 400×300 picture becomes 300×400.
                    Assert.Equal(New Size(300, 400), Turned.Size)
                    ' (10, 390) lies near the bottom-left of the 300×400 result, so a strong red
                    ' channel there shows the turn went anticlockwise.
                    Assert.True(Turned.GetPixel(10, 390).R > 200)   ' the orange top-left corner is now bottom-left
                End Using
                Window.SetSelectedSlide(Slide)
                ' CheckBox1 alone takes the delete path: the file goes, and the slide's control
                ' leaves pnlSlides.
                Answer("OK", Sub(Box) CType(Box, RenameDialog).CheckBox1.Checked = True)
                Click(Window, "Rename_Click")
                Assert.False(File.Exists(Renamed))
                Assert.Empty(Window.pnlSlides.Controls)
            End Sub)
    End Sub

    <Fact>
    Public Sub ScreenSizeEntriesSetTheSizeAndTickOnlyThemselves()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' Each of the six fixed sizes is clicked in turn. After every click exactly one
                ' entry of the Screen size drop-down may be ticked, and it must be the one just
                ' clicked.
                For Each Entry In {Window.X768ToolStripMenuItem, Window.X768WideToolStripMenuItem, Window.ToolStripMenuItem2, Window.X800ToolStripMenuItem, Window.X900ToolStripMenuItem, Window.ToolStripMenuItem3}
                    Entry.PerformClick()
                    Assert.Equal(1, Window.ScreenSizeToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem).Count(Function(Item) Item.Checked))
                    Assert.True(Entry.Checked)
                Next
                ' The last entry clicked, ToolStripMenuItem3, leaves 1920×1080 with compression
                ' factor 1 in Label4.
                Assert.Equal("{Width=1920, Height=1080}  Compression factor = 1", Window.Label4.Text)
                Window.X768WideToolStripMenuItem.PerformClick()
                ' The wide 1024×768 entry stretches widths by 4/3, so 768 lines carry a picture
                ' 1365 wide, a 16:9 shape.
                Assert.Equal(4 / 3, WsFactor)
                ' The start preview keeps that 16:9 shape at 360 wide: 360 × 768 / (1024 × 4/3) =
                ' 202.5, shown as 203.
                Assert.Equal(New Size(360, 203), Window.pnlPhotoStart.Size)
                ' Custom size asks twice, width then height. Cancelling the second prompt keeps
                ' the previous size, the 1024×768 set just above.
                Answer("OK", Sub(Box) FindControl(Of TextBox)(Box, Nothing).Text = "800")
                Answer("Cancel")
                Window.CustomSizeToolStripMenuItem.PerformClick()
                Assert.Equal(New Size(1024, 768), ScreenSize)
                ' With both prompts answered, the custom size becomes 800×600, the stretch returns
                ' to 1, and the tick moves to the custom entry alone.
                Answer("OK", Sub(Box) FindControl(Of TextBox)(Box, Nothing).Text = "800")
                Answer("OK", Sub(Box) FindControl(Of TextBox)(Box, Nothing).Text = "600")
                Window.CustomSizeToolStripMenuItem.PerformClick()
                Assert.Equal(New Size(800, 600), ScreenSize)
                Assert.Equal(1.0, WsFactor)
                Assert.True(Window.CustomSizeToolStripMenuItem.Checked And Not Window.X768WideToolStripMenuItem.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangingTheScreenSizeOffersToResetTheSlides()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 640, 480))
                ' Yes accepts the offer to reset the slides after the size change, and OK
                ' dismisses the message that follows.
                Answer("Yes")
                Answer("OK")
                Window.X768ToolStripMenuItem.PerformClick()
                ' After the reset, a 640×480 picture on 1024×768 gets zoom 1024/640 = 1.6, which
                ' here equals the height ratio 768/480.
                Assert.Equal(1.6, Slide.ZfactorStart)
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpWithoutAHelpFileSaysSoAndAboutShowsTheVersion()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' Without a help file, the Help entry shows one message, answered by the queued
                ' OK.
                Answer("OK")
                Click(Window, "HelpToolStripMenuItem_Click")
                Assert.Equal({"I cannot find a help file"}, Seen)
                Click(Window, "AboutToolStripMenuItem_Click")
                ' The About box is the project's default form instance, so the test reads the same
                ' object the menu showed.
                Dim About = Global.Magic_Lantern.My.MyProject.Forms.AboutBox
                Assert.True(About.Visible)
                ' Label4 carries the program's version string.
                Assert.Equal(Version, About.Label4.Text)
                About.OKButton.PerformClick()
                Assert.False(About.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub DefaultParametersOkKeepsTheSevenValuesAndCancelChangesNothing()
        Run(Sub()
                ' Settings.Default is the shared settings object. NewMainWindow resets it, and the
                ' test resets it again at the end.
                Dim Settings = Global.Magic_Lantern.My.MySettings.Default
                Dim Window = NewMainWindow()
                ' Fill sets all seven fields of the dialog, six spinners and the aspect combo, so
                ' both answers below see the same changes.
                Dim Fill = Sub(Box As Form)
                               With CType(Box, DefaultParameters)
                                   .NumericUpDown1.Value = 1 : .NumericUpDown2.Value = 5 : .NumericUpDown3.Value = 3
                                   .NumericUpDown4.Value = 1.5D : .NumericUpDown5.Value = 50 : .NumericUpDown6.Value = 200
                                   .ComboBox1.Text = "Fill screen"
                               End With
                           End Sub
                Answer("Cancel", Fill)
                Click(Window, "DefaultParas_Click")
                ' Cancel must leave Interval1 at its default of 2 seconds even though the dialog's
                ' spinner was changed.
                Assert.Equal(2.0, Settings.Interval1)
                Answer("OK", Fill)
                Click(Window, "DefaultParas_Click")
                ' Reload reads back what OK stored, so the comparisons check the saved values and
                ' not just the objects in memory.
                Settings.Reload()
                Assert.Equal({1.0, 5.0, 3.0, 1.5, 50, 200}, {Settings.Interval1, Settings.Interval2, Settings.Interval3, Settings.FadeTime, Settings.PanSpeed, Settings.ZoomSpeed})
                Assert.Equal("Fill screen", Settings.Aspect)
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 640, 480))
                ' A slide added afterwards takes the new defaults in milliseconds: 1 s and 3 s
                ' become 1000 and 3000.
                Assert.Equal({1000, 3000}, {Slide.Interval1, Slide.Interval3})
                ' With "Fill screen" the start zoom is the height ratio, e.g. 1024/480 ≈ 2.13 on a
                ' 1280×1024 screen, where the width ratio would give 2.
                Assert.Equal(ScreenSize.Height / 480, Slide.ZfactorStart)
                ' Resetting puts the defaults back so that the saved values do not carry into
                ' later tests.
                Settings.Reset()
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAModifiedShowAsksAndCancelKeepsTheWindow()
        Run(Sub()
                Dim Window = NewMainWindow()
                ' Adding a slide marks the show modified, which is what makes closing ask.
                AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 300, 200))
                Answer("Cancel")
                ' Close goes through the form's closing check, and Cancel on the prompt keeps the
                ' window open.
                Window.Close()
                Assert.Equal({"This slide show has been modified. Click 'OK' to exit without saving your changes."}, Seen)
                Assert.True(Window.Visible)
                Answer("Cancel")
                ' Exit from the menu asks the same question, so Seen holds a second text.
                Click(Window, "menuitemExit_Click")
                Assert.Equal(2, Seen.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub DroppedFilesFoldersAndShowsGoAfterTheSelectionAndAreSorted()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Inner = Directory.CreateDirectory(IO.Path.Combine(Folder, "Holiday")).FullName
                ' y.jpg is written before x.jpg, so the order x,y below must come from sorting.
                MakePicture(Inner, "y.jpg", 300, 200)
                MakePicture(Inner, "x.jpg", 300, 200)
                Dim Show = IO.Path.Combine(Folder, "show.txt")
                ' This is a minimal show file: the header line, one IMAGE slide naming s.jpg, and
                ' the --- line.
                File.WriteAllLines(Show, {"MAGIC LANTERN file", "NEW SLIDE:          IMAGE", "FILENAME:           " & MakePicture(Folder, "s.jpg", 300, 200), "---"})
                Dim Window = NewMainWindow()
                For Each Name In {"k", "e", "d"}
                    AddPicture(Window, MakePicture(Folder, Name & ".jpg", 300, 200))
                Next
                ' The drop handler is private, so it is called through CallPrivate with a FileDrop
                ' data object and a Copy effect.
                Dim DropOn = Sub(Dropped As String())
                                 Dim Drop As New DataObject(DataFormats.FileDrop, Dropped)
                                 CallPrivate(Window, "pnlSlides_DragDrop", Window.pnlSlides, New DragEventArgs(Drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                             End Sub
                ' With no slide selected, the folder goes to the end as a caption slide named
                ' after it, followed by its pictures in name order.
                DropOn({Inner})
                Assert.Equal("k,e,d,[Holiday],x,y", Names(Window))
                Window.SetSelectedSlide(Slides(Window)(0))
                ' With k selected, the dropped pictures go in right after k, sorted as m,n, while
                ' the show file's slide s is appended at the very end.
                DropOn({MakePicture(Folder, "n.jpg", 300, 200), MakePicture(Folder, "m.jpg", 300, 200), Show})
                Assert.Equal("k,m,n,e,d,[Holiday],x,y,s", Names(Window))
            End Sub)
    End Sub

End Class
