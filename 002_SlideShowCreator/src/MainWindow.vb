' Runs the editor window of a slide show. Image files become Slide controls in a horizontal strip.
' For the selected slide, the user sets a start and a finish framing (a zoom factor and a top-left
' origin in screen pixels) in two previews drawn at one fifth of screen scale. Every drag, wheel
' turn or reset button writes into CurrentSlide and then calls SetPanFlag, which derives the pan
' flag and the duration from the two framings. Slides are ordered by their Index field, and
' RepositionSlides must run after indexes change to place them. Playback shows Background and two
' frame forms whose Finished events start each other in turn, and LoadSlideShow reads back the
' line format that the save handler writes.
Imports System.IO

Public Class MainWindow

    ''' <summary>
    ''' Left margin of the first slide in the strip, also used as the panel's horizontal auto-scroll
    ''' margin.
    ''' </summary>
    Private Const Gutter As Integer = 8
    ''' <summary>
    ''' Horizontal step between slides: the slide with Index k sits at (k - 1) * 128 + 8, and drop
    ''' gaps are counted in the same steps.
    ''' </summary>
    Private Const SlideSpace As Integer = 128

    Private StartPos As Point              ' Starting position for drag operations
    Private DraggingStart As Boolean = False     ' Flags for whether we are dragging
    Private DraggingFinish As Boolean = False

    Private ScreenSize As Size
    Private Const ScaleFactor As Double = 5.0    ' Factor to scale the monitor size compared with the images on the backgound form - 5 is about 1/5

    ''' <summary>
    ''' The two playback frames; their Finished events are hooked up with AddHandler in
    ''' MainWindow_Load rather than with Handles clauses.
    ''' </summary>
    Private WithEvents FrameA As New FrameType
    Private WithEvents FrameB As New FrameType

    ''' <summary>
    ''' Index of the gap where a right-button drag would drop a slide, drawn as a black bar by
    ''' pnlSlides_Paint; -1 means no drag and no bar. PreviousCursorPos lets the drag loop repaint
    ''' only when the gap changes.
    ''' </summary>
    Private CursorPos As Integer
    Private PreviousCursorPos As Integer
    ''' <summary>
    ''' Win32 key state query used by the drag loop; any nonzero result, read as True, keeps the
    ''' loop running.
    ''' </summary>
    Public Declare Auto Function GetAsyncKeyState Lib "user32.dll" (ByVal key As System.Windows.Forms.Keys) As Short

    Public Sub New()
        InitializeComponent()

        ' The screen size menu items have no Handles clauses, so their clicks are wired here.
        AddHandler X900ToolStripMenuItem.Click, AddressOf X900ToolStripMenuItem_Click
        AddHandler X900WideToolStripMenuItem.Click, AddressOf X900WideToolStripMenuItem_Click
        AddHandler X800ToolStripMenuItem.Click, AddressOf X800ToolStripMenuItem_Click
        AddHandler X800WideToolStripMenuItem.Click, AddressOf X800WideToolStripMenuItem_Click
        AddHandler X768ToolStripMenuItem.Click, AddressOf X768ToolStripMenuItem_Click
        AddHandler X768WideToolStripMenuItem.Click, AddressOf X768WideToolStripMenuItem_Click
    End Sub

    Private Sub MainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Start at 1440 x 900 with a widescreen factor of 1.0; the screen size menu and
        ' LoadSlideShow can change both later.
        ScreenSize.Width = 1440
        ScreenSize.Height = 900
        WsFactor = 1.0
        ChangeScreenSize()

        pnlSlides.AutoScrollMargin = New Size(Gutter, 0)
        RepositionSlides()

        ' -1 means no drop gap, so pnlSlides_Paint draws nothing until a drag starts.
        CursorPos = -1
        PreviousCursorPos = -1

        ' Each frame's Finished event starts the other, so after ShowFrames starts FrameA the two
        ' alternate; TerminateSlideShow disables their timers and hides them.
        AddHandler FrameA.Finished, AddressOf StartB
        AddHandler FrameB.Finished, AddressOf StartA
    End Sub

    Private Sub StartA()
        FrameA.Start()
    End Sub
    Private Sub StartB()
        FrameB.Start()
    End Sub

    Public Sub TerminateSlideShow()
        ' Reselecting the current slide redraws both previews and reloads the check box and
        ' duration spinner from it.
        SetCurrentSlide(CurrentSlide)
        ' Hidden frames would go on through the show and move CurrentSlide on.
        FrameA.Timer1.Enabled = False : FrameA.Timer2.Enabled = False : FrameA.Timer3.Enabled = False
        FrameB.Timer1.Enabled = False : FrameB.Timer2.Enabled = False : FrameB.Timer3.Enabled = False
        FrameA.Hide()
        FrameB.Hide()
        Background.Hide()
        ' Clears the test flag so the next run is a normal play unless Test_Click sets it again.
        testing = False
    End Sub


    Private Sub ChangeScreenSize()
        ' Preview panels are the screen size divided by ScaleFactor, with the width also divided
        ' by WsFactor. At 1.0, 1440 x 900 gives 288 x 180; at 0.9 the width is 1440 / 0.9 / 5 =
        ' 320, a 16:9 panel.
        pnlPhotoStart.Width = CInt(ScreenSize.Width / WsFactor / ScaleFactor)
        pnlPhotoStart.Height = CInt(ScreenSize.Height / ScaleFactor)
        pnlPhotoFinish.Width = CInt(ScreenSize.Width / WsFactor / ScaleFactor)
        pnlPhotoFinish.Height = CInt(ScreenSize.Height / ScaleFactor)

        ' Each panel is centred on a fixed point, (188, 120) and (596, 120). For a 288 x 180 panel
        ' the start panel's Left is 188 - 144 = 44 and its Top is 120 - 90 = 30.
        pnlPhotoStart.Left = CInt(188 - pnlPhotoStart.Width / 2)
        pnlPhotoStart.Top = CInt(120 - pnlPhotoStart.Height / 2)
        pnlPhotoFinish.Left = CInt(596 - pnlPhotoFinish.Width / 2)
        pnlPhotoFinish.Top = CInt(120 - pnlPhotoFinish.Height / 2)

        ' Only the picture boxes are redrawn; the slides' stored zoom factors and origins are not
        ' recomputed for the new size.
        ReDrawPhotoStart()
        ReDrawPhotoFinish()

        Label4.Text = ScreenSize.ToString & "  Widescreen factor =" & Str(WsFactor)

    End Sub

    ' ================================================================
    ' STuff to handle Pan and Zoom
    ' ================================================================
    Private Sub SetDefaultFactors(ByRef thisSlide As Slide)
        ' Set the default parameters - slide is smallest it can be
        thisSlide.ZfactorStart = ZFactorMin(thisSlide)
        ' Start and finish framings begin equal, so a new slide has no zoom and no pan until the
        ' user changes one of them.
        thisSlide.ZfactorFinish = thisSlide.ZfactorStart
        FindCentreStart(thisSlide)
        FindCentreFinish(thisSlide)
    End Sub

    ''' <summary>
    ''' Fits the whole bitmap inside the screen. For 3000 x 2000 on 1440 x 900, the width gives
    ''' 0.48, but 2000 * 0.48 = 960 &gt; 900, so the height gives 0.45 and the picture is 1350 x
    ''' 900. thisSlide is untyped, so its members are found at run time.
    ''' </summary>
    Private Function ZFactorMin(thisSlide) As Double
        ' This function finds the minimum zoom factor that will fill the screen. WSfactor is taken into account
        With thisSlide
            ZFactorMin = ScreenSize.Width / (.bmBitMap.Width * WsFactor)
            If .bmBitMap.Height * ZFactorMin > ScreenSize.Height Then
                ZFactorMin = ScreenSize.Height / .bmBitMap.Height
            End If
        End With
    End Function

    ''' <summary>
    ''' Covers the whole screen. For the same 3000 x 2000 picture, 0.48 stands because 960 is not
    ''' below 900, which gives 1440 x 960 with the extra height cropped.
    ''' </summary>
    Private Function ZFactorMax(thisSlide) As Double
        ' This function finds the zoom factor for Maxed zoom - i.e. make pic fill the screen i.e. maximise zoom
        With thisSlide
            ZFactorMax = ScreenSize.Width / (.bmBitMap.Width * WsFactor)
            If .bmBitMap.Height * ZFactorMax < ScreenSize.Height Then
                ZFactorMax = ScreenSize.Height / .bmBitMap.Height
            End If
        End With
    End Function

    ''' <summary>
    ''' Centre the picture at its zoom factor in the preview's coordinates, which are
    ''' ScreenSize.Width / WsFactor wide and ScreenSize.Height high, as ZFactorMin measures them.
    ''' </summary>
    Private Sub FindCentreStart(ByVal thisSlide As Slide)
        ' At zoom 0.45 on 1440 x 900, the 1350 x 900 picture gets origin ((1440 - 1350) / 2, (900
        ' - 900) / 2) = (45, 0).
        With thisSlide
            .OriginStart.X = CInt((ScreenSize.Width / WsFactor - .bmBitMap.Width * .ZfactorStart) / 2)
            .OriginStart.Y = CInt((ScreenSize.Height - .bmBitMap.Height * .ZfactorStart) / 2)
        End With
    End Sub

    ''' <summary>
    ''' Same centring for the finish framing, using ZfactorFinish.
    ''' </summary>
    Private Sub FindCentreFinish(ByVal thisSlide As Slide)
        With thisSlide
            .OriginFinish.X = CInt((ScreenSize.Width / WsFactor - .bmBitMap.Width * .ZfactorFinish) / 2)
            .OriginFinish.Y = CInt((ScreenSize.Height - .bmBitMap.Height * .ZfactorFinish) / 2)
        End With
    End Sub

    ''' <summary>
    ''' Pressing on the start picture begins a drag; StartPos is recorded in the picture box's own
    ''' coordinates.
    ''' </summary>
    Private Sub picPhotoStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseDown
        If CurrentSlide Is Nothing Then Exit Sub                ' nothing to frame yet
        ' Save current location
        StartPos = e.Location

        ' Set the cursor type
        Cursor.Current = Cursors.Hand

        ' Set the dragging flag
        DraggingStart = True
    End Sub

    Private Sub picPhotoStart_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPhotoStart.MouseEnter
        ' Taking focus when the pointer enters lets wheel input, which Windows Forms sends to the
        ' focused control, reach the preview.
        picPhotoStart.Focus()
    End Sub

    Private Sub picPhotoStart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseMove

        ' While dragging, every move adds the pointer's offset from the press point, in
        ' picture-box pixels, to OriginStart (which is in screen pixels) and then redraws.
        If DraggingStart Then
            ' Set the locations to the current offsets
            With CurrentSlide
                .OriginStart.X += e.Location.X - StartPos.X
                .OriginStart.Y += e.Location.Y - StartPos.Y
            End With
            ReDrawPhotoStart()
        End If
    End Sub

    Private Sub picPhotoStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseUp
        ' Clear the dragging flag

        DraggingStart = False

        ' Set the cursor type
        Cursor.Current = Cursors.Arrow
        ' Release recomputes PanFlag and Duration from the new framing, which replaces any
        ' duration typed in by hand.
        SetPanFlag()

    End Sub
    Private Sub pnlPhotoStart_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPhotoStart.MouseWheel
        ' Handles scroll wheel
        Dim ZfactorOld As Double

        If CurrentSlide Is Nothing Then Exit Sub
        ZfactorOld = CurrentSlide.ZfactorStart
        ' One notch forward (Delta 120) multiplies the zoom by 1.1 and one notch back divides it
        ' by 1.1; a Delta of 240 multiplies by 2.2, and a Delta of 0 leaves the zoom unchanged.
        If e.Delta > 0 Then
            CurrentSlide.ZfactorStart *= e.Delta / 120 * 1.1
        ElseIf e.Delta < 0 Then
            CurrentSlide.ZfactorStart *= -e.Delta / 120 / 1.1
        End If

        ' Adjust origin according to zoom
        With CurrentSlide
            ' The origin moves by half the size change so the picture's centre stays put. The
            ' image is the slide's bitmap, set by SetCurrentSlide: zooming a 3000 px wide picture
            ' from 0.45 to 0.495 adds 3000 * -0.045 / 2 = -67.5 to X, rounded into the integer
            ' Point.
            .OriginStart.X += picPhotoStart.Image.Width * (ZfactorOld - CurrentSlide.ZfactorStart) / 2
            .OriginStart.Y += picPhotoStart.Image.Height * (ZfactorOld - CurrentSlide.ZfactorStart) / 2

        End With

        ReDrawPhotoStart()
        SetPanFlag()
    End Sub

    ''' <summary>
    ''' Begins a drag of the finish framing; StartPos is shared with the start preview.
    ''' </summary>
    Private Sub picPhotoFinish_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseDown
        If CurrentSlide Is Nothing Then Exit Sub
        ' Save current location
        StartPos = e.Location

        DraggingFinish = True

    End Sub

    Private Sub picPhotoFinish_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPhotoFinish.MouseEnter
        picPhotoFinish.Focus()
    End Sub

    Private Sub picPhotoFinish_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseMove

        If DraggingFinish Then
            ' Set the locations to the current offsets
            CurrentSlide.OriginFinish.X += e.Location.X - StartPos.X
            CurrentSlide.OriginFinish.Y += e.Location.Y - StartPos.Y
            ReDrawPhotoFinish()
        End If

    End Sub

    Private Sub picPhotoFinish_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseUp
        ' Clear the dragging flag

        DraggingFinish = False

        ' As for the start preview, release recomputes PanFlag and Duration.
        SetPanFlag()

    End Sub
    Private Sub picPhotoFinish_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseWheel
        ' Handles scroll wheel
        Dim ZfactorOld As Double

        If CurrentSlide Is Nothing Then Exit Sub
        ' Same wheel scaling as the start preview, applied to ZfactorFinish, with the origin
        ' shifted to keep the centre fixed.
        ZfactorOld = CurrentSlide.ZfactorFinish
        If e.Delta > 0 Then
            CurrentSlide.ZfactorFinish *= e.Delta / 120 * 1.1
        ElseIf e.Delta < 0 Then
            CurrentSlide.ZfactorFinish *= -e.Delta / 120 / 1.1
        End If

        ' Adjust origin according to zoom
        With CurrentSlide
            .OriginFinish.X += picPhotoFinish.Image.Width * (ZfactorOld - CurrentSlide.ZfactorFinish) / 2
            .OriginFinish.Y += picPhotoFinish.Image.Height * (ZfactorOld - CurrentSlide.ZfactorFinish) / 2
        End With

        ReDrawPhotoFinish()
        SetPanFlag()
    End Sub

    ' ================================================================
    ' STuff to handle Slides
    ' ================================================================
    Private Sub OnSlideMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim DraggedSlide As Slide
        Dim fBackImage As Form
        Dim baImage As Bitmap
        Dim MouseOffsetX As Integer
        Dim MouseOffsetY As Integer
        Dim Repaint As Boolean
        Dim CurrentPos As Integer
        Dim CurrentPanelPos As Integer

        ' Handles SlideMouseDown from every slide that AddSlide created. The left button selects
        ' the slide; any other button starts a drag that reorders the strip.
        If sender.GetType Is GetType(Slide) Then
            If Control.MouseButtons = MouseButtons.Left Then
                ' LEFT button down.
                If sender IsNot CurrentSlide Then
                    SetCurrentSlide(sender)
                End If
            Else
                ' RIGHT button down.

                ' Create an image of the slide from a bitmap
                DraggedSlide = CType(sender, Slide)
                ' AutoScrollPosition reads back as a negative offset but is set with a positive
                ' one, so it is negated here and restored after the reorder.
                CurrentPanelPos = 0 - pnlSlides.AutoScrollPosition.X
                With DraggedSlide
                    ' Snapshot the slide into a bitmap for a half-transparent ghost form that
                    ' follows the pointer. MouseOffsetX and MouseOffsetY keep the grab point under
                    ' the pointer.
                    baImage = New Bitmap(.DisplayRectangle.Width, .DisplayRectangle.Height)
                    MouseOffsetX = e.X
                    MouseOffsetY = e.Y
                    .DrawToBitmap(baImage, .DisplayRectangle)

                    ' Create the bitmap in a form that will act as the floating graphic and get rid of all excess space around it
                    fBackImage = New Form
                    ' Using disposes the ghost form when the drag ends, which also takes it off
                    ' the screen.
                    Using fBackImage
                        With fBackImage
                            .Width = baImage.Width
                            .Height = baImage.Height
                            .BackgroundImage = baImage
                            .FormBorderStyle = FormBorderStyle.FixedSingle
                            .ControlBox = False
                            .Opacity = 0.5
                            .Location = New Point(Control.MousePosition.X - MouseOffsetX, Control.MousePosition.Y - MouseOffsetY)
                            .ShowInTaskbar = False
                            .Show()


                            Repaint = False

                            ' The right button is polled rather than waited for. The loop runs
                            ' until the button is released and yields to the message queue through
                            ' DoEvents only when something needs repainting.
                            Do While GetAsyncKeyState(Keys.RButton)  ' Check if the mouse button is still down
                                ' Pointer X relative to the window's left edge; below 0 or past
                                ' 900 the strip scrolls by 16 pixels per pass.
                                CurrentPos = Control.MousePosition.X - Left
                                fBackImage.Location = New Point(Control.MousePosition.X - MouseOffsetX, Control.MousePosition.Y - MouseOffsetY)

                                ' Move the panel left and right if we go off the edge
                                If CurrentPos < 0 And pnlSlides.HorizontalScroll.Value >= 16 Then
                                    pnlSlides.HorizontalScroll.Value -= 16
                                    Repaint = True
                                End If

                                If CurrentPos > 900 And pnlSlides.HorizontalScroll.Value < pnlSlides.HorizontalScroll.Maximum Then
                                    ' at 900 a change is registered

                                    pnlSlides.HorizontalScroll.Value += 16
                                    Repaint = True
                                End If

                                ' Gap index from the ghost form's X minus the window's X, plus the
                                ' scroll, plus 120. For example, a ghost 300 px into the window
                                ' with no scroll gives (300 + 120) \ 128 = 3, the gap before the
                                ' slide with Index 4.
                                CursorPos = (.Location.X - Location.X + pnlSlides.HorizontalScroll.Value + 120) \ SlideSpace
                                If CursorPos <> PreviousCursorPos Then
                                    PreviousCursorPos = CursorPos
                                    Repaint = True
                                End If


                                ' Invalidate plus DoEvents lets pnlSlides_Paint draw the gap bar
                                ' and lets the scroll take effect while the loop still holds the
                                ' UI thread.
                                If Repaint Then
                                    pnlSlides.Invalidate()
                                    Application.DoEvents()
                                    Repaint = False
                                End If

                            Loop

                            ' From here CurrentPos holds the dragged slide's Index, not a pointer
                            ' position.
                            CurrentPos = DraggedSlide.Index

                            ' Set the new indexes between current and new location and repaint panel to show changes
                            If CursorPos > CurrentPos Or CursorPos < CurrentPos - 1 Then
                                ' Only effect if we've moved it by 2 spaces or more
                                If CursorPos > CurrentPos Then
                                    ' Shift the subsequent ones (ie those to the right down 1


                                    For Each MovSlide As Slide In Me.pnlSlides.Controls
                                        ' Dropping into gap n after the slide (n > k) moves slides
                                        ' k+1..n down one and gives the dragged slide n. With 5
                                        ' slides, dragging Index 2 to gap 4 turns 3 and 4 into 2
                                        ' and 3, and the dragged slide becomes 4. Every control in
                                        ' the panel is cast to Slide here.
                                        Select Case True
                                            Case MovSlide.Index > CurrentPos And MovSlide.Index <= CursorPos
                                                MovSlide.Index -= 1
                                            Case MovSlide.Index = CurrentPos
                                                ' This is the one that we have dragged
                                                MovSlide.Index = CursorPos
                                        End Select
                                    Next

                                Else
                                    ' Dropping into gap n before the slide (n < k - 1) gives the
                                    ' dragged slide n + 1 and moves slides n+1..k-1 up one.
                                    ' Dragging Index 5 to gap 1 gives it Index 2 and turns 2, 3, 4
                                    ' into 3, 4, 5. Gaps k - 1 and k border the slide itself, so
                                    ' they leave the order unchanged.
                                    CursorPos += 1
                                    ' Shift the subsequent ones (those to the right) - dragging to left
                                    For Each MovSlide As Slide In Me.pnlSlides.Controls
                                        Select Case True
                                            Case MovSlide.Index >= CursorPos And MovSlide.Index < CurrentPos
                                                MovSlide.Index += 1
                                            Case MovSlide.Index = CurrentPos
                                                ' This is the one that we have dragged
                                                MovSlide.Index = CursorPos
                                        End Select
                                    Next
                                End If

                                ' Re-read the scroll offset, which the loop may have changed,
                                ' before the slides are laid out again.
                                CurrentPanelPos = 0 - Me.pnlSlides.AutoScrollPosition.X
                                RepositionSlides()

                            End If
                        End With
                    End Using
                    baImage.Dispose()
                    CursorPos = -1                          ' the drag is over, so no gap marker is painted
                    PreviousCursorPos = -1
                    pnlSlides.Invalidate()

                    ' Restore the strip's scroll position, in the positive form the setter
                    ' expects.
                    Me.pnlSlides.AutoScrollPosition = New Point(CurrentPanelPos, 0)
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the enabled slide with the lowest Index and returns True. When no slide is enabled
    ''' it returns False and leaves the selection as it was; 999999 stands for none found yet.
    ''' </summary>
    Private Function SetFirstSlide()
        Dim first As Slide
        Dim index As Integer

        index = 999999
        first = CurrentSlide

        For Each ctl As Control In pnlSlides.Controls
            If ctl.GetType Is GetType(Slide) Then
                Dim thisSlide As Slide

                thisSlide = CType(ctl, Slide)
                If thisSlide.bEnabled And thisSlide.Index < index Then
                    ' First enabled slide ie lowest index
                    first = thisSlide
                    index = thisSlide.Index
                End If
            End If
        Next ctl

        If index < 999999 Then
            SetCurrentSlide(first)
            Return True
        End If

        Return False  'No enabled slides
    End Function


    ''' <summary>
    ''' Makes one slide current: clears bSelected on every other slide, marks this one, shows its
    ''' bitmap in both previews and loads its duration. selectedSlide must be a Slide, since it is
    ''' cast and used without a check.
    ''' </summary>
    Public Sub SetCurrentSlide(ByVal selectedSlide As Object)

        ' Deselect all other slides
        For Each ctl As Control In pnlSlides.Controls
            If ctl.GetType Is GetType(Slide) Then
                Dim aSlide As Slide

                aSlide = CType(ctl, Slide)
                If aSlide.bSelected Then
                    aSlide.SelectSlide(False)
                End If
            End If
        Next ctl

        CurrentSlide = CType(selectedSlide, Slide)
        CurrentSlide.SelectSlide(True)

        ' Redraw the photo in the Start and Finish Panels
        picPhotoStart.Image = CurrentSlide.bmBitMap
        picPhotoFinish.Image = CurrentSlide.bmBitMap
        ReDrawPhotoStart()
        ReDrawPhotoFinish()
        ' Duration is in milliseconds, so 3045 shows as 3.045. Setting the value raises
        ' ValueChanged, which writes it straight back into CurrentSlide.Duration.
        NumericUpDown1.Value = CurrentSlide.Duration / 1000 ' in seconds

        ' SetPanFlag then recomputes Duration from the framing, so the value loaded above is
        ' replaced.
        SetPanFlag()

    End Sub

    Private Sub ClearStartFinishPanels()
        picPhotoStart.Image = Nothing
        picPhotoFinish.Image = Nothing
    End Sub

    ''' <summary>
    ''' Creates a slide for the file, numbers it one past the controls already in the panel, gives
    ''' it the fit-to-screen framing and hooks its mouse event. It does not position the slide:
    ''' callers run RepositionSlides afterwards, and LoadSlideShow overwrites Index and the framing.
    ''' </summary>
    Public Function AddSlide(ByVal strFileName As String)
        Dim NewSlide As New Slide(strFileName)

        NewSlide.Index = pnlSlides.Controls.Count + 1
        SetDefaultFactors(NewSlide)

        pnlSlides.Controls.Add(NewSlide)

        AddHandler NewSlide.SlideMouseDown, AddressOf OnSlideMouseDown

        Return NewSlide
    End Function

    Public Sub RemoveAllSlides()

        ' The controls are copied out first because Clear empties the collection that would
        ' otherwise be walked for disposal.
        Dim Removed As New List(Of Control)(pnlSlides.Controls.Cast(Of Control))
        pnlSlides.Controls.Clear()
        ClearStartFinishPanels()
        ' With CurrentSlide cleared, the preview, wheel and button handlers return early until
        ' another slide is selected.
        CurrentSlide = Nothing
        Removed.ForEach(Sub(ctl) ctl.Dispose())             ' each slide lets go of its pictures

    End Sub

    Public Sub RemoveDisabledSlides()
        Dim thisSlide As Slide

        Dim i As Integer

        i = 0

        ' i advances only past kept slides, because Remove shifts the later controls down into
        ' position i.
        While i < pnlSlides.Controls.Count

            thisSlide = CType(pnlSlides.Controls.Item(i), Slide)

            If Not thisSlide.bEnabled Then
                ' The redraw and wheel code tests the picture box image and CurrentSlide, so both
                ' are cleared along with the current slide.
                If CurrentSlide Is thisSlide Then
                    ClearStartFinishPanels()
                    CurrentSlide = Nothing
                End If
                pnlSlides.Controls.Remove(thisSlide)
                thisSlide.Dispose()
            Else
                i = i + 1
            End If
        End While

        ' The kept slides are numbered 1, 2, ... again in their order, so that no gap is left.
        i = 0
        ' For example, kept indexes 1, 3, 4 become 1, 2, 3.
        For Each thisSlide In pnlSlides.Controls.Cast(Of Slide).OrderBy(Function(s) s.Index).ToList
            i = i + 1
            thisSlide.Index = i
        Next
        RepositionSlides()
    End Sub
    Private Function GetSlide(ByVal s) As Slide
        ' s is a position in the panel's Controls collection, which is in insertion order, not the
        ' slide's Index.
        Return pnlSlides.Controls.Item(s)
    End Function

    Private Sub RepositionSlides()

        For Each ctl As Control In pnlSlides.Controls
            If ctl.GetType Is GetType(Slide) Then
                Dim thisSlide As Slide

                thisSlide = CType(ctl, Slide)
                ' AutoScrollPosition.X is zero or negative: Index 3 with the strip scrolled 100 px
                ' gives (3 - 1) * 128 + 8 - 100 = 164.
                ctl.Left = (thisSlide.Index - 1) * SlideSpace + Gutter + pnlSlides.AutoScrollPosition.X
                ctl.Top = 0
            End If
        Next ctl
    End Sub


    ' ================================================================
    ' Handle Buttons and menu items
    ' ================================================================
    Private Sub SetPanFlag()
        Dim distance As Integer

        ' Marks the slide as moving when the two zoom factors differ by more than 20 percent
        ' either way or the origins lie more than 20 screen pixels apart. It sets the duration to
        ' 3000 ms plus that distance.
        If CurrentSlide Is Nothing Then Exit Sub
        With CurrentSlide

            .PanFlag = False
            ' Set panflag according to zoom factors - i.e. is this a zoom in our out
            If .ZfactorStart / .ZfactorFinish > 1.2 Then
                .PanFlag = True
            End If

            If .ZfactorStart / .ZfactorFinish < 0.8 Then
                .PanFlag = True
            End If

            ' Get the distance between Start and Finish centres
            distance = CInt(Math.Sqrt((.OriginStart.X - .OriginFinish.X) ^ 2 + (.OriginStart.Y - .OriginFinish.Y) ^ 2))
            ' Origins (45, 0) and (0, 0) give a distance of 45, so the slide pans and lasts 3045
            ' ms.
            If distance > 20 Then
                .PanFlag = True
            End If

            ' Set the duration - distance determines the additional duration
            .Duration = 3000 + distance

            ' Setting CheckBox1 raises CheckedChanged when the value changes, which copies the
            ' spinner's old value into Duration. The spinner assignment next raises ValueChanged
            ' and writes 3000 + distance back, so the final Duration is what the spinner holds.
            CheckBox1.Checked = .PanFlag
            NumericUpDown1.Value = (3000 + distance) / 1000

        End With

    End Sub

    ''' <summary>
    ''' Image is Nothing until a slide is selected, and CurrentSlide is read only after that check.
    ''' MainWindow_Load reaches here through ChangeScreenSize before any selection.
    ''' </summary>
    Private Sub ReDrawPhotoStart()
        ' Redraw Start image in the drag panel

        If picPhotoStart.Image IsNot Nothing Then
            ' The picture box is the bitmap at the zoom, shrunk by ScaleFactor: 3000 x 2000 at
            ' 0.45 gives 270 x 180, placed at (45, 0) / 5 = (9, 0), which centres it in the 288 x
            ' 180 panel.
            picPhotoStart.Height = CInt(picPhotoStart.Image.Height * CurrentSlide.ZfactorStart / ScaleFactor)
            picPhotoStart.Width = CInt(picPhotoStart.Image.Width * CurrentSlide.ZfactorStart / ScaleFactor)
            picPhotoStart.Location = New Point(CInt(CurrentSlide.OriginStart.X / ScaleFactor), CInt(CurrentSlide.OriginStart.Y / ScaleFactor))
            picPhotoStart.Refresh()
        End If
    End Sub


    Private Sub ReDrawPhotoFinish()
        If picPhotoFinish.Image IsNot Nothing Then
            ' Same scaling and placement for the finish preview.
            picPhotoFinish.Height = CInt(picPhotoFinish.Image.Height * CurrentSlide.ZfactorFinish / ScaleFactor)
            picPhotoFinish.Width = CInt(picPhotoFinish.Image.Width * CurrentSlide.ZfactorFinish / ScaleFactor)
            picPhotoFinish.Location = New Point(CInt(CurrentSlide.OriginFinish.X / ScaleFactor), CInt(CurrentSlide.OriginFinish.Y / ScaleFactor))
            picPhotoFinish.Refresh()
        End If

    End Sub

    Private Sub RestoreMinButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMinButton1.Click
        ' The minimum framing shows the whole picture, centred; the finish framing is left alone.
        If CurrentSlide IsNot Nothing Then
            CurrentSlide.ZfactorStart = ZFactorMin(CurrentSlide)
            FindCentreStart(CurrentSlide)
            ReDrawPhotoStart()
            SetPanFlag()
        End If
    End Sub

    Private Sub RestoreMaxButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreMaxButton1.Click
        If CurrentSlide IsNot Nothing Then
            ' The maximum framing covers the whole screen, centred, with the overflow cropped.
            CurrentSlide.ZfactorStart = ZFactorMax(CurrentSlide)
            FindCentreStart(CurrentSlide)
            ReDrawPhotoStart()
            SetPanFlag()
        End If
    End Sub

    Private Sub RestoreMinButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMinButton2.Click
        If CurrentSlide IsNot Nothing Then
            ' The same two resets, applied to the finish framing.
            CurrentSlide.ZfactorFinish = ZFactorMin(CurrentSlide)

            FindCentreFinish(CurrentSlide)
            ReDrawPhotoFinish()
            SetPanFlag()
        End If
    End Sub

    Private Sub RestoreMaxButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreMaxButton2.Click
        If CurrentSlide IsNot Nothing Then
            CurrentSlide.ZfactorFinish = ZFactorMax(CurrentSlide)

            FindCentreFinish(CurrentSlide)
            ReDrawPhotoFinish()
            SetPanFlag()
        End If
    End Sub
    Private Sub PlayButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayFromStartButton.Click
        ' Selects the first enabled slide before playing, so the show begins there; with none
        ' enabled, nothing is shown.
        If (SetFirstSlide()) Then
            testing = False
            ShowFrames()
        Else
            MsgBox("There are no slides to show.", MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub PlayButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayFromSlideButton.Click
        If CurrentSlide Is Nothing Then
            ' No slide selected
            MsgBox("Please select a slide from which to start.")
            Return
        End If

        testing = False

        ShowFrames()

    End Sub

    Private Sub ShowFrames()
        ' Background is maximised behind the frames, and both frames open fully transparent and
        ' maximised; only FrameA is started.
        Background.Show()
        Background.WindowState = FormWindowState.Maximized

        FrameA.Opacity = 0
        FrameA.Show()
        FrameA.WindowState = FormWindowState.Maximized

        FrameB.Opacity = 0
        FrameB.Show()
        FrameB.WindowState = FormWindowState.Maximized

        FrameA.Start()

        ' The next frames are invoked via the finished event in the current frames.
    End Sub


    Private Sub Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CurrentSlide Is Nothing Then
            ' No slide selected
            MsgBox("Please select a slide to test.")
            Return
        End If

        ' Test mode uses the same frames with testing set to True; TerminateSlideShow clears it
        ' again.
        testing = True

        ShowFrames()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles CheckBox1.CheckedChanged

        ' The spinner value is copied along with the flag so that Duration matches what is shown.
        If CurrentSlide IsNot Nothing Then
            CurrentSlide.PanFlag = CheckBox1.Checked
            CurrentSlide.Duration = NumericUpDown1.Value * 1000
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles NumericUpDown1.ValueChanged

        If CurrentSlide IsNot Nothing Then
            ' Seconds in the spinner become milliseconds: 4.5 gives 4500.
            CurrentSlide.Duration = NumericUpDown1.Value * 1000
        End If

    End Sub

    Private Sub menuitemLoadSlideShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemLoadSlideShow.Click

        ' Slide show files use the .txt extension, the same one pnlSlides_DragDrop treats as a
        ' show.
        OpenFileDialog1.Filter = "Slide shows|*.txt"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LoadSlideShow(OpenFileDialog1.FileName)

        End If
    End Sub

    Private Sub LoadSlideShow(ByVal f)
        Dim SlidesBefore As Integer = pnlSlides.Controls.Count     ' the loaded slides go after these
        Cursor = Cursors.WaitCursor

        ' Opening the file happens outside the Try, so an error from a missing or locked file is
        ' not turned into the message below.
        Using fs As New System.IO.FileStream(f, System.IO.FileMode.Open)
            Using sr As New System.IO.StreamReader(fs)


                Dim textLine As String

                Try
                    textLine = sr.ReadLine()
                    ' The first line must be the marker written by the save handler; anything else
                    ' jumps to the Catch.
                    If textLine <> "MAGIC LANTERN file" Then
                        Throw New Exception
                    End If

                    ' Next come the screen size, as Size.ToString writes it (for example
                    ' {Width=1440, Height=900}), and then the widescreen factor.
                    ScreenSize = GetSize(sr.ReadLine)
                    WsFactor = CDbl(sr.ReadLine)

                    ' Skip the separator line that ends the header.
                    textLine = sr.ReadLine()
                    While sr.Peek() > -1
                        textLine = sr.ReadLine
                        ' A slide whose image file no longer exists is skipped, up to and
                        ' including its separator line.
                        If System.IO.File.Exists(textLine) Then


                            With CType(AddSlide(textLine), Slide)
                                ' MUST follow the sequence invoked on Save
                                .Index = CInt(sr.ReadLine()) + SlidesBefore
                                .ZfactorStart = CDbl(sr.ReadLine)
                                .ZfactorFinish = CDbl(sr.ReadLine)
                                .OriginStart = GetPoint(sr.ReadLine)
                                .OriginFinish = GetPoint(sr.ReadLine)
                                .Duration = CInt(sr.ReadLine())
                                .PanFlag = CBool(sr.ReadLine)
                                .bEnabled = CBool(sr.ReadLine)
                                .DrawSlide()

                                ' Consume the separator that ends this slide's entry.
                                textLine = sr.ReadLine()
                            End With
                        Else
                            ' Skip to next entry
                            Do
                                textLine = sr.ReadLine()
                            Loop Until textLine.StartsWith("---")
                        End If
                    End While

                Catch

                    ' A missing marker or any failure in reading or parsing ends the load here;
                    ' slides already added stay in the strip.
                    MsgBox("This is probably not a Slide Show file.")
                End Try
            End Using
        End Using

        ' The preview panels are resized for the loaded screen size, and all slides are laid out
        ' by Index.
        ChangeScreenSize()
        RepositionSlides()

        Cursor = Cursors.Arrow
    End Sub

    Private Function GetSize(ByVal text As String) As Size
        ' Val reads the leading number and stops at the comma: in {Width=1440, Height=900}, the
        ' text after Width= gives 1440 and the text after Height= gives 900.
        GetSize.Width = CInt(Val(text.Substring(text.IndexOf("Width=") + 6)))
        GetSize.Height = CInt(Val(text.Substring(text.IndexOf("Height=") + 7)))
    End Function

    Private Function GetPoint(ByVal text As String) As Point
        ' Point.ToString writes {X=45,Y=0}; Val reads 45 after X= and stops at the comma, then
        ' reads 0 after Y=.
        GetPoint.X = CInt(Val(text.Substring(text.IndexOf("X=") + 2)))
        GetPoint.Y = CInt(Val(text.Substring(text.IndexOf("Y=") + 2)))
    End Function

    Private Sub menuitemSaveSlideShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemSaveSlideShow.Click

        SaveFileDialog1.Filter = "Slide shows|*.txt"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor

            Using fs As New System.IO.FileStream(SaveFileDialog1.FileName, System.IO.FileMode.Create)
                Using sw As New System.IO.StreamWriter(fs)
                    ' Write the first line to identify our file type :)
                    sw.WriteLine("MAGIC LANTERN file")

                    ' Screen
                    sw.WriteLine(ScreenSize)
                    ' WsFactor follows the size line, and the dashes end the header; LoadSlideShow
                    ' reads these lines in this order.
                    sw.WriteLine(WsFactor)
                    sw.WriteLine("--------------")

                    ' Slides. For each slide save filename, index, zfactor etc, panflag and duration
                    For Each ctl As Control In Me.pnlSlides.Controls
                        Dim thisSlide As Slide

                        If ctl.GetType Is GetType(Slide) Then
                            thisSlide = CType(ctl, Slide)

                            ' Nine lines per slide, in the order LoadSlideShow reads them back.
                            ' Slides are written in panel order, and the saved Index restores
                            ' their places.
                            sw.WriteLine(thisSlide.strFileName)
                            sw.WriteLine(thisSlide.Index)
                            sw.WriteLine(thisSlide.ZfactorStart)
                            sw.WriteLine(thisSlide.ZfactorFinish)
                            sw.WriteLine(thisSlide.OriginStart)
                            sw.WriteLine(thisSlide.OriginFinish)
                            sw.WriteLine(thisSlide.Duration)
                            sw.WriteLine(thisSlide.PanFlag)
                            sw.WriteLine(thisSlide.bEnabled)
                            sw.WriteLine("--------------")

                        End If
                    Next
                End Using

            End Using

            Cursor = Cursors.Arrow

        End If


    End Sub

    Private Sub menuitemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemExit.Click
        Me.Close()
    End Sub

    Private Sub menuitemRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemRemoveAll.Click
        RemoveAllSlides()
    End Sub

    Private Sub menuitemRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemRemoveSelected.Click
        ' Removes the slides whose bEnabled is False and renumbers the rest.
        RemoveDisabledSlides()
    End Sub

    Private Sub menuitemAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemAddFolder.Click
        Dim NewFolder As New FolderBrowserDialog
        Dim InputDirectory As DirectoryInfo
        Dim File As FileInfo
        Dim FileList() As FileInfo

        If NewFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            InputDirectory = New DirectoryInfo(NewFolder.SelectedPath)
            ' GetFiles with this pattern looks only in the chosen folder, not its subfolders; the
            ' new slides are numbered in the order returned.
            FileList = InputDirectory.GetFiles("*.jpg")
            For Each File In FileList
                AddSlide(File.FullName)
            Next
            Cursor = Cursors.Arrow

        End If

        NewFolder.Dispose()
        ' The strip is laid out even when the dialog was cancelled.
        RepositionSlides()
    End Sub

    Private Sub menuitemAddIndividual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemAddIndividual.Click
        Dim NewFiles As New OpenFileDialog
        Dim i As Integer

        NewFiles.Multiselect = True
        NewFiles.Filter = "JPEG files (*.jpg)|*.jpg"

        If NewFiles.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            ' Each chosen file becomes a slide, numbered in the order the dialog returns the
            ' names.
            For i = 0 To NewFiles.FileNames.Length - 1
                AddSlide(NewFiles.FileNames(i))
            Next
            RepositionSlides()
            Cursor = Cursors.Arrow
        End If

        NewFiles.Dispose()


    End Sub

    Private Sub menuitemEnableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemEnableAll.Click
        ' Enable all slides - enable those disabled
        For Each thisSlide As Slide In Me.pnlSlides.Controls
            ' Only slides whose state changes are redrawn.
            If Not thisSlide.bEnabled Then
                thisSlide.bEnabled = True
                thisSlide.DrawSlide()
            End If
        Next
    End Sub

    Private Sub pnlSlides_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlSlides.DragDrop
        Dim files As String()

        ' Each dropped path is a file or a folder, handled in drop order.
        files = CType(e.Data.GetData(DataFormats.FileDrop), String())
        For Each File As String In files
            ' Extensions match in any case, ".JPG" as ".jpg".
            If LCase(File).EndsWith(".jpg") Then
                AddSlide(File)
            ElseIf LCase(File).EndsWith(".txt") Then
                ' A dropped slide show file is appended after the existing slides, as it is from
                ' the menu.
                LoadSlideShow(File)
            ElseIf IO.Directory.Exists(File) Then
                ' this is a Directory
                Dim NewFolder As DirectoryInfo
                Dim FileList() As FileInfo


                Cursor = Cursors.WaitCursor
                NewFolder = New DirectoryInfo(File)
                ' Only the top-level JPEG files of a dropped folder are added.
                FileList = NewFolder.GetFiles("*.jpg")
                For Each SingleFile In FileList
                    AddSlide(SingleFile.FullName)
                Next
                Cursor = Cursors.Arrow


            End If
        Next


        ' One layout pass covers every slide added by the drop; LoadSlideShow already lays out the
        ' slides it loads.
        RepositionSlides()

    End Sub

    Private Sub pnlSlides_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlSlides.DragEnter
        ' Only file drops are accepted, and the Copy effect lets DragDrop fire.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If


    End Sub

    ' ================================================================
    ' Screen size menu. The wide entries narrow the preview to 16:9, since the width is divided
    ' by WsFactor.
    ' ================================================================
    Private Sub X900ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1440, 900, 1.0, X900ToolStripMenuItem)
    End Sub

    Private Sub X900WideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 0.9 widens the preview to 1440 / 0.9 = 1600 by 900, a 16:9 shape.
        SetScreenSize(1440, 900, 0.9, X900WideToolStripMenuItem)
    End Sub

    Private Sub X800ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1280, 800, 1.0, X800ToolStripMenuItem)
    End Sub

    Private Sub X800WideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1280, 800, 0.9, X800WideToolStripMenuItem)
    End Sub

    Private Sub X768ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1024, 768, 1.0, X768ToolStripMenuItem)
    End Sub

    Private Sub X768WideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 0.75 gives 1024 / 0.75, about 1365 by 768, also about 16:9.
        SetScreenSize(1024, 768, 0.75, X768WideToolStripMenuItem)
    End Sub

    Private Sub SetScreenSize(ByVal Width As Integer, ByVal Height As Integer, ByVal Factor As Double, ByVal MenuItem As ToolStripMenuItem)
        ScreenSize = New Size(Width, Height)
        WsFactor = Factor
        ChangeScreenSize()
        ' Ticks only the chosen entry; every item in the drop-down is cast to ToolStripMenuItem.
        For Each Item As ToolStripMenuItem In ScreenSizeToolStripMenuItem.DropDownItems
            Item.Checked = Item Is MenuItem
        Next
    End Sub

    Private Sub pnlSlides_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSlides.Paint
        Dim rect As Rectangle
        Dim xpos As Integer


        ' The bar is 4 px wide and 140 px high at the gap's left edge. Gap 3 with no scroll is
        ' drawn at 128 * 3 + 2 = 386, just left of the slide with Index 4 at 392.
        If CursorPos >= 0 Then
            xpos = SlideSpace * CursorPos + pnlSlides.AutoScrollPosition.X + 2
            rect = New Rectangle(xpos, 0, 4, 140)
            e.Graphics.FillRectangle(Brushes.Black, rect)
        End If

    End Sub


End Class
