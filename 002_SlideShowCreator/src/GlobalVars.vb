''' <summary>
''' Shared playback state: current slide, width scale, fade and pause lengths, and direction flag.
''' </summary>
Module GlobalVars
    Public CurrentSlide As Slide = Nothing
    Public WsFactor As Double
    Public testing As Boolean = False
    Public fadetime As Integer = 2000
    Public pausetime As Integer = 1000
    Public BackOneSlide As Boolean
End Module
