Public Class Slide

    Public strFileName As String = ""       ' The name of the Slides image file
    ' ZFactors must be: 0 = size no change, < 0 = zoomout, > 0 = zoomin 
    Public bmBitMap As Bitmap               ' The image to be shown
    Dim bmThumb As Bitmap                   ' The thumbnail image for the GUI
    Public Index As Integer                 ' Make sure we can use this slide in collections and arrays
    Public ZfactorStart As Double           ' Zoomfactor to apply if PanFlag=....?
    Public ZfactorFinish As Double          ' Zoomfactor to apply if.... 
    Public OriginStart As Point             ' Starting Origin
    Public OriginFinish As Point            ' and the Finishing origin for Pan and Zoom effects
    Public Duration As Integer              ' The duration that the slide is shown for

    Public PanFlag As Boolean = False       ' TRUE means use the effect of panning from OrgStart TO OrgFinish     
    Public bEnabled As Boolean              ' TRUE if slide is to be shown
    Public bSelected As Boolean = False     ' TRUE if slide is selected in the GUI


    ' Create the mouse-down event
    Public Shadows Event SlideMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    ' Create the double-click event
    Public Shadows Event SlideDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    ' Create the single-click event
    Public Shadows Event SlideClick(ByVal sender As Object, ByVal e As EventArgs)

    '***********************************************************************
    '* Constructor
    '***********************************************************************
    Sub New(ByVal strFN As String)

        InitializeComponent()                       ' Initialize the control
        strFileName = strFN
        ' Throws if the file is missing or not a readable image; the constructor does not catch
        ' it.
        bmBitMap = New Bitmap(strFileName)          ' Load the image
        ' Scale so the width fits picSlide, e.g. 94 / 800 = 0.1175 for an 800x1200 image.
        Dim ZF As Double = CDbl(picSlide.Width) / CDbl(bmBitMap.Width)      ' The Zoom factor
        ' If the scaled height still overflows (1200 * 0.1175 = 141 > 94), fit the height instead:
        ' 94 / 1200 gives a 63x94 thumbnail.
        If (bmBitMap.Height * ZF) > picSlide.Height Then
            ZF = CDbl(picSlide.Height) / CDbl(bmBitMap.Height)
        End If
        ' The abort callback and callback data are required arguments; neither is used here.
        picSlide.Image = bmBitMap.GetThumbnailImage(CInt(bmBitMap.Width * ZF), CInt(bmBitMap.Height * ZF), Nothing, IntPtr.Zero)
        Duration = 3000                             ' Default to 3 seconds viewing time
        PanFlag = False                             ' Default to no panning
        bEnabled = True                             ' Draw in white
        bSelected = False                           ' Draw with no border
        DrawSlide()                                 ' Draw the Slide in the current state

    End Sub

    '***********************************************************************
    '* Access the FileName string via the property cell
    '***********************************************************************
    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal value As String)
            ' Only the label follows the new name; the bitmap and thumbnail stay those loaded in
            ' the constructor.
            strFileName = value
            DrawSlide()
        End Set
    End Property

    '***********************************************************************
    '* Toggly the enable flag
    '***********************************************************************
    Private Sub Control_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFilename.Click
        ' Only clicks on the name label toggle the slide; presses on the picture are passed on
        ' instead.
        bEnabled = Not bEnabled
        DrawSlide()
    End Sub


    '***********************************************************************
    '* Handle the slide being Double-Clicked
    '***********************************************************************
    Private Sub Control_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSlide.DoubleClick
        ' Raise an event to whoever has hooked into us, to report the slide we clicked on
        RaiseEvent SlideDoubleClick(Me, e)  ' Raise a Double-click event
    End Sub

    '***********************************************************************
    '* Handle the slide being Clicked
    '***********************************************************************
    Private Sub Control_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSlide.MouseDown
        ' Only picSlide is wired to this handler, so the cast always has a control.
        Dim ctl As Control = DirectCast(sender, Control)
        ' Shift the point by picSlide's offset in its parent, so a press at (5,5) on the picture
        ' at (11,8) is reported as (16,13).
        Dim evnt As New MouseEventArgs(e.Button, e.Clicks, e.X + ctl.Left, e.Y + ctl.Top, e.Delta)
        ' Raise an event to whoever has hooked into us, to report the slide we clicked on
        RaiseEvent SlideMouseDown(Me, evnt) ' Raise a mouse-down event

    End Sub

    '***********************************************************************
    '* Handle the slide being Selected
    '***********************************************************************
    Public Sub SelectSlide(ByVal f As Object)

        ' The Object is converted to Boolean; Nothing counts as False.
        If f Then
            bSelected = True
        Else
            bSelected = False
        End If
        DrawSlide()
    End Sub

    '***********************************************************************
    '* Draw the slide - short & sweet!
    '***********************************************************************
    Public Sub DrawSlide()

        Try
            lblFilename.Text = System.IO.Path.GetFileName(strFileName)
            If strFileName <> "" Then
            Else
                ' An empty name clears the thumbnail; any other name keeps the current one.
                picSlide.Image = Nothing
            End If

            'Also draw the border if selected
            If bSelected Then
                picSlide.BorderStyle = BorderStyle.FixedSingle
            Else
                picSlide.BorderStyle = BorderStyle.None
            End If

            'Change the colour if the Slide has been diabled
            If bEnabled = False Then
                Panel1.BackColor = Color.LightGray
            Else
                Panel1.BackColor = Color.White
            End If

        Catch ex As Exception


            ' Errors are shown to the user rather than passed to the caller.
            MsgBox("An exception occured when trying to render the Slide for the image '" + strFileName + "' with the message:" + vbCrLf + vbCrLf + ex.ToString, MsgBoxStyle.Exclamation)
        End Try

    End Sub

End Class
