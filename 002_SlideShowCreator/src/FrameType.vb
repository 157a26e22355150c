''' <summary>
''' Plays one slide in three timed phases and then moves the shared CurrentSlide on. Timer1 fades
''' the form in over fadetime and holds it for pausetime. Timer2 then zooms and pans the picture box
''' from the slide's start values to its finish values over its Duration, and holds again. Timer3
''' fades the form out, picks the next enabled slide and raises Finished. The phases share starttime
''' and elapsedtime, and each hand-off resets them to the current tick count and zero. Loading only
''' places the image; Start must be called to enable Timer1.
''' </summary>
Public Class FrameType
    ''' <summary>
    ''' elapsedtime sums millisecond tick deltas since the current phase began; starttime is the
    ''' last tick seen.
    ''' </summary>
    Private starttime As Integer
    Private elapsedtime As Integer
    Private z1, z2 As Double
    Private pixelheight, pixelwidth As Integer
    Private ox1, ox2, oy1, oy2 As Integer
    Public Event Finished()

    Public Declare Auto Function GetAsyncKeyState Lib "user32.dll" (ByVal key As System.Windows.Forms.Keys) As Short

    ''' <summary>
    ''' Any key press ends the whole show rather than moving to another slide.
    ''' </summary>
    Private Sub FrameType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        MainWindow.TerminateSlideShow()
    End Sub

    Private Sub FrameType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        elapsedtime = 0
        starttime = My.Computer.Clock.TickCount
        GetSlide()
    End Sub

    Public Sub Start()
        elapsedtime = 0
        starttime = My.Computer.Clock.TickCount
        GetSlide()
        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        ' A left click marks a backward move. Either button stops the running phase and restarts
        ' Timer3 from zero, so its first tick chooses a new slide.
        Select Case e.Button
            Case MouseButtons.Left
                BackOneSlide = True
                Timer1.Enabled = False
                Timer2.Enabled = False
                Timer3.Enabled = True
                starttime = My.Computer.Clock.TickCount
                elapsedtime = 0
            Case MouseButtons.Right
                BackOneSlide = False
                Timer1.Enabled = False
                Timer2.Enabled = False
                Timer3.Enabled = True
                starttime = My.Computer.Clock.TickCount
                elapsedtime = 0
        End Select
    End Sub

    Public Sub GetSlide()
        Dim s As Slide
        s = CurrentSlide
        ' Only horizontal values are multiplied by WsFactor; heights and Y origins stay unscaled.
        pixelwidth = CInt(s.bmBitMap.Width * WsFactor)
        pixelheight = s.bmBitMap.Height

        ox1 = CInt(s.OriginStart.X * WsFactor)
        oy1 = s.OriginStart.Y

        ox2 = CInt(s.OriginFinish.X * WsFactor)
        oy2 = s.OriginFinish.Y


        z1 = s.ZfactorStart
        z2 = s.ZfactorFinish
        ' Releases the previous image before loading the next one.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Image.FromFile(s.FileName)

        PictureBox1.Height = CInt(pixelheight * z1)
        PictureBox1.Width = CInt(pixelwidth * z1)
        PictureBox1.Location = New Point(ox1, oy1)
        PictureBox1.Refresh()

        BackOneSlide = False
    End Sub

    Private Function Inter(ByVal a, ByVal b, ByVal f)
        ' Linear interpolation, so a=100, b=300 and f=0.5 give 200.
        Return a + f * (b - a)
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim fr As Double
        Dim timenow As Integer = My.Computer.Clock.TickCount

        elapsedtime = elapsedtime + (timenow - starttime)
        starttime = timenow

        Select Case True
            ' With fadetime 2000, an elapsed time of 500 gives opacity 0.25. From 2000 to 3000 the
            ' slide holds, and then Timer2 takes over.
            Case elapsedtime < fadetime
                fr = elapsedtime / fadetime
                Me.Opacity = fr
            Case elapsedtime < (fadetime + pausetime)
            Case Else
                Timer1.Enabled = False
                Timer2.Enabled = True
                starttime = My.Computer.Clock.TickCount
                elapsedtime = 0
        End Select
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Dim Timenow As Integer = My.Computer.Clock.TickCount
        Dim fr As Double, z As Double

        elapsedtime = elapsedtime + (Timenow - starttime)
        starttime = Timenow

        Select Case True
            Case elapsedtime < CurrentSlide.Duration
                ' Without PanFlag the image keeps its start size and position.
                If CurrentSlide.PanFlag Then
                    fr = elapsedtime / CurrentSlide.Duration
                    z = Inter(z1, z2, fr)
                    PictureBox1.Height = CInt(pixelheight * z)
                    PictureBox1.Width = CInt(pixelwidth * z)
                    PictureBox1.Location = New Point(CInt(Inter(ox1, ox2, fr)), CInt(Inter(oy1, oy2, fr)))
                    PictureBox1.Refresh()

                End If
            Case elapsedtime < CurrentSlide.Duration + pausetime
            Case Else
                ' Spins while the middle mouse button reads as held, keeping the slide on screen
                ' until it is released.
                Do
                Loop While GetAsyncKeyState(Keys.MButton) <> 0
                Timer2.Enabled = False
                Timer3.Enabled = True
                starttime = My.Computer.Clock.TickCount
                elapsedtime = 0
        End Select
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim fr As Double

        ' Deal with finishing
        If (Not testing And elapsedtime = 0) AndAlso FindNextSlide() Then
            RaiseEvent Finished()
        End If

        ' Deal with fading
        Dim timenow As Integer = My.Computer.Clock.TickCount
        elapsedtime = elapsedtime + (timenow - starttime)
        starttime = timenow
        If elapsedtime < fadetime Then
            ' An elapsed time of 500 out of 2000 gives opacity 0.75.
            fr = (fadetime - elapsedtime) / fadetime
            Me.Opacity = fr
        Else
            Me.Opacity = 0

            ' In testing mode the show ends after a single fade-out.
            If Not testing Then
                Timer3.Enabled = False
                elapsedtime = 0
            Else
                MainWindow.TerminateSlideShow()
            End If
        End If
    End Sub

    Private Function FindNextSlide()
        Dim gap, smallestgap As Integer

        Dim s, s0 As Slide
        s = CurrentSlide
        smallestgap = 9999999

        For Each cl As Control In MainWindow.pnlSlides.Controls
            If cl.GetType Is GetType(Slide) Then
                s0 = CType(cl, Slide)
                ' From index 3, with slides 1, 4 and 6 enabled, forward gaps are -2, 1 and 3, so
                ' index 4 wins. Backward they flip to 2, -1 and -3, so index 1 wins.
                gap = s0.Index - CurrentSlide.Index
                If BackOneSlide Then
                    gap = -gap
                End If
                If s0.bEnabled And gap > 0 And gap < smallestgap Then
                    s = s0
                    smallestgap = gap
                End If
            End If
        Next
        BackOneSlide = False
        ' If the 9999999 sentinel survives, no candidate was found and CurrentSlide stays
        ' unchanged.
        If smallestgap < 9999999 Then
            CurrentSlide = s
            Return True
        Else
            Return False
        End If
    End Function



End Class
