Public Class MainWindow

    Private Const Gutter As Integer = 8              'the gap at the left end of the row of slides; and also the gap above the slides
    Private Const SlideSpace As Integer = 128        'rightward movement of each successive slide

    Private StartPos As Point                    'position of mouse at start of mouse drag
    Private DraggingStart As Boolean = False     'flag indicating mouse drag in progress
    Private DraggingStartLocation As Point       'position of mouse at start of drag
    Private DraggingFinish As Boolean = False
    Private DraggingFinishLocation As Point

    Private ScaleFactor As Double            'scales from 'natural' size (eg on a 1024x768 monitor) to the size of display boxes for start and finish images.
    Private WithEvents FrameA As New FrameType
    Private WithEvents FrameB As New FrameType

    Private CursorPos As Integer           'vertical cursor inside the slide panel
    Private PreviousCursorPos As Integer   'so that screen is only repainted when necessary

    Public Sub New()
        InitializeComponent()
        AddHandler X900ToolStripMenuItem.Click, AddressOf X900ToolStripMenuItem_Click
        AddHandler X800ToolStripMenuItem.Click, AddressOf X800ToolStripMenuItem_Click
        AddHandler X768ToolStripMenuItem.Click, AddressOf X768ToolStripMenuItem_Click
        AddHandler X768WideToolStripMenuItem.Click, AddressOf X768WideToolStripMenuItem_Click
        AddHandler CustomSizeToolStripMenuItem.Click, AddressOf CustomSizeToolStripMenuItem_Click
        AddHandler ToolStripMenuItem2.Click, AddressOf ToolStripMenuItem2_Click
        AddHandler ToolStripMenuItem3.Click, AddressOf ToolStripMenuItem3_Click
    End Sub

    ''' <summary>
    ''' The close is always cancelled. ExitProgram ends the process with End when the user confirms,
    ''' so Cancel in its prompt is the only way a close request leaves the window open.
    ''' </summary>
    Private Sub MainWindow_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ExitProgram()
        e.Cancel = True
    End Sub

    Private Sub MainWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckBox3.Checked = ShowCaption
        Dim Args As String()
        Dim desktop_rectangle As Rectangle = Screen.PrimaryScreen.Bounds      'Set the variables to define the primary screen region
        ScreenSize.Width = desktop_rectangle.Width
        ScreenSize.Height = desktop_rectangle.Height
        WsFactor = 1                                                          'ie screen size is currently capturing the entire screen
        ChangeScreenSize(False)

        ' This must come after ChangeScreenSize, because that call clears all the screen-size
        ' check marks.
        CustomSizeToolStripMenuItem.Checked = True                            'Override the "CustomSize" checked menu item
        EnablePanControls("NULL")                                             'Disable all pan controls until we choose a slide
        pnlSlides.AutoScrollMargin = New Size(Gutter, 0)                      'To give us a small gap on the left end
        ' -1 means no insertion marker is painted in pnlSlides_Paint.
        CursorPos = -1
        PreviousCursorPos = -1
        ' FrameA and FrameB hand over to each other when each finishes, so the show alternates
        ' between the two forms for cross-fades until Escape disables their timers.
        AddHandler FrameA.Finished, AddressOf StartB
        AddHandler FrameB.Finished, AddressOf StartA
        mMediaControl.mediaAlias("Movie")
        Args = System.Environment.GetCommandLineArgs()
        ' The match ignores case and needs the last four characters to be ".mgl"; any other
        ' argument is ignored. A show read whole is the current, unmodified file.
        If Args.Count > 1 AndAlso LCase(Microsoft.VisualBasic.Right(Args(1), 4)) = ".mgl" AndAlso LoadSlideShow(Args(1)) Then CurrentFilename = Args(1) : Modify(False)
    End Sub

    Private Sub StartA()
        FrameA.Activate()
        FrameA.Start(1)
    End Sub

    Private Sub StartB()
        FrameB.Activate()
        FrameB.Start(1)
    End Sub

    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto, ExactSpelling:=False, SetLastError:=True)> _
    Public Shared Function GetAsyncKeyState(ByVal key As Keys) As Integer
    End Function

    Public Sub KeyPressed(ByVal c As Object)
        Select Case c
            Case Keys.Tab
                ShowCaption = Not ShowCaption
                CheckBox3.Checked = ShowCaption
                If ShowCaption Then
                    FrameA.Label1.Show()
                    FrameB.Label1.Show()
                Else
                    FrameA.Label1.Hide()
                    FrameB.Label1.Hide()
                End If
            Case Keys.Escape
                mMediaControl.mediaClose()
                FrameA.Hide()
                FrameB.Hide()
                Background.Hide()
                FrameA.Timer1.Enabled = False
                FrameB.Timer1.Enabled = False
                testing = False
                SetSelectedSlide(CurrentSlide)
            Case Keys.F9
                Paused = True
                RenameSlide(CurrentSlide)
        End Select
    End Sub

    Private Sub ChangeScreenSize(ByVal Flag)

        ' Worked example for 1024x768 with WsFactor 1: 1024/360 = 2.844, but 768 > 220*2.844 =
        ' 626, so ScaleFactor becomes 768/220 = 3.491. The previews are then 293x220 and
        ' pnlPhotoStart.Left is about 188 - 146 = 42.
        ScaleFactor = ScreenSize.Width * WsFactor / 360                      '360 is the width of the display window for the start image, scales from 'natural' screen width to window width
        If ScreenSize.Height > 220 * ScaleFactor Then ScaleFactor = ScreenSize.Height / 220 'check that scale factor will fit the height as well; 220 is the height of the display windows
        pnlPhotoStart.Width = ScreenSize.Width * WsFactor / ScaleFactor
        pnlPhotoStart.Height = ScreenSize.Height / ScaleFactor
        pnlPhotoFinish.Width = ScreenSize.Width * WsFactor / ScaleFactor
        pnlPhotoFinish.Height = ScreenSize.Height / ScaleFactor
        pnlPhotoStart.Left = 188 - (pnlPhotoStart.Width / 2)
        pnlPhotoStart.Top = 120 - (pnlPhotoStart.Height / 2)
        pnlPhotoFinish.Left = 596 - (pnlPhotoFinish.Width / 2)                  'positions the start and finish panels
        pnlPhotoFinish.Top = 120 - (pnlPhotoFinish.Height / 2)
        ReDrawPhotoStart(SelectedSlide)                                      'ReDraws the Start image to the new scale
        ReDrawPhotoFinish(SelectedSlide)

        Label4.Text = ScreenSize.ToString & "  Compression factor =" & Str(WsFactor)   'Sets the screen size display in the 'Pan and Zoom' box
        ' The prompt appears only when the caller passes True and there is at least one slide.
        If Flag And pnlSlides.Controls.Count > 0 Then If MsgBox("The screen size has been changed. Do you want to reset all the slides to reflect this fact?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then ResetAllSlides()
        ' This clears every screen-size check mark, so callers must set their own check
        ' afterwards.
        ResetScreensizeMenu()

    End Sub

    Private Sub ExitProgram()
        If Not Modified OrElse MsgBox("This slide show has been modified. Click 'OK' to exit without saving your changes.", MsgBoxStyle.OkCancel) <> MsgBoxResult.Cancel Then End
    End Sub

    Private Sub Modify(ByVal f)
        Modified = f
        If f Then Me.Text = CurrentFilename & " *" Else Me.Text = CurrentFilename
    End Sub

    ''' <summary>
    ''' Moves CurrentSlide to the nearest enabled slide after it, or before it when BackOneSlide is
    ''' set. BackOneSlide is always cleared. If no candidate exists it returns False and leaves
    ''' CurrentSlide unchanged.
    ''' </summary>
    Public Function FindNextSlide()

        Dim BestSlide As SlideType = CurrentSlide
        Dim BestInterval As Integer = 9999999
        Dim i As Integer
        For Each Ctrl As Control In pnlSlides.Controls
            If Ctrl.GetType Is GetType(SlideType) Then
                Dim TestSlide As SlideType = Ctrl
                i = TestSlide.Index - CurrentSlide.Index
                ' This reverses the sign for a backward step, e.g. current index 5 and candidate 3
                ' gives i = 2.
                If BackOneSlide Then i = -i
                ' i > 0 excludes the current slide itself, and disabled slides are skipped.
                If TestSlide.EnableFlag And i > 0 And i < BestInterval Then
                    BestSlide = TestSlide
                    BestInterval = i
                End If
            End If
        Next
        BackOneSlide = False
        If BestInterval < 9999999 Then            'ie if a valid slide has been found
            CurrentSlide = BestSlide
            Return (True)
        End If
        Return (False)

    End Function

    Private Sub OnSlideMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim slide As SlideType
        Dim slideStart As Integer
        Dim Bitmap As Bitmap
        Dim BitmapX As Integer
        Dim BitmapY As Integer
        Dim DragCursor As Point

        ' Left button selects, or toggles enabled with Shift. Any other button starts the drag to
        ' move or delete a slide.
        If sender.GetType Is GetType(SlideType) Then                          'NB sender can also be SlideType.picSlide
            If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then
                If Control.ModifierKeys = Keys.Shift Then                     'If shift is pressed, toggle enable/disable
                    slide = sender
                    slide.EnableFlag = Not slide.EnableFlag
                    slide.DrawSlide()
                Else
                    If sender IsNot SelectedSlide Then SetSelectedSlide(sender)
                End If
            Else                                    'An RHS drag to move a slide
                slide = sender
                ' AutoScrollPosition reads back as a negative offset but is set with a positive
                ' one, hence the sign change before restoring it at the end.
                slideStart = -pnlSlides.AutoScrollPosition.X
                Bitmap = New Bitmap(slide.DisplayRectangle.Width, slide.DisplayRectangle.Height)
                BitmapX = e.X
                BitmapY = e.Y
                Dim BorrowedForm As Form = New Form                                  'Create a form to borrow mouse capture.
                Try
                    slide.DrawToBitmap(Bitmap, slide.DisplayRectangle)
                    BorrowedForm.Width = Bitmap.Width                               'Set borrowed form size to be the same as 'bitmap'
                    BorrowedForm.Height = Bitmap.Height
                    BorrowedForm.BackgroundImage = Bitmap                           'Assign the background image of borrowedform to the bitmap 
                    BorrowedForm.FormBorderStyle = FormBorderStyle.FixedSingle      'Prevent screwups when the form is disabled
                    BorrowedForm.ControlBox = False
                    BorrowedForm.Opacity = 0.5
                    ' The ghost form is offset by the grab point (e.X, e.Y) so the cursor stays
                    ' where it picked up the slide.
                    BorrowedForm.Location = New Point(MousePosition.X - BitmapX, MousePosition.Y - BitmapY)    'Builds borrowedform on top of 'slide'
                    BorrowedForm.ShowInTaskbar = False
                    BorrowedForm.Show()
                    Dim Repaint As Boolean = False
                    Dim DisplaceY As Integer
                    Dim HScroll As Windows.Forms.HScrollProperties
                    Dim RelativeX As Integer
                    Dim RelativeScroll As Integer
                    Dim CursorOver As Boolean
                    Dim UpDrag As Boolean

                    ' This loop runs on the UI thread until GetAsyncKeyState reports the right
                    ' button released. Painting only happens through the DoEvents call below.
                    While GetAsyncKeyState(Keys.RButton) <> 0
                        DragCursor = MousePosition                                      'RelativeX= cursor position relative to start of panel
                        ' Location is the main window's screen position, so the panel band below is
                        ' measured from the window's outer top-left corner, not from the client
                        ' area.
                        RelativeX = DragCursor.X - Location.X                           'RelativeScroll = relative position allowing for panel
                        DisplaceY = DragCursor.Y - Location.Y                           'scroll (ie CursorPos is the slide space, under the DragCursor, into which slide will be dragged)
                        ' 400 to 530 is the vertical band of the slide panel in window
                        ' coordinates. It must move with any change to pnlSlides' layout.
                        UpDrag = (DisplaceY > 400) And (DisplaceY < 530)        'UpDrag flag indicates that cursor is above the active drag region
                        CursorOver = PictureBox1.RectangleToScreen(PictureBox1.ClientRectangle).Contains(DragCursor) 'CursorOver indicates that cursor is over the delete slide indicator
                        Select Case True
                            Case UpDrag                                                'user has dragged the slide onto the slide panel
                                BorrowedForm.Show()                                    'restore borrowed form to show slide
                                BorrowedForm.Location = New Point(MousePosition.X - BitmapX, MousePosition.Y - BitmapY) 'restore borrowedform to correct location
                                ' Auto-scrolls 4 pixels per pass while the cursor is past either
                                ' end of the panel. The 16-pixel margins stop it at the scroll
                                ' limits.
                                If RelativeX < 0 And pnlSlides.HorizontalScroll.Value >= 16 Then    'ie near left end of visible panel
                                    HScroll = pnlSlides.HorizontalScroll
                                    HScroll.Value -= 4
                                    Repaint = True
                                End If
                                If RelativeX > 900 And pnlSlides.HorizontalScroll.Value < pnlSlides.HorizontalScroll.Maximum - 16 Then
                                    HScroll = pnlSlides.HorizontalScroll
                                    HScroll.Value += 4
                                    Repaint = True
                                End If
                                ' Worked example: ghost left edge 300 pixels right of the window,
                                ' scroll 0, gives (300 + 120) \ 128 = slot 3. That is the gap
                                ' before slide 4.
                                RelativeScroll = BorrowedForm.Location.X - Location.X + pnlSlides.HorizontalScroll.Value + 120
                                CursorPos = RelativeScroll \ SlideSpace
                                If CursorPos <> PreviousCursorPos Then
                                    PreviousCursorPos = CursorPos
                                    Repaint = True
                                End If
                                If Repaint Then
                                    pnlSlides.Invalidate()
                                    ' Without DoEvents the insertion marker and scrolled panel
                                    ' would not repaint while the loop holds the UI thread.
                                    Application.DoEvents()
                                    Repaint = False
                                End If
                            Case CursorOver             'user has dragged the slide onto the DELETE cross. Set ready to remove slides
                                BorrowedForm.Show()
                                BorrowedForm.Location = New Point(MousePosition.X - BitmapX, MousePosition.Y - BitmapY)
                            Case Else                  'Deletion cancelled; user has found a better place to drop it
                                BorrowedForm.Hide()
                        End Select
                    End While
                    ' UpDrag and CursorOver keep their values from the last pass, so the drop acts
                    ' on where the cursor was at release. Outside both regions nothing changes.
                    Select Case True
                        Case UpDrag                               'At the end of Drag, we find out if there has been a successful transplant
                            MoveSlide(slide.Index, CursorPos)
                            RepositionSlides()
                            pnlSlides.AutoScrollPosition = New Point(slideStart, 0)          'Restore panel to original position
                            Modify(True)
                        Case CursorOver
                            Application.DoEvents()            'lets the slide take its button release before it is removed
                            RemoveSlide(slide.Index)
                            Modify(True)
                    End Select
                    CursorPos = -1                        'the drag is over, so no insertion marker is painted
                    PreviousCursorPos = -1
                    pnlSlides.Invalidate()
                Finally
                    If Not BorrowedForm Is Nothing Then BorrowedForm.Dispose()
                    Bitmap.Dispose()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exit For right after the removal stops the enumeration of the collection just modified.
    ''' RecalculateIndices then closes the gap so indices stay 1..n.
    ''' </summary>
    Private Sub RemoveSlide(ByVal index)      'Removes the slide with the given index
        For Each Ctrl As Control In pnlSlides.Controls
            Dim selectedCtrl As SlideType = Ctrl
            If selectedCtrl.Index = index Then
                If selectedCtrl.SelectFlag Then SetSelectedSlide(Nothing)
                selectedCtrl.Dispose()
                pnlSlides.Controls.Remove(Ctrl)
                RecalculateIndices()
                RepositionSlides()
                UpdateTotalTime()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' newpos is a gap number: gap k lies between slides k and k+1. Gaps oldpos and oldpos-1 border
    ''' the slide itself, so they change nothing.
    ''' </summary>
    Private Sub MoveSlide(ByVal oldpos, ByVal newpos)     'Moves the slide with index oldpos to the position given by newpos

        If newpos > oldpos Or newpos < oldpos - 1 Then
            ' Forward example with 5 slides, moving 2 to gap 4: slides 3 and 4 become 2 and 3,
            ' slide 2 becomes 4, giving order 1,3,4,2,5.
            If newpos > oldpos Then
                For Each Ctrl As Control In pnlSlides.Controls
                    Dim selectedCtrl As SlideType = Ctrl
                    Select Case True
                        Case selectedCtrl.Index > oldpos And selectedCtrl.Index <= newpos
                            selectedCtrl.Index -= 1
                        Case selectedCtrl.Index = oldpos
                            selectedCtrl.Index = newpos
                    End Select
                Next
            Else
                ' Backward example: moving 5 to gap 1 makes newpos 2. Slides 2 to 4 shift up and
                ' slide 5 takes index 2, giving order 1,5,2,3,4.
                newpos += 1
                For Each Ctrl As Control In pnlSlides.Controls
                    Dim selectedCtrl As SlideType = Ctrl
                    Select Case True
                        Case selectedCtrl.Index >= newpos And selectedCtrl.Index < oldpos
                            selectedCtrl.Index += 1
                        Case selectedCtrl.Index = oldpos
                            selectedCtrl.Index = newpos
                    End Select
                Next
            End If
        End If
    End Sub

    Public Sub SetSelectedSlide(ByVal slide)
        If Not SelectedSlide Is Nothing Then SelectedSlide.SelectSlide(False)         'Deselects previously selected slide
        ' SelectedSlide is cleared before ClearStartFinishPanels. That way the CheckBox1 and
        ' NumericUpDown1 handlers it triggers do not overwrite the old slide's PanFlag and
        ' Interval2.
        SelectedSlide = slide
        If slide Is Nothing Then
            ClearStartFinishPanels()                                                  'If the point of the exercise was to deselect all slides, content removed from start panel
            EnablePanControls("NULL")
        Else
            SelectedSlide.SelectSlide(True)                                               'Sets the selected slide
            RedrawStartFinishPanels()                                                    'ReDraws the starting and finishing images in the identification panel
        End If
    End Sub

    Private Sub RedrawPanControls(ByVal slide)

        ' MinMax takes (value, max, min). Any Value change raises the ValueChanged handlers, which
        ' write the interval back in milliseconds and mark the show modified.
        NumericUpDown1.Value = MinMax(slide.Interval2 / 1000, NumericUpDown1.Maximum, NumericUpDown1.Minimum)    'unfortunately, setting the 'value' of the numericupdown sets 'interval2 to the same value
        NumericUpDown2.Value = slide.Interval1 / 1000
        NumericUpDown3.Value = slide.Interval3 / 1000
        CheckBox1.Checked = slide.PanFlag
        CheckBox2.Checked = slide.PauseFlag
        EnablePanControls(slide.Type)
        ScrollPanel(slide.Index)
    End Sub

    ''' <summary>
    ''' Clamps a between c (lower) and b (upper). limit below takes its bounds in the opposite
    ''' order.
    ''' </summary>
    Private Function MinMax(ByVal a, ByVal b, ByVal c)
        If a > b Then Return (b)
        If a < c Then Return (c)
        Return (a)
    End Function

    Private Sub EnablePanControls(ByVal type)            'Mark all pan settings as disabled or enabled, depending on the type (or absence) of the current slide
        Dim PanEnable As Boolean
        Dim ZoomEnable As Boolean

        ' Only IMAGE slides get framing controls, BLANK slides get timing only, and any other
        ' type, including "NULL", disables everything.
        PanEnable = (type = "IMAGE")                             'interval 1 etc
        ZoomEnable = ((type = "IMAGE") Or (type = "BLANK"))      'all the rest
        CheckBox1.Enabled = PanEnable
        CheckBox2.Enabled = ZoomEnable
        NumericUpDown1.Enabled = ZoomEnable
        NumericUpDown2.Enabled = ZoomEnable
        NumericUpDown3.Enabled = ZoomEnable
        Label2.Enabled = PanEnable
        Label6.Enabled = PanEnable
        Label7.Enabled = PanEnable
        Button2.Enabled = PanEnable
        RestoreMinButton1.Enabled = PanEnable
        RestoreMaxButton1.Enabled = PanEnable
        RestoreMinButton2.Enabled = PanEnable
        RestoreMaxButton2.Enabled = PanEnable
    End Sub

    Private Sub ClearStartFinishPanels()        'clears the start and end photos
        If Not picPhotoStart.Image Is Nothing Then picPhotoStart.Image.Dispose()
        picPhotoStart.Image = Nothing
        picPhotoFinish.Image = Nothing
        picPhotoStart.Hide()                    'with no slide to frame, the previews take no clicks or wheel turns
        picPhotoFinish.Hide()
        CheckBox1.Checked = False
        NumericUpDown1.Value = 0
    End Sub

    Private Sub RedrawStartFinishPanels()      'Redraws the start and finish photos
        Dim Bitmap As Bitmap

        If SelectedSlide Is Nothing Then Exit Sub
        Bitmap = SelectedSlide.GetImage
        Try
            ' The copy lets the slide's bitmap be disposed straight away. Both picture boxes share
            ' the copy.
            If Not picPhotoStart.Image Is Nothing Then picPhotoStart.Image.Dispose()
            picPhotoStart.Image = New Bitmap(Bitmap)           'Setting both start and finish images to Bitmap gives a garbled result.
            picPhotoFinish.Image = picPhotoStart.Image
        Finally
            If Not Bitmap Is Nothing Then Bitmap.Dispose()
        End Try
        ReDrawPhotoStart(SelectedSlide)
        ReDrawPhotoFinish(SelectedSlide)
        RedrawPanControls(SelectedSlide)

    End Sub


    Public Function AddSlide(ByVal Type As String, ByVal f As Boolean) As SlideType

        AddSlide = New SlideType(Type)
        ' With nothing selected the new slide is simply appended.
        If SelectedSlide Is Nothing Then f = False
        ' Index is set to Count+1 before Add, and Add appends, so Controls(Index - 1) is the slide
        ' just added.
        AddSlide.Index = pnlSlides.Controls.Count + 1
        pnlSlides.Controls.Add(AddSlide)
        pnlSlides.Controls(AddSlide.Index - 1).Top = Gutter
        ' Adding the non-positive AutoScrollPosition.X places the slide correctly when the panel is
        ' scrolled.
        pnlSlides.Controls(AddSlide.Index - 1).Left = ((AddSlide.Index - 1) * SlideSpace) + Gutter + pnlSlides.AutoScrollPosition.X
        ScrollPanel(AddSlide.Index)
        pnlSlides.Invalidate()
        Application.DoEvents()
        Modify(True)

        AddHandler AddSlide.SlideMouseDown, AddressOf OnSlideMouseDown
        If f Then
            ' The new slide sits at the end, so this places it right after the selected slide.
            ' Selecting it then makes the next insertion follow it, keeping a multi-file drop in
            ' order.
            MoveSlide(AddSlide.Index, SelectedSlide.Index)
            SetSelectedSlide(AddSlide)
        End If

    End Function

    Public Sub RemoveSlides(ByVal f)        'Removes either all slides (flag truue) or those which are disabled (flag false) from the panel

        Dim OnePassed As Boolean
        Dim DeadSlide As SlideType

        ' A removal during the For Each can make the enumeration pass over a control. The scan
        ' therefore repeats until a full pass removes nothing.
        Do
            OnePassed = True
            For Each Ctrl As Control In pnlSlides.Controls
                DeadSlide = Ctrl
                ' With f True every slide goes, leaving the panel empty.
                If Not DeadSlide.EnableFlag Or f Then 'Delete slide if it is disabled or the calling routine has asked for total deletion
                    If DeadSlide.SelectFlag Then SetSelectedSlide(Nothing)
                    DeadSlide.Dispose()
                    pnlSlides.Controls.Remove(Ctrl)
                    Modify(True)
                    OnePassed = False
                End If
            Next
        Loop Until OnePassed
        RecalculateIndices()
        RepositionSlides()
        UpdateTotalTime()

    End Sub

    Private Sub SetPauseFlags(ByVal f)
        'Sets the pause flag for all slides

        Dim slide As SlideType
        For Each Ctrl As Control In pnlSlides.Controls
            slide = Ctrl
            slide.PauseFlag = f
        Next
        CheckBox2.Checked = f
    End Sub

    Private Sub ResetAllSlides()

        If MsgBox("You are about to reset all the slides. Please confirm.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim Slide As SlideType
            For Each Ctrl As Control In pnlSlides.Controls
                Slide = Ctrl
                Slide.SetDefaultFactors()
            Next
            If Not SelectedSlide Is Nothing Then        'Redraw the factors for the currently selected slide
                ReDrawPhotoStart(SelectedSlide)
                ReDrawPhotoFinish(SelectedSlide)
                RedrawPanControls(SelectedSlide)
            End If
            Modify(True)
        End If
    End Sub

    ''' <summary>
    ''' Renumbers slides 1..n in their existing index order, closing any gaps left by removals.
    ''' </summary>
    Private Sub RecalculateIndices()

        Dim Index As Integer = 0
        Dim Slide As SlideType = Nothing
        Do
            Slide = FindNextSlide(Index)
            If Not Slide Is Nothing Then
                Index += 1
                Slide.Index = Index
            End If
        Loop Until Slide Is Nothing

    End Sub

    ''' <summary>
    ''' Unlike the parameterless version this ignores EnableFlag and returns Nothing when no slide
    ''' has a higher index. Walking all slides with it costs one full scan per slide.
    ''' </summary>
    Private Function FindNextSlide(ByVal index)
        'Finds the slide with the index higher than but closest to index

        Dim BestSlide As SlideType = Nothing
        Dim BestInterval As Integer = 9999999
        Dim i As Integer
        For Each Ctrl As Control In pnlSlides.Controls
            If Ctrl.GetType Is GetType(SlideType) Then
                Dim TestSlide As SlideType = Ctrl
                i = TestSlide.Index - index
                If i > 0 And i < BestInterval Then
                    BestSlide = TestSlide
                    BestInterval = i
                End If
            End If
        Next
        Return (BestSlide)

    End Function

    Private Function FindnextblankslideIndex(ByVal index)
        'Finds the index of the blank slide higher than but closest to index

        Dim BestSlide As SlideType = Nothing
        Dim BestInterval As Integer = 9999999
        Dim i As Integer
        For Each Ctrl As Control In pnlSlides.Controls
            If Ctrl.GetType Is GetType(SlideType) Then
                Dim TestSlide As SlideType = Ctrl
                If TestSlide.Type = "BLANK" Then        'Only consider blank slides as separators
                    i = TestSlide.Index - index
                    If i > 0 And i < BestInterval Then
                        BestSlide = TestSlide
                        BestInterval = i
                    End If
                End If
            End If
        Next
        ' Count+1 serves as an exclusive upper bound past the last slide when no later blank
        ' separator exists.
        If Not BestSlide Is Nothing Then Return (BestSlide.Index) Else Return (pnlSlides.Controls.Count + 1)

    End Function

    Private Sub RepositionSlides()

        Dim KnownSlide As SlideType
        For Each Ctrl As Control In pnlSlides.Controls
            If Ctrl.GetType Is GetType(SlideType) Then
                KnownSlide = Ctrl
                Ctrl.Left = (KnownSlide.Index - 1) * SlideSpace + Gutter + pnlSlides.AutoScrollPosition.X
                Ctrl.Top = Gutter
            End If
        Next
        Modify(True)
    End Sub

    Private Sub UpdateTotalTime()    'Calculates the running time of the show, and displays it

        Dim Milliseconds As Integer = 0
        Dim KnownSlide As SlideType
        For Each Ctrl As Control In pnlSlides.Controls      'Pass through all the slides
            If Ctrl.GetType Is GetType(SlideType) Then
                KnownSlide = Ctrl
                ' FadeTime is in seconds and the intervals in milliseconds.
                Milliseconds = Milliseconds + (My.Settings.FadeTime * 1000 + KnownSlide.Interval1 + KnownSlide.Interval2 + KnownSlide.Interval3)
            End If
        Next
        ' The Integer assignment rounds half to even: 90000 ms shows as 2 minutes, 150000 ms also
        ' as 2.
        Milliseconds = Milliseconds / 60000
        Label5.Text = "Total time =" & Str(Milliseconds) & " minutes"
        Modify(True)

    End Sub

    Private Sub ReDrawPhotoStart(ByVal slide As SlideType)
        If slide Is Nothing Then
            picPhotoStart.Hide()
        Else
            ' Requires picPhotoStart.Image to be set whenever slide is not Nothing. Zoom and
            ' origin are stored in screen pixels and divided down to preview pixels.
            picPhotoStart.Height = picPhotoStart.Image.Height * slide.ZfactorStart / ScaleFactor
            picPhotoStart.Width = picPhotoStart.Image.Width * slide.ZfactorStart / ScaleFactor
            picPhotoStart.Location = New Point(slide.OriginStart.X / ScaleFactor, slide.OriginStart.Y / ScaleFactor)
            picPhotoStart.Refresh()
            picPhotoStart.Show()
        End If
    End Sub

    Private Sub ReDrawPhotoFinish(ByVal slide As SlideType)
        If slide Is Nothing Then
            picPhotoFinish.Hide()
        Else
            picPhotoFinish.Height = picPhotoFinish.Image.Height * slide.ZfactorFinish / ScaleFactor
            picPhotoFinish.Width = picPhotoFinish.Image.Width * slide.ZfactorFinish / ScaleFactor
            picPhotoFinish.Location = New Point(slide.OriginFinish.X / ScaleFactor, slide.OriginFinish.Y / ScaleFactor)
            picPhotoFinish.Refresh()
            picPhotoFinish.Show()
        End If
    End Sub

    Private Sub RestoreMinButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMinButton1.Click
        If Not SelectedSlide Is Nothing Then
            SelectedSlide.ZfactorStart = SelectedSlide.ZFactorMin
            SelectedSlide.OriginStart = SelectedSlide.FindCentreStart
            ReDrawPhotoStart(SelectedSlide)
            SelectedSlide.SetInterval2()
            RedrawPanControls(SelectedSlide)
        End If
    End Sub

    Private Sub RestoreMaxButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMaxButton1.Click
        If Not SelectedSlide Is Nothing Then
            SelectedSlide.ZfactorStart = SelectedSlide.ZFactorMax(False)
            SelectedSlide.OriginStart = SelectedSlide.FindCentreStart
            ReDrawPhotoStart(SelectedSlide)
            SelectedSlide.SetInterval2()
            RedrawPanControls(SelectedSlide)
        End If
    End Sub

    Private Sub RestoreMinButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMinButton2.Click
        If Not SelectedSlide Is Nothing Then
            SelectedSlide.ZfactorFinish = SelectedSlide.ZFactorMin
            SelectedSlide.OriginFinish = SelectedSlide.FindCentreFinish
            ReDrawPhotoFinish(SelectedSlide)
            SelectedSlide.SetInterval2()
            RedrawPanControls(SelectedSlide)
        End If
    End Sub

    Private Sub RestoreMaxButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMaxButton2.Click
        If Not SelectedSlide Is Nothing Then
            SelectedSlide.ZfactorFinish = SelectedSlide.ZFactorMax(False)
            SelectedSlide.OriginFinish = SelectedSlide.FindCentreFinish
            ReDrawPhotoFinish(SelectedSlide)
            SelectedSlide.SetInterval2()
            RedrawPanControls(SelectedSlide)
        End If
    End Sub

    Private Sub EqualiseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Not SelectedSlide Is Nothing Then
            ' Copies the start framing to the finish framing, so the slide plays with no pan or
            ' zoom.
            SelectedSlide.ZfactorFinish = SelectedSlide.ZfactorStart
            SelectedSlide.OriginFinish = SelectedSlide.OriginStart
            ReDrawPhotoFinish(SelectedSlide)
            SelectedSlide.SetInterval2()
            RedrawPanControls(SelectedSlide)
        End If
    End Sub

    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not SelectedSlide Is Nothing Then
            SelectedSlide.SetDefaultFactors()
            RedrawPanControls(SelectedSlide)
            ReDrawPhotoStart(SelectedSlide)
            ReDrawPhotoFinish(SelectedSlide)
        End If
    End Sub

    Private Sub EditCaption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If SelectedSlide Is Nothing Then
            MsgBox("Please select a slide to edit.")
            Exit Sub
        End If

        CaptionDialog.TextBox1.Text = SelectedSlide.Caption
        ' Keeps the dialog's point size within 8 to 100.
        CaptionDialog.NumericUpDown1.Value = limit(SelectedSlide.PointSize, 8, 100)
        If CaptionDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectedSlide.Caption = CaptionDialog.TextBox1.Text
            SelectedSlide.PointSize = Convert.ToInt32(CaptionDialog.NumericUpDown1.Value)
            If SelectedSlide.Type = "BLANK" Then SelectedSlide.CreateCaptionSlide()
            SelectedSlide.DrawSlide()
            RedrawStartFinishPanels()
        End If
    End Sub


    Private Sub Rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If SelectedSlide Is Nothing Then MsgBox("Please select a slide to rename.") Else RenameSlide(SelectedSlide)
    End Sub

    Private Sub RenameSlide(ByVal slide As SlideType)        'Rename, rotate or delete the photo that is associated with it
        Dim Filename As String
        Dim NewFilename As String
        Dim NewX As Integer                                                           'position of caption label
        Dim NewY As Integer

        Filename = slide.Filename
        RenameDialog.TextBox1.Text = IO.Path.GetFileNameWithoutExtension(Filename)      'This part of the Filename is exposed in the dialog box
        RenameDialog.TextBox1.Focus()
        If RenameDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If RenameDialog.CheckBox1.Checked Then                                            'Do the appropriate action
                FrameA.Finish()
                FrameB.Finish()
                ' And evaluates both sides, so CurrentSlide moves on even when testing. Only the
                ' restart of the show depends on testing, and on a show being on screen (F9).
                If FrameA.Visible Then If Not testing And FindNextSlide() Then FrameA.Start(2)
                ' This deletes the photo from disk, not just the slide, and happens before the
                ' slide is removed from the panel.
                My.Computer.FileSystem.DeleteFile(Filename)
                RemoveSlide(slide.Index)
                Modify(True)
            Else
                If RenameDialog.CheckBox3.Checked And Not RenameDialog.TextBox1.Text = "" Then
                    ' RenameFile takes a bare new name, so only name plus the original extension
                    ' is passed. The existence check covers the same directory.
                    NewFilename = RenameDialog.TextBox1.Text & IO.Path.GetExtension(Filename)
                    If IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Filename), NewFilename)) Then
                        MsgBox("A file with this name already exists. Choose another name")
                    Else
                        My.Computer.FileSystem.RenameFile(Filename, NewFilename)
                        slide.Filename = IO.Path.Combine(IO.Path.GetDirectoryName(Filename), NewFilename)
                        ' Updating the local Filename means a rename and a rotate chosen together
                        ' rotate the renamed file.
                        Filename = slide.Filename
                        FrameA.Label1.Text = slide.Caption
                        FrameB.Label1.Text = slide.Caption
                        ' Worked example: screen width 1024 and label width 200 give X = 412. The
                        ' caption sits 50 pixels above the bottom edge.
                        NewX = (ScreenSize.Width - FrameA.Label1.Width) / 2     'Redisplay the caption
                        NewY = ScreenSize.Height - FrameA.Label1.Height - 50
                        FrameA.Label1.Location = New Point(NewX, NewY)
                        FrameB.Label1.Location = New Point(NewX, NewY)
                    End If
                End If

                If RenameDialog.CheckBox2.Checked Then
                    RotateFile(Filename, RenameDialog.RadioButton2.Checked)               'Rotate the named file by 90 degrees
                    slide.Filename = Filename                                            'The new image has been saved under the original filename
                    SetSelectedSlide(slide)
                    FrameA.Finish()
                    FrameB.Finish()
                    If FrameA.Visible Then FrameA.Start(2) 'In a show (F9), forces the reload of the turned photo
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' direction True turns the image 90 degrees anticlockwise, False clockwise. The result is
    ''' always saved as JPEG, matching the only extensions IsImage accepts.
    ''' </summary>
    Private Sub RotateFile(ByVal filename As String, ByVal direction As Boolean)
        Dim oldBitmap As Bitmap
        Dim newBitmap As Bitmap

        oldBitmap = New Bitmap(filename)
        newBitmap = New Bitmap(oldBitmap)        'avoids impossibility of overwriting a file with itself
        oldBitmap.Dispose()                      'releases the file for overwriting
        If direction Then
            newBitmap.RotateFlip(RotateFlipType.Rotate270FlipNone)
        Else
            newBitmap.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End If
        newBitmap.Save(filename, Drawing.Imaging.ImageFormat.Jpeg)
        newBitmap.Dispose()
    End Sub

    Private Function limit(ByVal a, ByVal b, ByVal c)
        If a < b Then Return (b)
        If a > c Then Return (c)
        Return (a)
    End Function

    Private Sub PlayButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayFromStartButton.Click
        ' Starts at the lowest index whatever that slide's EnableFlag.
        CurrentSlide = FindNextSlide(0)
        If Not CurrentSlide Is Nothing Then
            testing = False
            ShowFrames()
        Else
            MsgBox("There are no slides to show.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub PlayButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayFromSlideButton.Click
        If SelectedSlide Is Nothing Then MsgBox("Please select a slide from which to start.") : Exit Sub
        CurrentSlide = SelectedSlide
        testing = False
        ShowFrames()
    End Sub

    ''' <summary>
    ''' Both frames start fully transparent; StartA begins the alternation set up in
    ''' MainWindow_Load.
    ''' </summary>
    Private Sub ShowFrames()
        Background.Show()
        Background.WindowState = FormWindowState.Maximized
        Paused = False
        FrameA.Opacity = 0
        FrameA.Show()
        FrameA.WindowState = FormWindowState.Maximized
        FrameB.Opacity = 0
        FrameB.Show()
        FrameB.WindowState = FormWindowState.Maximized
        StartA()
    End Sub

    Private Sub Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If SelectedSlide Is Nothing Then MsgBox("Please select a slide to test.") : Exit Sub
        CurrentSlide = SelectedSlide
        testing = True
        ShowFrames()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Not SelectedSlide Is Nothing Then SelectedSlide.PanFlag = CheckBox1.Checked
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If Not SelectedSlide Is Nothing Then SelectedSlide.PauseFlag = CheckBox2.Checked
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If Not SelectedSlide Is Nothing Then SelectedSlide.Interval2 = NumericUpDown1.Value * 1000 : UpdateTotalTime()
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        If Not SelectedSlide Is Nothing Then SelectedSlide.Interval1 = NumericUpDown2.Value * 1000 : UpdateTotalTime()
    End Sub

    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged
        If Not SelectedSlide Is Nothing Then SelectedSlide.Interval3 = NumericUpDown3.Value * 1000 : UpdateTotalTime()
    End Sub

    Private Sub menuitemLoadNewSlideShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemLoadSlideShow.Click

        If Not Modified OrElse MsgBox("This slideshow has been modified. Click 'OK' if you wish to overwrite it.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            OpenFileDialog1.Filter = "Slide shows|*.mgl"
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                RemoveSlides(True)
                If LoadSlideShow(OpenFileDialog1.FileName) Then
                    CurrentFilename = OpenFileDialog1.FileName
                    ' Loading marks the show modified many times, so the flag is cleared only after
                    ' the whole file has been read.
                    Modify(False)
                End If
            End If
        End If

    End Sub

    Private Sub MenuitemAppendSlideshow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click

        OpenFileDialog1.Filter = "Slide shows|*.mgl"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Appended slides go after the existing ones. Screen size, widescreen factor and
            ' caption setting from the file replace the current ones.
            LoadSlideShow(OpenFileDialog1.FileName)
            Modify(True)
        End If

    End Sub

    ''' <summary>
    ''' The first line must read exactly "MAGIC LANTERN file", and every value starts at character
    ''' 20. A line that matches a label but is shorter than 20 characters throws and reports the
    ''' file as corrupt. Slides added before a failing line stay in the panel. True when the whole
    ''' file was read.
    ''' </summary>
    Private Function LoadSlideShow(ByVal f) As Boolean

        Dim linein As String
        Dim slide As SlideType = Nothing
        Me.Cursor = Cursors.WaitCursor
        Using FStream As New IO.FileStream(f, IO.FileMode.Open)
            Using TextIn As New IO.StreamReader(FStream)
                Try
                    linein = TextIn.ReadLine()
                    If linein <> "MAGIC LANTERN file" Then Throw New Exception
                    Do While TextIn.Peek() > -1
                        linein = TextIn.ReadLine()
                        If linein.StartsWith("SCREEN SIZE") Then ScreenSize = GetSize(linein.Substring(20))
                        If linein.StartsWith("WIDESCREEN FACTOR") Then WsFactor = linein.Substring(20)
                        If linein.StartsWith("SHOW CAPTION") Then ShowCaption = linein.Substring(20) = "True"
                        If linein.StartsWith("NEW SLIDE") Then slide = AddSlide(linein.Substring(20), False)   'Creates a slide before
                        If Not slide Is Nothing Then                                'setting any of its attributes
                            If linein.StartsWith("FILENAME") Then slide.Filename = linein.Substring(20)
                            If linein.StartsWith("CAPTION") Then
                                linein = linein.Substring(20)                                'Reconstitutes the original caption
                                If linein <> "" Then
                                    ' "|" stands for a line break, so a caption that contained "|"
                                    ' when saved loads back with a break there.
                                    linein = linein.Replace("|", vbCrLf)
                                    slide.Caption = linein
                                    If slide.Type = "BLANK" Then slide.CreateCaptionSlide()
                                    slide.DrawSlide()
                                End If
                            End If
                            If linein.StartsWith("INTERVAL1") Then slide.Interval1 = linein.Substring(20)
                            ' MOVIE slides ignore the stored DURATION.
                            If linein.StartsWith("DURATION") And Not slide.Type = "MOVIE" Then slide.Interval2 = linein.Substring(20)
                            If linein.StartsWith("INTERVAL3") Then slide.Interval3 = linein.Substring(20)
                            If linein.StartsWith("POINT SIZE") Then slide.PointSize = linein.Substring(20)
                            ' This runs for every line after the first slide, enforcing a minimum
                            ' point size of 8.
                            If slide.PointSize < 8 Then slide.PointSize = 8
                            If slide.Type = "IMAGE" Then
                                If linein.StartsWith("START ZFACTOR") Then slide.ZfactorStart = linein.Substring(20)
                                If linein.StartsWith("FINISH ZFACTOR") Then slide.ZfactorFinish = linein.Substring(20)
                                If linein.StartsWith("START ORIGIN") Then slide.OriginStart = GetPoint(linein.Substring(20))
                                If linein.StartsWith("FINISH ORIGIN") Then slide.OriginFinish = GetPoint(linein.Substring(20))
                                If linein.StartsWith("PAN FLAG") Then slide.PanFlag = linein.Substring(20)
                                If linein.StartsWith("PAUSE FLAG") Then slide.PauseFlag = linein.Substring(20)
                            End If
                            If linein.StartsWith("ENABLE FLAG") Then If slide.EnableFlag Then slide.EnableFlag = linein.Substring(20) : slide.DrawSlide()
                        End If
                    Loop
                    ChangeScreenSize(False)
                    UpdateTotalTime()
                    CheckBox3.Checked = ShowCaption
                    LoadSlideShow = True
                Catch
                    MsgBox("This file is either corrupt or not a Magic Lantern file.")
                End Try
            End Using
        End Using
        Me.Cursor = Cursors.Arrow

    End Function

    ''' <summary>
    ''' Parses Size.ToString output, e.g. "{Width=1024, Height=768}": Val reads 1024 and stops at
    ''' the comma.
    ''' </summary>
    Private Function GetSize(ByVal str As String) As Size
        GetSize.Width = Val(str.Substring(str.IndexOf("Width=") + 6))
        GetSize.Height = Val(str.Substring(str.IndexOf("Height=") + 7))
    End Function

    ''' <summary>
    ''' Parses Point.ToString output, e.g. "{X=-35,Y=20}" gives -35 and 20.
    ''' </summary>
    Private Function GetPoint(ByVal str As String) As Point
        GetPoint.X = Val(str.Substring(str.IndexOf("X=") + 2))
        GetPoint.Y = Val(str.Substring(str.IndexOf("Y=") + 2))
    End Function

    Private Sub menuitemSaveSlideShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemSaveSlideShow.Click
        Dim slide As SlideType
        Dim Textout As String
        SaveFileDialog1.Filter = "Slide shows|*.mgl"
        SaveFileDialog1.FileName = CurrentFilename
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Using fstream As New IO.FileStream(SaveFileDialog1.FileName, IO.FileMode.Create)
                    Using stwriter As New IO.StreamWriter(fstream)
                        stwriter.WriteLine("MAGIC LANTERN file")                      'A poor man's way of trying to ensure that the file 
                        ' Each label below is padded to 20 characters to match Substring(20) in
                        ' LoadSlideShow.
                        stwriter.WriteLine("NB all data must start 20 characters in.")
                        stwriter.WriteLine("ie                  here")
                        stwriter.WriteLine("SCREEN SIZE:        " & ScreenSize.ToString)          'belongs to this program.
                        stwriter.WriteLine("WIDESCREEN FACTOR:  " & WsFactor)
                        stwriter.WriteLine("SHOW CAPTION:       " & ShowCaption.ToString)
                        stwriter.WriteLine("---------------------------------------")
                        slide = FindNextSlide(0)
                        Do Until slide Is Nothing
                            ' Slides whose Type is "NOT FOUND" are left out of the file.
                            If slide.Type <> "NOT FOUND" Then
                                stwriter.WriteLine("NEW SLIDE:          " & slide.Type)
                                stwriter.WriteLine("FILENAME:           " & slide.Filename)
                                Textout = slide.Caption
                                Textout = Textout.Replace(vbCrLf, "|").Replace(vbLf, "|")
                                stwriter.WriteLine("CAPTION:            " & Textout)
                                stwriter.WriteLine("POINT SIZE:         " & slide.PointSize)
                                stwriter.WriteLine("INTERVAL1:          " & slide.Interval1)
                                stwriter.WriteLine("DURATION:           " & slide.Interval2)
                                stwriter.WriteLine("INTERVAL3:          " & slide.Interval3)
                                stwriter.WriteLine("ENABLE FLAG:        " & slide.EnableFlag)
                                If slide.Type = "IMAGE" Then
                                    stwriter.WriteLine("START ZFACTOR:      " & slide.ZfactorStart)
                                    stwriter.WriteLine("FINISH ZFACTOR:     " & slide.ZfactorFinish)
                                    stwriter.WriteLine("START ORIGIN:       " & slide.OriginStart.ToString)
                                    stwriter.WriteLine("FINISH ORIGIN:      " & slide.OriginFinish.ToString)
                                    stwriter.WriteLine("PAN FLAG:           " & slide.PanFlag)
                                    stwriter.WriteLine("PAUSE FLAG:         " & slide.PauseFlag)
                                End If
                                stwriter.WriteLine("---------------------------------------")
                            End If
                            ' Walking by index writes slides in panel order, not Controls order.
                            slide = FindNextSlide(slide.Index)
                        Loop
                    End Using
                End Using
                ' Reached only when writing succeeded, so a failed save leaves CurrentFilename and
                ' the modified flag untouched.
                CurrentFilename = SaveFileDialog1.FileName
                Modify(False)
            Catch
                MsgBox("This file may not have been saved correctly. Please check and try again if necessary.")
            End Try
            Me.Cursor = Cursors.Arrow
        End If
    End Sub

    Private Sub DefaultParas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        DefaultParameters.ShowDialog()
    End Sub

    Private Sub menuitemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemExit.Click
        ExitProgram()
    End Sub

    Private Sub AddBlankSlide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim slide As SlideType
        CaptionDialog.TextBox1.Text = ""
        CaptionDialog.NumericUpDown1.Value = 20
        If CaptionDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            slide = AddSlide("BLANK", True)
            slide.Filename = ""
            slide.Caption = CaptionDialog.TextBox1.Text
            slide.PointSize = Convert.ToInt32(CaptionDialog.NumericUpDown1.Value)
            slide.CreateCaptionSlide()
            slide.DrawSlide()
            RepositionSlides()
        End If
    End Sub

    Private Sub AddTerminalSlide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' The terminal slide is always appended at the end, whatever is selected.
        Dim slide As SlideType = AddSlide("BLANK", False)
        slide.Filename = ""
        slide.Caption = "The End"
        slide.PointSize = 36
        slide.CreateCaptionSlide()
        slide.DrawSlide()
        RepositionSlides()

    End Sub

    Private Sub menuitemRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemRemoveAll.Click
        RemoveSlides(True)
        ' An emptied show counts as unmodified.
        Modify(False)
    End Sub

    Private Sub menuitemRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemRemoveSelected.Click
        RemoveSlides(False)
    End Sub

    Private Sub menuitemAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemAddFolder.Click
        Dim Counter As Integer

        Counter = pnlSlides.Controls.Count + 1
        Using FolderBrowser As New FolderBrowserDialog
            If FolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                AddSlide("BLANK", False).Filename = FolderBrowser.SelectedPath
                ' GetFiles does not promise any order, so the new slides are sorted afterwards
                ' from Counter, the index of the folder's blank slide.
                For Each FileX As System.IO.FileInfo In (New IO.DirectoryInfo(FolderBrowser.SelectedPath)).GetFiles            'For each file in the selected folder
                    Select Case True
                        Case IsImage(FileX.FullName)
                            AddSlide("IMAGE", False).Filename = FileX.FullName
                        Case IsMovie(FileX.FullName)
                            AddSlide("MOVIE", False).Filename = FileX.FullName
                    End Select
                Next
                UpdateTotalTime()
                SortSlides(Counter)
                Me.Cursor = Cursors.Arrow
            End If
        End Using
    End Sub

    Private Sub menuitemAddIndividual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemAddIndividual.Click

        Dim FileDialogBox As New OpenFileDialog
        FileDialogBox.Multiselect = True
        FileDialogBox.Filter = "Images and movies|*.jpg;*.jpeg;*.mpg;*.mov"
        Dim Counter As Integer = 0
        If FileDialogBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Dim Bundle() As String = FileDialogBox.FileNames
            For Counter = 0 To Bundle.Length - 1
                Select Case True
                    Case IsImage(Bundle(Counter))
                        AddSlide("IMAGE", False).Filename = Bundle(Counter)
                    Case IsMovie(Bundle(Counter))
                        AddSlide("MOVIE", False).Filename = Bundle(Counter)
                End Select
            Next
            RepositionSlides()
            UpdateTotalTime()
            Me.Cursor = Cursors.Arrow
        End If
        FileDialogBox.Dispose()
    End Sub

    Private Sub menuitemEnableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemEnableAll.Click
        Dim slide As SlideType
        For Each Ctrl As Control In pnlSlides.Controls
            slide = Ctrl
            If slide.EnableFlag = False Then
                slide.EnableFlag = True
                slide.DrawSlide()
            End If
        Next
    End Sub

    Private Sub SortByNumberToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortByNumberToolStripMenuItem.Click

        If SelectedSlide Is Nothing Then
            MsgBox("Please select the slide from which you wish the sort to start. Note that sorting is restricted to those slides lying between two caption slides.")
            Exit Sub
        End If
        Dim IndexMin As Integer = SelectedSlide.Index
        ' A selected blank separator is not itself sorted.
        If SelectedSlide.Type = "BLANK" Then IndexMin += 1
        SortSlides(IndexMin)

    End Sub

    ''' <summary>
    ''' Works as a selection sort over indices indexmin up to, not including, the next blank slide
    ''' or indexend, whichever comes first.
    ''' Each pass swaps the slide at Index with the smallest name not below the last one chosen.
    ''' Example: names b,a,c at 5,6,7 become a,b,c after the first swap.
    ''' </summary>
    Private Sub SortSlides(ByVal indexmin As Integer, Optional ByVal indexend As Integer = Integer.MaxValue)
        'Renumbers all slides according to alphabetic sorting.
        'Does not save anything to file, but simply rearranges all the index numbers.
        'NB You can have more than one caption slide following another one

        Dim Flag As Boolean                     'Indicate whether a search has yielded any results or not
        Dim IndexMax As Integer                 'Highest newly sorted index number
        Dim AlphaMin = ""                       'Alphanumeric name assigned to this index
        Dim AlphaTest As String                 'Used when searching for alphanumeric name of consecutive name
        Dim ChangingSlide As SlideType = Nothing 'Pointer to slide whose index is about to be changed
        Dim PreviousSlide As SlideType = Nothing 'Pointer to slide chosen during search loop for compatible filename

        Dim Index As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        IndexMax = Math.Min(FindnextblankslideIndex(indexmin), indexend)
        Index = indexmin
        Do
            Flag = True                       'Assume the loop ends unless a replacement is found
            ' Names comparing at or above "zzzzzzz" are never picked, and the loop ends once no
            ' slide in the range qualifies.
            AlphaTest = "zzzzzzz"
            For Each Ctrl As Control In pnlSlides.Controls      'Locate the slide with the current value of index
                Dim testSlide As SlideType = Ctrl
                If testSlide.Index = Index Then ChangingSlide = testSlide
            Next
            For Each Ctrl As Control In pnlSlides.Controls      'Locate the slide with matching filename and correct index
                Dim testSlide As SlideType = Ctrl
                If testSlide.Index >= Index And testSlide.Index < IndexMax Then        'If a dividing blank slide has been inserted, the search is restricted to slides within its region
                    If testSlide.AlphanumericName >= AlphaMin And testSlide.AlphanumericName < AlphaTest Then
                        AlphaTest = testSlide.AlphanumericName
                        PreviousSlide = testSlide
                    End If
                End If
            Next
            If AlphaTest <> "zzzzzzz" Then          'If the search was successful, then swap slide and previous slide numbers
                Flag = False
                ChangingSlide.Index = PreviousSlide.Index
                PreviousSlide.Index = Index
                Index += 1
                AlphaMin = AlphaTest
            End If
        Loop Until Flag
        RepositionSlides()
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub OffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OffToolStripMenuItem.Click
        SetPauseFlags(False)
    End Sub

    Private Sub OnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnToolStripMenuItem.Click
        SetPauseFlags(True)
    End Sub

    Private Sub ResetAllSlidesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetAllSlidesToolStripMenuItem.Click
        ResetAllSlides()
    End Sub

    Private Sub ResetScreensizeMenu()                               'Resets all the radio boxes in the screen size dropdown
        X768ToolStripMenuItem.Checked = False
        X768WideToolStripMenuItem.Checked = False
        X800ToolStripMenuItem.Checked = False
        X900ToolStripMenuItem.Checked = False
        ToolStripMenuItem2.Checked = False
        ToolStripMenuItem3.Checked = False
        CustomSizeToolStripMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' The screen-size entries. WsFactor multiplies the preview width, so the widescreen TV entry
    ''' (4/3) shows a 16:9 picture on a 1024x768 signal.
    ''' </summary>
    Private Sub X768ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1024, 768, 1, X768ToolStripMenuItem)
    End Sub

    Private Sub X768WideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1024, 768, 4 / 3, X768WideToolStripMenuItem)
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1280, 720, 1, ToolStripMenuItem2)
    End Sub

    Private Sub X800ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1280, 800, 1, X800ToolStripMenuItem)
    End Sub

    Private Sub X900ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1440, 900, 1, X900ToolStripMenuItem)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetScreenSize(1920, 1080, 1, ToolStripMenuItem3)
    End Sub

    Private Sub CustomSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A cancelled box returns "", which Val reads as 0, so nothing changes.
        Dim NewWidth As Integer = Val(InputBox("Screen width in pixels", "Custom size", ScreenSize.Width))
        If NewWidth <= 0 Then Exit Sub
        Dim NewHeight As Integer = Val(InputBox("Screen height in pixels", "Custom size", ScreenSize.Height))
        If NewHeight > 0 Then SetScreenSize(NewWidth, NewHeight, 1, CustomSizeToolStripMenuItem)
    End Sub

    Private Sub SetScreenSize(ByVal Width As Integer, ByVal Height As Integer, ByVal Factor As Double, ByVal MenuItem As ToolStripMenuItem)
        ScreenSize = New Size(Width, Height)
        WsFactor = Factor
        ChangeScreenSize(True)
        MenuItem.Checked = True                                     'ChangeScreenSize has cleared every tick
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ' The relative name is resolved against the current working directory.
        If IO.File.Exists("Magic Lantern Help.chm") Then System.Diagnostics.Process.Start("Magic Lantern Help.chm") Else MsgBox("I cannot find a help file")
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox.Label4.Text = Version
        AboutBox.Show()
    End Sub


    Private Sub pnlSlides_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlSlides.DragDrop

        Dim Files() As String                                        'Picks up the files that have been dragged into the slide area
        Dim SlideCount As Integer = pnlSlides.Controls.Count + 1    'used to reorder slides after a folder is dragged in
        Dim NewSlide As SlideType
        If Not SelectedSlide Is Nothing Then SlideCount = SelectedSlide.Index + 1    'the dropped slides go after the selection

        Files = e.Data.GetData(DataFormats.FileDrop)
        For Each FX As String In Files                                          'Runs through the dragged list of files
            Select Case True
                Case IsImage(FX)
                    AddSlide("IMAGE", True).Filename = FX
                Case IsMovie(FX)
                    AddSlide("MOVIE", True).Filename = FX
                ' Shows are loaded from .mgl files, and from .txt names too.
                Case IsTextfile(FX), LCase(FX).EndsWith(".mgl")
                    LoadSlideShow(FX)
                Case IO.Directory.Exists(FX)
                    Me.Cursor = Cursors.WaitCursor
                    NewSlide = AddSlide("BLANK", True)
                    NewSlide.Filename = FX
                    NewSlide.CreateCaptionSlide()
                    For Each FileX As System.IO.FileInfo In (New IO.DirectoryInfo(FX)).GetFiles              'if a directory is dragged in, look for relevant files in it
                        Select Case True
                            Case IsImage(FileX.FullName)
                                AddSlide("IMAGE", True).Filename = FileX.FullName
                            Case IsMovie(FileX.FullName)
                                AddSlide("MOVIE", True).Filename = FileX.FullName
                        End Select
                    Next
                    Me.Cursor = Cursors.Arrow
            End Select
        Next
        ' With a selection, the last dropped slide is selected, so the sort stops after it.
        SortSlides(SlideCount, If(SelectedSlide Is Nothing, pnlSlides.Controls.Count, SelectedSlide.Index) + 1)          'When a folder is dragged in, we sort the slides.
        RedrawStartFinishPanels()
        UpdateTotalTime()
    End Sub

    Private Function IsImage(ByVal f)       'Checks the filename to see that it has a photo extension
        ' Only these four spellings match; other mixes of case are not treated as images.
        Return (f.EndsWith(".jpg") Or f.EndsWith(".JPG") Or f.EndsWith(".JPEG") Or f.EndsWith(".jpeg"))
    End Function

    Private Function IsMovie(ByVal f As String)      'Checks the filename to see that it has a movie extension
        ' A name without a dot makes g the whole name, which then matches no movie extension.
        Dim g As String = f.Substring(f.LastIndexOf(".") + 1)
        g = UCase(g)
        Return ((g = "MPG") Or (g = "MOV") Or (g = "AVI") Or (g = "WMV"))
    End Function

    Private Function IsTextfile(ByVal f)         'Checks the filename to see that it has a '.txt' extension
        Return (f.EndsWith(".txt") Or f.EndsWith(".TXT"))
    End Function

    Private Sub pnlSlides_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlSlides.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub pnlSlides_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSlides.Paint
        Dim ItemRectangle As Rectangle
        Dim Linepos As Integer
        If CursorPos >= 0 Then
            ' Worked example: CursorPos 3 and scroll 0 give a bar at 386 to 389. That is inside
            ' the gap before slide 4, whose left edge is 3*128 + 8 = 392.
            Linepos = SlideSpace * CursorPos + pnlSlides.AutoScrollPosition.X + 2
            ItemRectangle = New Rectangle(Linepos, 0, 4, 140)
            e.Graphics.FillRectangle(Brushes.Black, ItemRectangle)
        End If
    End Sub

    Private Sub ScrollPanel(ByVal index)
        ' Keeps the given slide about two slots from the left edge, e.g. index 10 scrolls to 896.
        pnlSlides.AutoScrollPosition = New Point((index - 3) * SlideSpace, 0)      'Scrolls the slide panel horizontally to compensate for the number of slides
    End Sub

    Private Sub picPhotoStart_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPhotoStart.MouseEnter
        ' Focus is needed here because mouse-wheel events go to the focused control.
        picPhotoStart.Focus()
    End Sub

    Private Sub picPhotoStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseDown
        DraggingStart = True
        DraggingStartLocation = e.Location
    End Sub

    Private Sub picPhotoStart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseMove
        If DraggingStart Then
            Dim NewX As Integer
            Dim NewY As Integer
            NewX = picPhotoStart.Location.X                          'Old position
            NewY = picPhotoStart.Location.Y
            NewX += e.Location.X - DraggingStartLocation.X           'Amount by which mouse moves
            NewY += e.Location.Y - DraggingStartLocation.Y
            ' Preview pixels are multiplied back by ScaleFactor so the origin stays in full-screen
            ' pixels.
            SelectedSlide.OriginStart.X = NewX * ScaleFactor                  'Set up the new 'original' origin
            SelectedSlide.OriginStart.Y = NewY * ScaleFactor
            picPhotoStart.Location = New Point(NewX, NewY)           'The image is 'dragged' across to its new location
        End If
    End Sub

    Private Sub picPhotoStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseUp
        DraggingStart = False
        ReDrawPhotoStart(SelectedSlide)
        SelectedSlide.SetInterval2()
        RedrawPanControls(SelectedSlide)
    End Sub

    Private Sub picPhotoStart_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoStart.MouseWheel
        Dim Factor As Double
        Factor = 1.2
        If e.Delta < 0 Then Factor = 1 / Factor
        ' Zooming in stops once the factor passes 10; zooming out has no limit.
        If SelectedSlide.ZfactorStart > 10 And Factor > 1 Then Exit Sub
        SelectedSlide.ZfactorStart *= Factor
        ' Keeps the image point under the preview centre fixed. With centre C = 512 screen pixels,
        ' origin 0 and Factor 1.2, the origin becomes -102.4, so the picture grows 20% about the
        ' centre.
        SelectedSlide.OriginStart.X = ScaleFactor * pnlPhotoStart.Width * (1 - Factor) / 2 + SelectedSlide.OriginStart.X * Factor
        SelectedSlide.OriginStart.Y = ScaleFactor * pnlPhotoStart.Height * (1 - Factor) / 2 + SelectedSlide.OriginStart.Y * Factor
        SelectedSlide.SetPanFlag()
        ReDrawPhotoStart(SelectedSlide)
        SelectedSlide.SetInterval2()
        RedrawPanControls(SelectedSlide)
    End Sub

    Private Sub picPhotoFinish_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPhotoFinish.MouseEnter
        picPhotoFinish.Focus()
    End Sub

    Private Sub picPhotoFinish_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseDown
        DraggingFinish = True
        DraggingFinishLocation = e.Location
    End Sub

    Private Sub picPhotoFinish_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseMove
        If DraggingFinish Then
            Dim NewX As Integer
            Dim NewY As Integer
            NewX = picPhotoFinish.Location.X                           'Old position
            NewY = picPhotoFinish.Location.Y
            NewX += e.Location.X - DraggingFinishLocation.X            'Amount by which mouse moves
            NewY += e.Location.Y - DraggingFinishLocation.Y
            SelectedSlide.OriginFinish.X = NewX * ScaleFactor                   'Set up the new 'origin'
            SelectedSlide.OriginFinish.Y = NewY * ScaleFactor
            picPhotoFinish.Location = New Point(NewX, NewY)            'The image is 'dragged' across to its new location
        End If
    End Sub

    Private Sub picPhotoFinish_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseUp
        DraggingFinish = False
        ReDrawPhotoFinish(SelectedSlide)
        SelectedSlide.SetInterval2()
        RedrawPanControls(SelectedSlide)
    End Sub

    Private Sub picPhotoFinish_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPhotoFinish.MouseWheel
        Dim Factor As Double
        Factor = 1.2
        If e.Delta < 0 Then Factor = 1 / Factor
        If SelectedSlide.ZfactorFinish > 10 And Factor > 1 Then Exit Sub
        SelectedSlide.ZfactorFinish *= Factor
        SelectedSlide.OriginFinish.X = ScaleFactor * pnlPhotoFinish.Width * (1 - Factor) / 2 + SelectedSlide.OriginFinish.X * Factor
        SelectedSlide.OriginFinish.Y = ScaleFactor * pnlPhotoFinish.Height * (1 - Factor) / 2 + SelectedSlide.OriginFinish.Y * Factor
        SelectedSlide.SetPanFlag()
        ReDrawPhotoFinish(SelectedSlide)
        SelectedSlide.SetInterval2()
        RedrawPanControls(SelectedSlide)
    End Sub

    ''' <summary>
    ''' MainWindow_Load sets CheckBox3 from ShowCaption, which runs this handler with the same
    ''' value.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ShowCaption = CheckBox3.Checked
    End Sub

End Class
