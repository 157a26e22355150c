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
                Drive($"mousemove {At.X} {At.Y} keydown shift mousedown 1 sleep 0.2 mouseup 1 keyup shift")
                Assert.True(PumpUntil(Function() Not Slide.EnableFlag))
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
                Drive($"mousemove {From.X} {From.Y} mousedown 3 sleep 0.3 mousemove {From.X + 150} {From.Y} sleep 0.3 mousemove {From.X + 256} {From.Y} sleep 0.5 mouseup 3")
                Assert.True(PumpUntil(Function() Names(Window) = "b,c,a,d"), Names(Window))
                Assert.Equal(Slides(Window)(2).Left - Slides(Window)(1).Left, 128)
            End Sub)
    End Sub

    <Fact>
    Public Sub ARightButtonDragDroppedOnTheCrossDeletesTheSlide()
        Run(Sub()
                Dim Folder = NewFolder()
                Dim Window = NewMainWindow()
                For Each Name In {"a", "b"}
                    AddPicture(Window, MakePicture(Folder, Name & ".jpg", 300, 200))
                Next
                Dim From = Centre(Slides(Window)(0).picSlide)
                ' The program measures the cross from the window's outer corner, 30 pixels of
                ' title bar above the client area; here the window has no title bar.
                Dim Cross = Window.Location + New Size(930, 362)
                Drive($"mousemove {From.X} {From.Y} mousedown 3 sleep 0.3 mousemove {Cross.X} {Cross.Y} sleep 0.5 mouseup 3")
                Assert.True(PumpUntil(Function() Names(Window) = "b"), Names(Window))
                Assert.Equal(1, Slides(Window)(0).Index)
            End Sub)
    End Sub

End Class
