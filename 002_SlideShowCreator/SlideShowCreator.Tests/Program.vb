Imports Slide_Show_Creator

''' <summary>
''' The program's own default MainWindow, made anew and shown as the program starts it, and what
''' the tests read off it.
''' </summary>
Public Module Program
    Public Function NewMainWindow() As MainWindow
        Dim Old = Global.Slide_Show_Creator.My.MyProject.Forms.MainWindow
        Frame(Old, "A").Dispose()
        Frame(Old, "B").Dispose()
        Global.Slide_Show_Creator.My.MyProject.Forms.MainWindow = Nothing
        CurrentSlide = Nothing
        testing = False
        BackOneSlide = False
        fadetime = 100
        pausetime = 100
        Dim Window = Global.Slide_Show_Creator.My.MyProject.Forms.MainWindow
        Window.StartPosition = FormStartPosition.Manual        ' at one place, not cascaded by the window manager
        Window.Location = Point.Empty
        Window.Show()
        Return Window
    End Function

    ''' <summary>The show's frame A or B.</summary>
    Public Function Frame(ByVal Window As MainWindow, ByVal Name As String) As FrameType
        Return Window.GetType.GetProperty("Frame" & Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Window)
    End Function

    ''' <summary>The slides in the order of their indices.</summary>
    Public Function Slides(ByVal Window As MainWindow) As List(Of Slide)
        Return Window.pnlSlides.Controls.Cast(Of Slide).OrderBy(Function(S) S.Index).ToList
    End Function

    Public Function Names(ByVal Window As MainWindow) As String
        Return String.Join(",", Slides(Window).Select(Function(S) IO.Path.GetFileNameWithoutExtension(S.FileName)))
    End Function

    ''' <summary>Adds pictures of the given names (all 640x480) in a new folder, as Add individual slides does.</summary>
    Public Function AddPictures(ByVal Window As MainWindow, ByVal ParamArray Names() As String) As List(Of Slide)
        Dim Folder = NewFolder()
        Dim Added = Names.Select(Function(Name) CType(Window.AddSlide(MakePicture(Folder, Name & ".jpg", 640, 480)), Slide)).ToList
        CallPrivate(Window, "RepositionSlides")
        Return Added
    End Function
End Module
