Imports Magic_Lantern

''' <summary>
''' The program's own default MainWindow, made anew and shown as the program starts it.
''' </summary>
Public Module Program
    Public Function NewMainWindow() As MainWindow
        Global.Magic_Lantern.My.MyProject.Forms.MainWindow = Nothing
        Modified = False
        SelectedSlide = Nothing
        CurrentSlide = Nothing
        testing = False
        Paused = False
        ShowCaption = False
        Dim Window = Global.Magic_Lantern.My.MyProject.Forms.MainWindow
        Window.Show()
        Return Window
    End Function
End Module
