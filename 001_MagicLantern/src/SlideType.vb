' Represents one slide in the show. Setting Filename sorts the file by Type and derives the
' caption, a sortable name and default timings. It then reads the image size, computes start and
' finish zoom and position, builds a thumbnail and repaints the labels and panels. ZFactorMin and
' ZFactorMax return a scale and also choose a pan mode, which SetDefaultFactors turns into start
' and finish origins; SetInterval2 then lengthens the display time by the zoom ratio and the
' distance the image centre moves. Type must be set before Filename, as the constructor does,
' because the setter and GetImage both branch on it.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Math


Public Class SlideType

    ''' <summary>
    ''' Values the code uses are "BLANK", "IMAGE" and "MOVIE", plus "NOT FOUND", which the Filename
    ''' setter assigns when an image or movie file is missing.
    ''' </summary>
    Public Type As String
    Private FName As String
    Public ShortFileName As String
    Public Caption As String
    Public AlphanumericName As String
    Public PointSize As Integer
    Private Thumbnail As Bitmap
    Public Index As Integer
    Public ImageWidth As Integer
    Public ImageHeight As Integer
    ''' <summary>
    ''' Scale and top-left position of the image at the start and end of its display, measured
    ''' against ScreenSize; equal start and finish values give a still picture.
    ''' </summary>
    Public ZfactorStart As Double
    Public ZfactorFinish As Double
    Public OriginStart As Point
    Public OriginFinish As Point
    ''' <summary>
    ''' After SetDefaultFactors these hold milliseconds, from the settings in seconds times 1000;
    ''' Interval2 is the main display time.
    ''' </summary>
    Public Interval1 As Integer
    Public Interval2 As Integer
    Public Interval3 As Integer
    Public PanFlag As Boolean
    Public EnableFlag As Boolean
    Public SelectFlag As Boolean
    Public PauseFlag As Boolean
    ''' <summary>
    ''' Used by ZFactorMax to choose between zooming out (mode 3) and zooming in (mode 4).
    ''' </summary>
    Dim randomnumber As New Random


    Public Event SlideMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event SlideClick(ByVal sender As Object, ByVal e As EventArgs)

    Public Property Filename() As String
        Get
            Return FName
        End Get
        Set(ByVal Filepath As String)
            ' "New" is the placeholder name the constructor passes; it selects the white slide
            ' image and an empty caption.
            FName = Filepath
            ShortFileName = IO.Path.GetFileNameWithoutExtension(FName).Trim
            ' The thumbnail is a separate image made from TempImage, so disposing TempImage at End
            ' Using leaves the picture box intact.
            Using TempImage As Bitmap = GetImage()
                Select Case Type
                    Case "BLANK"
                        If FName = "New" Then
                            Caption = ""
                        Else
                            Caption = ShortFileName
                        End If
                        EnableFlag = True
                        Interval1 = 0
                        Interval2 = My.Settings.Interval2
                        Interval3 = 0
                        PointSize = 36
                        PanFlag = False
                        PauseFlag = False
                        SelectFlag = False
                        ' A blank slide shows no filename label; its name appears only as the
                        ' caption.
                        ShortFileName = ""
                    Case "IMAGE", "MOVIE"
                        PointSize = 24
                        If FName = "New" Then
                            ShortFileName = ""
                            Caption = ""
                        Else
                            If File.Exists(FName) Then
                                EnableFlag = True
                                Caption = ShortFileName
                            Else
                                ' The slide is disabled, and DrawSlide paints it grey.
                                Type = "NOT FOUND"
                                EnableFlag = False
                                Interval2 = 0
                                PanFlag = False
                                SelectFlag = False
                            End If
                        End If
                        ' A bracketed number near the start is zero-padded to four digits so names
                        ' sort as text in numeric order. Example: "(7) Beach" gives StartBracket 0
                        ' and endBracket 2, and Val reads 7, so AlphanumericName becomes "(0007)
                        ' Beach" and the caption becomes " Beach", trimmed to "Beach".
                        AlphanumericName = ShortFileName
                        Dim StartBracket As Integer = Caption.IndexOf("(")
                        Dim endBracket As Integer = Caption.IndexOf(")")
                        ' The bracket must open within the first five characters and enclose one
                        ' to three characters; a number of 1000 or more leaves both names
                        ' unchanged.
                        If StartBracket < 5 And endBracket > StartBracket + 1 And endBracket < StartBracket + 5 Then
                            Dim Number As Integer = Val(Caption.Substring(StartBracket + 1))
                            Select Case True
                                Case Number < 10
                                    AlphanumericName = AlphanumericName.Substring(0, StartBracket + 1) & "000" & AlphanumericName.Substring(StartBracket + 1)
                                    Caption = Caption.Substring(endBracket + 1)
                                Case Number < 100
                                    AlphanumericName = AlphanumericName.Substring(0, StartBracket + 1) & "00" & AlphanumericName.Substring(StartBracket + 1)
                                    Caption = Caption.Substring(endBracket + 1)
                                Case Number < 1000
                                    AlphanumericName = AlphanumericName.Substring(0, StartBracket + 1) & "0" & AlphanumericName.Substring(StartBracket + 1)
                                    Caption = Caption.Substring(endBracket + 1)
                            End Select
                        End If
                        Caption = Caption.TrimStart
                        Caption = Caption.TrimEnd

                        ' Example: "Tom & Jerry" becomes "Tom and Jerry"; the loop repeats until
                        ' no "&" remains.
                        While Caption.IndexOf("&") >= 0  ' the character & doesnt print ins labels
                            Caption = Caption.Substring(0, Caption.IndexOf("&")) & "and" & Caption.Substring(Caption.IndexOf("&") + 1)
                        End While
                End Select
                ' This is the size of the image actually returned, so blank, movie and missing
                ' slides use the resource picture's size in the zoom calculations.
                ImageWidth = TempImage.Width
                ImageHeight = TempImage.Height
                SetDefaultFactors()
                ' A movie's duration is its own length, read after SetDefaultFactors has set the
                ' default one.
                If Type = "MOVIE" And FName <> "New" Then
                    mediaOpen(FName, Nothing)
                    Interval2 = mediaGetLength()
                    mediaClose()
                End If
                ' The thumbnail and labels are rebuilt last so they show the final caption and
                ' flags.
                CreateThumbnail(TempImage)
                DrawSlide()
            End Using
        End Set
    End Property

    ''' <summary>
    ''' "New" takes precedence over Type. A missing file, or any other Type including "NOT FOUND",
    ''' falls through to the Not_Found image. The caller disposes the result, as the Filename setter
    ''' does with Using.
    ''' </summary>
    Public Function GetImage()
        If FName = "New" Then
            Return My.Resources.White_Slide
        End If
        Select Case Type
            Case "BLANK"
                Return My.Resources.Blank_Slide
            Case "IMAGE"
                If File.Exists(FName) Then Return New Bitmap(FName)
            Case "MOVIE"
                If File.Exists(FName) Then Return My.Resources.Movie
        End Select
        Return My.Resources.Not_Found
    End Function

    ''' <summary>
    ''' Draws the caption in light grey italic at half the point size, centred on a 200 by 200 black
    ''' square, and uses that as the thumbnail. For example, PointSize 36 gives 18 point, drawn at x
    ''' = 100 minus half the measured width.
    ''' </summary>
    Public Sub CreateCaptionSlide()
        Dim DiagramImage As New Bitmap(200, 200)
        Dim DiagramGraphics As Graphics = Graphics.FromImage(DiagramImage)
        DiagramGraphics.Clear(Color.Black)
        Dim Font As New Font(CaptionFont, PointSize \ 2, FontStyle.Italic)
        Dim StringSize As SizeF = DiagramGraphics.MeasureString(Caption, Font)
        DiagramGraphics.DrawString(Caption, Font, Brushes.LightGray, 100 - CLng(StringSize.Width) \ 2, 100 - CLng(StringSize.Height) \ 2)
        CreateThumbnail(DiagramImage)
        DiagramGraphics.Dispose() : Font.Dispose() : DiagramImage.Dispose()
    End Sub

    ''' <summary>
    ''' Fits the image inside picSlide while keeping its shape. With picSlide 160 by 120, an 800 by
    ''' 400 image gets factor 0.2, giving 160 by 80. A 400 by 800 image would be 160 high at 0.2, so
    ''' the factor drops to 0.15, giving 60 by 120. The old thumbnail is disposed before it is
    ''' replaced.
    ''' </summary>
    Private Sub CreateThumbnail(ByVal Image)
        Dim Factor As Double = picSlide.Width / Image.Width
        If Image.Height * Factor > picSlide.Height Then Factor = picSlide.Height / Image.Height
        If picSlide.Image IsNot Nothing Then picSlide.Image.Dispose()
        picSlide.Image = Image.GetThumbnailImage(Image.Width * Factor, Image.Height * Factor, Nothing, System.IntPtr.Zero)
    End Sub

    ''' <summary>
    ''' With Aspect "Show all" the whole image fits the screen; with "Fill screen" it covers the
    ''' screen. Either way Pan receives a mode; any other Aspect leaves ZfactorStart as it was and
    ''' Pan at 0.
    ''' </summary>
    Public Sub SetDefaultFactors()
        Interval1 = My.Settings.Interval1 * 1000
        Interval2 = My.Settings.Interval2 * 1000
        Interval3 = My.Settings.Interval3 * 1000
        Dim Pan As Integer = 0

        Select Case My.Settings.Aspect
            Case "Show all"
                ZfactorStart = ZFactorMin(Pan)
            Case "Fill screen"
                ZfactorStart = ZFactorMax(True, Pan)
        End Select

        ZfactorFinish = ZfactorStart

        ' Mode 0 is a still, centred picture. Mode 1 pans left to right and mode 2 top to bottom,
        ' both at covering scale. Mode 3 zooms out from covering to fitting, and mode 4 zooms in.
        Select Case Pan
            Case 0
                OriginStart = FindCentreStart()
                OriginFinish = FindCentreFinish()

            Case 1
                ZfactorStart = ZFactorMax(False, 0)
                ZfactorFinish = ZfactorStart
                OriginStart = FindLeftStart()
                OriginFinish = FindRightFinish()

            Case 2
                ZfactorStart = ZFactorMax(False, 0)
                ZfactorFinish = ZfactorStart
                OriginStart = FindTopStart()
                OriginFinish = FindBottomFinish()

            Case 3
                ZfactorStart = ZFactorMax(False, 0)
                ' Called without an argument, so its pan result is discarded.
                ZfactorFinish = ZFactorMin()
                OriginStart = FindCentreStart()
                OriginFinish = FindCentreFinish()

            Case 4

                ZfactorStart = ZFactorMin()
                ZfactorFinish = ZFactorMax(False, 0)
                OriginStart = FindCentreStart()
                OriginFinish = FindCentreFinish()

        End Select

        ' Must follow the origin settings, because SetInterval2 measures the move between them.
        SetPanFlag()
    End Sub

    Private Function FindLeftStart() As Point
        Return New Point(0, CLng((ScreenSize.Height - ImageHeight * ZfactorStart) / 2))
    End Function

    Private Function FindRightFinish() As Point
        Dim X As Integer
        Dim Y As Integer

        ' With WsFactor at 1 this is screen width minus scaled width, which puts the image's right
        ' edge on the screen's right edge.
        X = (ScreenSize.Width - (ImageWidth / WsFactor) * ZfactorFinish) * WsFactor
        Y = (CLng((ScreenSize.Height - ImageHeight * ZfactorFinish) / 2))
        Return New Point(X, Y)
    End Function

    Private Function FindTopStart() As Point
        Dim X As Integer
        Dim Y As Integer

        X = CLng((ScreenSize.Width - (ImageWidth / WsFactor) * ZfactorStart) * WsFactor / 2)
        Y = 0
        Return New Point(X, Y)
    End Function

    Private Function FindBottomFinish() As Point
        Dim X As Integer
        Dim Y As Integer

        X = CLng((ScreenSize.Width - (ImageWidth / WsFactor) * ZfactorStart) * WsFactor / 2)
        ' Aligns the image's bottom edge with the bottom of the screen.
        Y = CLng(ScreenSize.Height - ImageHeight * ZfactorFinish)
        Return New Point(X, Y)
    End Function

    Public Function FindCentreStart() As Point
        Dim X As Integer
        Dim Y As Integer

        ' Example with WsFactor 1: a 1920 by 1080 screen and a 1000 by 500 image at 1.92 give X =
        ' 0 and Y = (1080 - 960) / 2 = 60.
        X = CLng((ScreenSize.Width - (ImageWidth / WsFactor) * ZfactorStart) * WsFactor / 2)
        Y = CLng((ScreenSize.Height - ImageHeight * ZfactorStart) / 2)
        Return New Point(X, Y)
    End Function

    Public Function FindCentreFinish() As Point
        Dim X As Integer
        Dim Y As Integer

        X = CLng((ScreenSize.Width - (ImageWidth / WsFactor) * ZfactorFinish) * WsFactor / 2)
        Y = CLng((ScreenSize.Height - ImageHeight * ZfactorFinish) / 2)
        Return New Point(X, Y)
    End Function

    ''' <summary>
    ''' Largest scale that shows the whole image. Example with WsFactor 1 on 1920 by 1080: a 4000 by
    ''' 1000 image gets 0.48 and is only 480 high, so pan is 1. A 500 by 2000 image is limited to
    ''' 0.54, making it 270 wide, under a third of the width, so pan is 2; the later test takes
    ''' precedence.
    ''' </summary>
    Public Function ZFactorMin(Optional ByRef pan As Integer = 0) As Double
        pan = 0
        Dim f As Double = (ScreenSize.Width / (ImageWidth / WsFactor))
        If ImageHeight * f > ScreenSize.Height Then f = ScreenSize.Height / ImageHeight
        If ImageHeight * f < ScreenSize.Height / 2 Then
            pan = 1
        End If
        If ImageWidth * f < ScreenSize.Width / 3 Then
            pan = 2
        End If
        Return f
    End Function
    ''' <summary>
    ''' Smallest scale that covers the screen. When f is True, the height is capped at the screen
    ''' height if it would exceed two screen heights. Any width over 1.25 screens also passes the
    ''' earlier two-screen test, so such images end with mode 3 or 4.
    ''' </summary>
    Public Function ZFactorMax(ByVal f As Boolean, Optional ByRef pan As Integer = 0) As Double
        pan = 0
        Dim Scale As Double = (ScreenSize.Width / (ImageWidth / WsFactor))
        If ImageHeight * Scale < ScreenSize.Height Then Scale = ScreenSize.Height / ImageHeight
        If f And ImageHeight * Scale > 2 * ScreenSize.Height Then Scale = ScreenSize.Height / ImageHeight
        If ImageWidth * Scale > ScreenSize.Width * 2 Then pan = 1
        ' Next(2) returns 0 or 1.
        If ImageWidth * Scale > ScreenSize.Width * 1.25 Then pan = 3 + randomnumber.Next(2)
        Return Scale
    End Function

    ''' <summary>
    ''' Blank slides never pan and have a main interval of zero.
    ''' </summary>
    Public Sub SetPanFlag()
        If Type = "BLANK" Then
            PanFlag = False
            Interval2 = 0
        Else
            SetInterval2()
        End If
    End Sub

    Public Sub SetInterval2()
        ' The square root of the zoom ratio, inverted when below 1 so zooming in and out count
        ' alike. Example: start 2 and finish 0.5 give a ratio of 4 and a result of 2.
        Dim ZFactorTemp As Double = Sqrt(ZfactorStart / ZfactorFinish)
        Dim Distance As Integer
        If ZFactorTemp < 1 Then ZFactorTemp = 1 / ZFactorTemp
        Distance = distancemoved()
        ' Movement counts when the centre travels over 200 pixels or the scale ratio exceeds about
        ' 1.21.
        PanFlag = (Distance > 200) Or (ZFactorTemp > 1.1)
        Interval2 = My.Settings.Interval2 * 1000
        If PanFlag Then
            ' Example: setting 5 gives 5000. ZFactorTemp 2 at ZoomSpeed 100 adds 8000, and a
            ' distance of 300 at PanSpeed 100 adds 3000, for 16000, which rounding leaves
            ' unchanged.
            Interval2 = Interval2 + 4000 * ZFactorTemp * 100 / My.Settings.ZoomSpeed
            Interval2 = Interval2 + 10 * Distance * 100 / My.Settings.PanSpeed
        End If
        ' Rounded down to a whole half second.
        Interval2 = 500 * (Interval2 \ 500)
    End Sub

    ''' <summary>
    ''' Clamps a into the range b to c.
    ''' </summary>
    Private Function limit(ByVal a, ByVal b, ByVal c)
        If a < b Then Return b
        If a > c Then Return c
        Return a
    End Function

    ''' <summary>
    ''' Pixel distance between the image centre at the start and at the finish, where each centre is
    ''' the origin plus half the scaled size.
    ''' </summary>
    Private Function distancemoved()
        Dim X1 As Double = OriginStart.X + (ImageWidth / 2) * ZfactorStart
        Dim X2 As Double = OriginFinish.X + (ImageWidth / 2) * ZfactorFinish
        Dim Y1 As Double = OriginStart.Y + (ImageHeight / 2) * ZfactorStart
        Dim Y2 As Double = OriginFinish.Y + (ImageHeight / 2) * ZfactorFinish
        Return Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2)
    End Function

    ''' <summary>
    ''' Type is set before Filename because the setter branches on it; the name "New" produces a
    ''' placeholder slide.
    ''' </summary>
    Sub New(ByVal Typ As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Type = Typ
        Filename = "New"
    End Sub
#Region " Control Events"
    Private Sub Control_MouseDown(ByVal sender As Object, _
                      ByVal e As System.Windows.Forms.MouseEventArgs) _
                      Handles picSlide.MouseDown
        ' Get the Control object that was clicked.
        Dim ctrl As Control = DirectCast(sender, Control)
        ' Adding the picture's offset turns coordinates within picSlide into coordinates within
        ' the slide control.
        Dim e1 As MouseEventArgs = New MouseEventArgs(e.Button, _
            e.Clicks, e.X + ctrl.Left, e.Y + ctrl.Top, e.Delta)

        ' Send a MouseDown event with revised mouse coordinates.
        RaiseEvent SlideMouseDown(Me, e1)

    End Sub

#End Region

    Public Sub SelectSlide(ByVal f)
        SelectFlag = f
        DrawSlide()
    End Sub

    ''' <summary>
    ''' Panel1 is white when the slide is enabled and grey when not. Panel2 turns red when the slide
    ''' is selected, which overrides the enabled colour; otherwise it matches Panel1.
    ''' </summary>
    Public Sub DrawSlide()

        lblFilename.Text = ShortFileName
        LblCaption.Text = Caption
        If EnableFlag Then
            Panel1.BackColor = Color.White
        Else
            Panel1.BackColor = Color.LightGray
        End If

        If SelectFlag Then
            Panel2.BackColor = Color.Red
        Else
            If EnableFlag Then
                Panel2.BackColor = Color.White
            Else
                Panel2.BackColor = Color.LightGray
            End If
        End If
    End Sub

End Class
