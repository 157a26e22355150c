''' <summary>
''' Shared state for the slide show: current and selected slide, screen metrics, caption settings,
''' and the pause and direction flags that FrameType reads and writes.
''' </summary>
Module GlobalVars
    Public Const Version As String = "Version 1.30"
    Public CurrentSlide As SlideType = Nothing
    Public SelectedSlide As SlideType = Nothing
    Public WsFactor As Double
    Public testing As Boolean = False
    Public ShowCaption As Boolean = False
    Public Modified As Boolean = False
    Public BackOneSlide As Boolean
    Public CaptionFont As String = "Bookman Old Style"
    Public CurrentFilename As String = "SlideShow.mgl"
    Public ScreenSize As Size
    Public Paused As Boolean
    Public PauseOnceFlag As Boolean
End Module
