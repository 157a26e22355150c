Imports Magic_Lantern

''' <summary>
''' The slide panel under the real mouse: Shift and a left click, and right-button drags, which
''' the program follows through GetAsyncKeyState (the user32 stand-in).
''' </summary>
Public Class MouseTests

    <Fact>
    Public Sub ShiftAndALeftClickTogglesTheEnableFlag()
        Run(Sub()
                Dim Window = NewMainWindow()
                Dim Slide = AddPicture(Window, MakePicture(NewFolder(), "a.jpg", 300, 200))
                Dim At = Centre(Slide.picSlide)
                ' Shift is held through the left click and released afterwards, which should
                ' toggle EnableFlag off.
                Dim Typing = Drive($"mousemove {At.X} {At.Y} keydown shift mousedown 1 sleep 0.2 mouseup 1 keyup shift")
                Assert.True(PumpUntil(Function() Not Slide.EnableFlag))
                PumpUntil(Function() Typing.HasExited And Control.ModifierKeys = Keys.None)     ' Shift is up again for the next test
                ' A disabled slide's panel turns light grey.
                Assert.Equal(Color.LightGray, Slide.Panel1.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub ARightButtonDragMovesTheSlideToTheGapUnderTheCursor()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                For Each Name In {"a", "b", "c", "d"}
                    AddPicture(Window, MakePicture(Folder, Name & ".jpg", 300, 200))
                Next
                Dim From = Centre(Slides(Window)(0).picSlide)
                ' The right button stays down while the cursor moves 256 pixels right in two
                ' steps. The pauses let each move be seen before the release.
                Drive($"mousemove {From.X} {From.Y} mousedown 3 sleep 0.3 mousemove {From.X + 150} {From.Y} sleep 0.3 mousemove {From.X + 256} {From.Y} sleep 0.5 mouseup 3")
                ' Slides sit 128 pixels apart, so 256 pixels carries a past b and c into the gap
                ' before d. The failure message shows the actual order.
                Assert.True(PumpUntil(Function() Names(Window) = "b,c,a,d"), Names(Window))
                Assert.Equal(Slides(Window)(2).Left - Slides(Window)(1).Left, 128)
            End Sub)
    End Sub

    <Fact>
    Public Sub ARightButtonDragDroppedOnTheCrossDeletesTheSlideAndTheNextLeftClickSelects()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                For Each Name In {"a", "b"}
                    AddPicture(Window, MakePicture(Folder, Name & ".jpg", 300, 200))
                Next
                Dim From = Centre(Slides(Window)(0).picSlide)
                Dim Cross = Centre(Window.PictureBox1)
                ' Releasing the right button over PictureBox1, the cross, deletes the dragged
                ' slide.
                Drive($"mousemove {From.X} {From.Y} mousedown 3 sleep 0.3 mousemove {Cross.X} {Cross.Y} sleep 0.5 mouseup 3")
                Assert.True(PumpUntil(Function() Names(Window) = "b"), Names(Window))
                ' Indices start at 1, so the remaining slide is renumbered from 2 to 1.
                Assert.Equal(1, Slides(Window)(0).Index)
                Dim Kept = Centre(Slides(Window)(0).picSlide)
                ' A plain left click afterwards must still select, so the drag leaves no button
                ' state behind.
                Drive($"mousemove {Kept.X} {Kept.Y} mousedown 1 sleep 0.2 mouseup 1")
                Assert.True(PumpUntil(Function() SelectedSlide Is Slides(Window)(0)))
            End Sub)
    End Sub

End Class
