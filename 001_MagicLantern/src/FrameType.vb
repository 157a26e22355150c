''' <summary>
''' Shows one slide full screen, either a caption card, a still image that can pan and zoom, or a
''' movie played through mMediaControl, and moves it through a timer-driven sequence of phases.
''' Start loads CurrentSlide with GetSlide, resets the clock and enables Timer1. Each tick then
''' walks phase 1 (fade in), 2, 3 (pan over Interval2), 4, 5 (optional pause, look for the next
''' slide) and 6 (fade out) until the frame rests at phase 0. Keys and mouse clicks jump straight to
''' phase 5 and set BackOneSlide for the direction. Pause and direction flags live in the shared
''' GlobalVars module.
''' </summary>
Public Class FrameType
    'global to frame
    Dim oldnow As Integer
    ''' <summary>
    ''' Milliseconds spent in the current phase, built from tick-count differences against oldnow
    ''' and reset to 0 on each phase change.
    ''' </summary>
    Dim elapsedtime As Integer

    ''' <summary>
    ''' Current step of the slide: 0 idle, 1 fade in, 2 Interval1 wait, 3 Interval2 with pan, 4
    ''' Interval3 wait, 5 pause or advance, 6 fade out.
    ''' </summary>
    Dim phase As Integer = 0

    Dim showingmovie As Boolean

    ''' <summary>
    ''' z is the current zoom and z1, z2 are its start and end values; PictureBox1's size is the
    ''' slide's pixel size times z.
    ''' </summary>
    Dim z, z1, z2 As Double
    Dim pixelheight, pixelwidth As Integer
    ''' <summary>
    ''' ox, oy is PictureBox1's on-screen top-left; ox1/oy1 and ox2/oy2 are the pan's start and end
    ''' origins.
    ''' </summary>
    Dim ox, oy, ox1, ox2, oy1, oy2 As Integer
    Dim mousex, mousey As Integer
    ''' <summary>
    ''' Set while dragging, so the MouseClick that follows the button release is swallowed instead
    ''' of changing the slide.
    ''' </summary>
    Dim DragInProgress As Boolean = False

    Public Event Finished()

    Private Sub FrameType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' p is the phase to begin at. Arming PauseOnceFlag lets a slide's PauseFlag pause it once in
    ''' phase 5. Resetting oldnow keeps the first tick from counting time from before Start.
    ''' </summary>
    Public Sub Start(ByVal p As Object)      'fade in from black
        Call GetSlide()
        oldnow = My.Computer.Clock.TickCount
        elapsedtime = 0
        phase = p
        PauseOnceFlag = True
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Hides the frame, releases the image and stops the timer, so no further phases run until
    ''' Start is called again.
    ''' </summary>
    Public Sub Finish()
        Me.Opacity = 0
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        Timer1.Enabled = False
    End Sub

    Private Sub FrameType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Space
                ' Pausing is refused before phase 2, which means during fade-in or while idle.
                If phase > 1 Then
                    Paused = Not Paused
                End If
                If showingmovie Then
                    If Paused Then
                        mMediaControl.mediaPause()
                    Else
                        mMediaControl.mediaPlay(-1, -1)
                    End If
                End If
                Exit Select
            Case Keys.Right
                ' A slide already fading out has moved the show on, so phase 5 must not run twice.
                If phase = 6 Then Exit Select
                If showingmovie Then mMediaControl.mediaClose()
                ' Forward skip: clearing Paused and PauseOnceFlag lets phase 5 move on at once
                ' instead of pausing, and any running movie is closed first.
                BackOneSlide = False
                Paused = False
                PauseOnceFlag = False
                elapsedtime = 0
                phase = 5
                Exit Select
            Case Keys.Left
                ' Mirrors Right but sets BackOneSlide; GetSlide clears that flag again at its end.
                If phase = 6 Then Exit Select
                If showingmovie Then mMediaControl.mediaClose()
                BackOneSlide = True
                Paused = False
                PauseOnceFlag = False
                elapsedtime = 0
                phase = 5
                Exit Select
            Case Else
                MainWindow.KeyPressed(e.KeyCode)
        End Select
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
       Me.MouseClick, PictureBox1.MouseClick, Label1.MouseClick, Label2.MouseClick
        If DragInProgress Then
            DragInProgress = False
            Exit Sub
        End If
        ' Clicks on the form itself are turned into PictureBox1-relative coordinates by
        ' subtracting its origin, while label coordinates are kept as they are.
        If (sender Is Me) Then
            mousex = e.X - ox
            mousey = e.Y - oy
        Else
            mousex = e.X
            mousey = e.Y
        End If

        ' Clicks act only in phases 2 to 4: left goes back a slide, right goes forward and middle
        ' toggles pause.
        If phase < 2 Or phase > 4 Then Exit Sub
        Select Case e.Button
            Case MouseButtons.Left
                BackOneSlide = True
                Paused = False
                PauseOnceFlag = False
                elapsedtime = 0
                phase = 5
            Case MouseButtons.Right
                BackOneSlide = False
                Paused = False
                PauseOnceFlag = False
                elapsedtime = 0
                phase = 5
            Case MouseButtons.Middle
                Paused = Not Paused
                If showingmovie Then If Paused Then mMediaControl.mediaPause() Else mMediaControl.mediaPlay(-1, -1)
        End Select


    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel, Me.MouseWheel
        Dim factor As Double

        ' Zoom works only while paused. The origin shifts so the screen centre stays over the same
        ' image point: with width 1920, ox 0 and factor 1.1, ox becomes -96.
        If Not Paused Then Return

        If e.Delta > 0 Then
            factor = 1.1
        Else
            factor = 1 / 1.1
        End If
        z = z * factor
        ox = factor * ox - ScreenSize.Width * (factor - 1) / 2
        oy = factor * oy - ScreenSize.Height * (factor - 1) / 2
        PictureBox1.Height = pixelheight * z
        PictureBox1.Width = pixelwidth * z
        PictureBox1.Location = New Point(ox, oy)
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles PictureBox1.MouseMove
        If Not Paused Then Return
        Select Case e.Button
            ' With no button held, this records the cursor position in PictureBox1, and a drag
            ' moves the box by the offset from that point. Because e.X is relative to the moving
            ' box, the anchor stays valid.
            Case MouseButtons.None
                mousex = e.X
                mousey = e.Y
            Case MouseButtons.Left
                ox = ox + e.X - mousex
                oy = oy + e.Y - mousey
                PictureBox1.Location = New Point(ox, oy)
                PictureBox1.Refresh()
                DragInProgress = True
            Case Else
                Exit Select

        End Select
    End Sub

    Sub GetSlide()

        ' Any previous movie is closed before the new slide is set up.
        mMediaControl.mediaClose()

        Dim x As Integer
        Dim y As Integer
        Dim S As SlideType = CurrentSlide
        Label1.Text = S.Caption
        Label1.Font = New Drawing.Font(CaptionFont, S.PointSize, FontStyle.Italic)
        ' Centres the caption horizontally, 50 pixels above the bottom edge, using the width read
        ' after the new text and font are assigned.
        x = (ScreenSize.Width - Label1.Width) / 2
        y = ScreenSize.Height - Label1.Height - 50
        Label1.Location = New Point(x, y)
        showingmovie = False

        Select Case S.Type
            Case "BLANK"
                ' A blank slide shows its caption alone, vertically centred, whatever ShowCaption
                ' says.
                PictureBox1.Hide()
                y = (ScreenSize.Height - Label1.Height) / 2
                Label1.Location = New Point(x, y)
                Label1.Show()
            Case "IMAGE"
                ' set up pixelwidth and pixel height to use for all pan and full screen operations
                pixelwidth = S.ImageWidth / WsFactor
                pixelheight = S.ImageHeight
                ' scale these for screen width
                ox1 = S.OriginStart.X / WsFactor
                oy1 = S.OriginStart.Y
                ox2 = S.OriginFinish.X / WsFactor
                oy2 = S.OriginFinish.Y
                z1 = S.ZfactorStart
                z2 = S.ZfactorFinish
                ' The pan begins at the start origin and zoom, and phase 3 interpolates towards
                ' the finish values.
                ox = ox1
                oy = oy1
                z = z1
                PictureBox1.Height = pixelheight * z1
                PictureBox1.Width = pixelwidth * z1
                PictureBox1.Location = New Point(ox1, oy1)
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                ' Copying the bitmap and disposing the one loaded from disk keeps the image file
                ' from staying open while it is shown.
                Using b As Bitmap = New Bitmap(S.Filename)
                    PictureBox1.Image = New Bitmap(b)
                End Using

                y = ScreenSize.Height - Label1.Height - 50
                Label1.Location = New Point(x, y)
                If ShowCaption Then Label1.Show() Else Label1.Hide()
                PictureBox1.Refresh()
                PictureBox1.Show()
            Case "MOVIE"
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                PictureBox1.Image = Nothing
                If ShowCaption Then Label1.Show() Else Label1.Hide()
                mMediaControl.mediaOpen(S.Filename, PictureBox1.Handle.ToString)

                ' For movies, Interval2 becomes the media length, so phase 3 lasts as long as the
                ' movie.
                CurrentSlide.Interval2 = mMediaControl.mediaGetLength

                Dim r As Rectangle = mMediaControl.mediaGetDimentions
                ' Fits to screen width, else to height, and never enlarges: a 2560x1920 movie on
                ' 1920x1080 gives 0.75, then 1440 > 1080 gives 0.5625, size 1440x1080 at x 240.
                Dim scalefactor As Double = ScreenSize.Width / r.Width
                If scalefactor * r.Height > ScreenSize.Height Then scalefactor = ScreenSize.Height / r.Height
                If scalefactor > 1 Then scalefactor = 1
                PictureBox1.Size = New Size(scalefactor * r.Width, scalefactor * r.Height)
                x = (ScreenSize.Width - PictureBox1.Width) / 2
                y = (ScreenSize.Height - PictureBox1.Height) / 2
                PictureBox1.Location = New Point(x, y)
                mMediaControl.mediaSetDimentions(0, 0, PictureBox1.Width, PictureBox1.Height)
                PictureBox1.Show()
                showingmovie = True


        End Select

        BackOneSlide = False

    End Sub

    ''' <summary>
    ''' Linear interpolation from a to b by f: a 1, b 1.5 and f 0.4 give 1.2. Late-bound Object
    ''' arithmetic serves both Double zooms and Integer origins.
    ''' </summary>
    Private Function Inter(ByVal a As Object, ByVal b As Object, ByVal f As Object) As Object
        Return a + f * (b - a)
    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim fraction As Double
        Dim interval As Integer
        Dim newnow As Integer = My.Computer.Clock.TickCount


        ' Label2 is shown exactly while Paused is set, refreshed on every tick.
        If Paused Then
            Label2.Show()
        Else
            Label2.Hide()
        End If
        ' Converts FadeTime in seconds to milliseconds: FadeTime 2 gives 2000, so 500 ms into
        ' phase 1 the opacity is 0.25.
        interval = My.Settings.FadeTime * 1000

        Select Case phase

            Case 1  ' about to fade in; starting fadeintime
                elapsedtime = elapsedtime + (newnow - oldnow)
                fraction = CDbl(elapsedtime) / interval

                ' Opacity peaks at 0.99, not 1. A movie's opacity is left alone, and the movie
                ' starts playing once the fade time has passed.
                If fraction >= 1 Then
                    fraction = 0.99
                    elapsedtime = 0
                    phase = 2
                    If showingmovie Then
                        mMediaControl.mediaPlay(-1, -1)
                    Else
                        Me.Opacity = fraction
                    End If
                Else
                    If Not showingmovie Then Me.Opacity = fraction
                    Exit Select
                End If


            Case 2  ' waiting for interval 1
                ' Sets full opacity even when the frame started directly in phase 2. This wait
                ' keeps counting while paused.
                If Not showingmovie Then Me.Opacity = 0.99

                elapsedtime = elapsedtime + (newnow - oldnow)

                If elapsedtime > CurrentSlide.Interval1 Then
                    elapsedtime = 0
                    phase = 3
                End If

                Exit Select

            Case 3 ' waiting for interval 2
                ' Paused freezes both the pan and the Interval2 count. An Interval2 of 0 jumps
                ' straight to the end position.
                If Paused Then Exit Select
                elapsedtime = elapsedtime + (newnow - oldnow)
                If CurrentSlide.Interval2 = 0 Then
                    fraction = 1
                Else
                    fraction = CDbl(elapsedtime) / CurrentSlide.Interval2
                End If
                If CurrentSlide.PanFlag Then
                    z = Inter(z1, z2, fraction)
                    PictureBox1.Height = pixelheight * z
                    PictureBox1.Width = pixelwidth * z
                    ox = Inter(ox1, ox2, fraction)
                    oy = Inter(oy1, oy2, fraction)
                    PictureBox1.Location = New Point(ox, oy)
                    PictureBox1.Refresh()
                End If

                If fraction >= 1 Then
                    elapsedtime = 0
                    phase = 4
                End If

                Exit Select

            Case 4 ' waiting for interval 3
                If Paused Then Exit Select
                elapsedtime = elapsedtime + (newnow - oldnow)
                If elapsedtime > CurrentSlide.Interval3 Then
                    elapsedtime = 0
                    phase = 5
                End If

                Exit Select

            Case 5 ' about to pause
                ' PauseOnceFlag limits the slide's PauseFlag to a single pause, and the frame
                ' stays in phase 5 until it is unpaused.
                If CurrentSlide.PauseFlag And PauseOnceFlag Then
                    Paused = True
                    PauseOnceFlag = False
                End If
                If Not Paused Then
                    ' A next slide found starts in the other frame while this one fades out.
                    If Not testing AndAlso MainWindow.FindNextSlide Then
                        RaiseEvent Finished()
                    End If
                    elapsedtime = 0
                    phase = 6
                End If
                Exit Select

            Case 6  'fading out starting fadeouttime
                elapsedtime = elapsedtime + (newnow - oldnow)
                ' Counts opacity down from 1: FadeTime 2 with 500 ms elapsed gives 0.75. Movies
                ' are not faded, only blanked at the end.
                fraction = CDbl(interval - elapsedtime) / interval
                If fraction >= 1 Then fraction = 0.99
                If fraction > 0 Then
                    If Not showingmovie Then Me.Opacity = fraction
                Else
                    Me.Opacity = 0
                    If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                    PictureBox1.Image = Nothing
                    ' In testing mode the frame sends Escape to MainWindow instead of stopping its
                    ' own timer.
                    If testing Then
                        MainWindow.KeyPressed(Keys.Escape)
                    Else
                        Timer1.Enabled = False
                        elapsedtime = 0
                        phase = 0
                    End If
                End If
                Exit Select

        End Select

        ' Updated on every tick in every phase, so each tick adds only the time since the previous
        ' one.
        oldnow = newnow

    End Sub

End Class
