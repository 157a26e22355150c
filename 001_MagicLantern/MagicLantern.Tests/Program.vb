Imports Magic_Lantern

''' <summary>
''' The program's own default MainWindow, made anew and shown as the program starts it, and the
''' steps a user takes through its menus.
''' </summary>
Public Module Program
    Public Function NewMainWindow() As MainWindow
        Dim Old = Global.Magic_Lantern.My.MyProject.Forms.MainWindow
        Frame(Old, "A").Dispose()
        Frame(Old, "B").Dispose()
        Global.Magic_Lantern.My.MyProject.Forms.MainWindow = Nothing
        Global.Magic_Lantern.My.MySettings.Default.Reset()
        Modified = False
        SelectedSlide = Nothing
        CurrentSlide = Nothing
        testing = False
        Paused = False
        ShowCaption = False
        CurrentFilename = "SlideShow.mgl"
        Dim Window = Global.Magic_Lantern.My.MyProject.Forms.MainWindow
        Window.StartPosition = FormStartPosition.Manual        ' at one place, not cascaded by the window manager
        Window.Location = Point.Empty
        Window.Show()
        Return Window
    End Function

    ''' <summary>What Slides > Add individual slides does with each chosen picture.</summary>
    Public Function AddPicture(ByVal Window As MainWindow, ByVal Path As String) As SlideType
        Dim Slide = Window.AddSlide("IMAGE", False)
        Slide.Filename = Path
        Return Slide
    End Function

    ''' <summary>The show's frame A or B.</summary>
    Public Function Frame(ByVal Window As MainWindow, ByVal Name As String) As FrameType
        Return Window.GetType.GetProperty("Frame" & Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Window)
    End Function

    ''' <summary>A picture slide with short intervals, so that a show runs in a moment.</summary>
    Public Function QuickSlide(ByVal Window As MainWindow, ByVal Path As String) As SlideType
        Global.Magic_Lantern.My.MySettings.Default.FadeTime = 0.1
        Dim Slide = AddPicture(Window, Path)
        Slide.Interval1 = 100 : Slide.Interval2 = 200 : Slide.Interval3 = 100
        Return Slide
    End Function

    ''' <summary>The slides in the order of their indices.</summary>
    Public Function Slides(ByVal Window As MainWindow) As List(Of SlideType)
        Return Window.pnlSlides.Controls.Cast(Of SlideType).OrderBy(Function(S) S.Index).ToList
    End Function

    Public Function Names(ByVal Window As MainWindow) As String
        Return String.Join(",", Slides(Window).Select(Function(S) If(S.Type = "BLANK", "[" & S.Caption & "]", S.ShortFileName)))
    End Function

    ''' <summary>Writes a small AVI file whose main header gives the length and frame size.</summary>
    Public Function MakeMovie(ByVal Folder As String, ByVal Name As String, ByVal Frames As Integer, ByVal MicrosecondsPerFrame As Integer, ByVal Width As Integer, ByVal Height As Integer) As String
        Dim Path = IO.Path.Combine(Folder, Name)
        Using Out As New BinaryWriter(File.Create(Path))
            Out.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : Out.Write(4 + 12 + 64)
            Out.Write(Text.Encoding.ASCII.GetBytes("AVI LIST")) : Out.Write(4 + 64)
            Out.Write(Text.Encoding.ASCII.GetBytes("hdrlavih")) : Out.Write(56)
            For Each Value In {MicrosecondsPerFrame, 0, 0, 0, Frames, 0, 1, 0, Width, Height, 0, 0, 0, 0}
                Out.Write(Value)
            Next
        End Using
        Return Path
    End Function
End Module
