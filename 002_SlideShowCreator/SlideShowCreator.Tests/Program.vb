Imports Slide_Show_Creator

''' <summary>
''' The program's own default MainWindow, made anew and shown as the program starts it.
''' </summary>
Public Module Program
    Public Function NewMainWindow() As MainWindow
        Global.Slide_Show_Creator.My.MyProject.Forms.MainWindow = Nothing
        CurrentSlide = Nothing
        testing = False
        BackOneSlide = False
        Dim Window = Global.Slide_Show_Creator.My.MyProject.Forms.MainWindow
        Window.Show()
        Return Window
    End Function
End Module
