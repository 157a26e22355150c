Imports System.Reflection

''' <summary>
''' Shared by both programs' tests. Windows Forms under Mono wants one UI thread, and the default
''' form instances (My.Forms) belong to the thread that made them, so every test runs its body
''' on one long-lived thread through Run. Modal boxes that a test reaches are answered by Answer.
''' </summary>
Public Module UI
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UIThread As Threading.Thread
    Private ReadOnly Steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private Ticker As Timer
    Private ReadOnly DialogFolder As String = NewFolder()
    ''' <summary>The message (or title) of each modal box that Answer clicked, oldest first.</summary>
    Public ReadOnly Seen As New List(Of String)

    Public Sub Run(ByVal Body As Action)
        If UIThread Is Nothing Then
            UIThread = New Threading.Thread(Sub()
                                                For Each Item In Work.GetConsumingEnumerable()
                                                    Item()
                                                Next
                                            End Sub)
            UIThread.SetApartmentState(Threading.ApartmentState.STA)
            UIThread.IsBackground = True
            UIThread.Start()
        End If
        Dim Failure As Exception = Nothing
        Dim Done As New Threading.ManualResetEvent(False)
        Work.Add(Sub()
                     Try
                         Seen.Clear()
                         Steps.Clear()
                         Body()
                     Catch ex As Exception
                         Failure = ex
                     End Try
                     Done.Set()
                 End Sub)
        Done.WaitOne()
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>
    ''' Queues an answer for the next modal box that opens: Fill (if given) acts on the box, then
    ''' the button with the given text is clicked. Boxes are answered in the order queued.
    ''' </summary>
    Public Sub Answer(ByVal Button As String, Optional ByVal Fill As Action(Of Form) = Nothing)
        Steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(Button, Fill))
        ' Mono's file dialog opens in the folder it showed last (kept in ~/.mono/mwf_config) and makes thumbnails of the
        ' pictures there on a thread that deadlocks with a click before it ends: an answered box opens in an empty folder.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", DialogFolder})
        If Ticker IsNot Nothing Then Return
        Ticker = New Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    If Steps.Count = 0 Then Return
                                    For Each Box As Form In Application.OpenForms
                                        Dim Wanted = If(Box.Modal AndAlso Box.Visible, FindControl(Of Button)(Box, Steps.Peek.Key), Nothing)
                                        If Wanted Is Nothing Then Continue For
                                        Dim Message = Box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        Seen.Add(If(Message Is Nothing, Box.Text, Message.GetValue(Box)))
                                        Dim Filler = Steps.Dequeue.Value
                                        If Filler IsNot Nothing Then Filler(Box)
                                        Wanted.PerformClick()
                                        Exit For
                                    Next
                                End Sub
        Ticker.Start()
    End Sub

    ''' <summary>Answers the next folder dialog with the folder given (one under the home folder, where its tree reaches).</summary>
    Public Sub AnswerFolder(ByVal Folder As String)
        Answer("OK", Sub(Box)
                         Dim Tree = FindControl(Of TreeView)(Box, Nothing)
                         Tree.GetType.GetProperty("SelectedPath").SetValue(Tree, Folder)
                     End Sub)
    End Sub

    ''' <summary>Types a path into the file name box of a file dialog.</summary>
    Public Sub TypeFileName(ByVal Box As Form, ByVal Path As String)
        FindControl(Of ComboBox)(Box, Nothing).Text = Path
    End Sub

    ''' <summary>The first control of the type with the text given (for Nothing, an editable one).</summary>
    Public Function FindControl(Of T As Control)(ByVal Parent As Control, ByVal Text As String) As T
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is T Then
                If Text Is Nothing Then
                    If TypeOf Child IsNot ComboBox OrElse CType(Child, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return Child
                ElseIf Child.Text.Replace("&", "") = Text Then
                    Return Child
                End If
            End If
            Dim Inner = FindControl(Of T)(Child, Text)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    ''' <summary>Calls a member of the program that is not public, as its menu item or button does.</summary>
    Public Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        For Each Method In Target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            If Method.Name = Name AndAlso Method.GetParameters.Length = Args.Length Then Return Method.Invoke(Target, Args)
        Next
        Throw New MissingMethodException(Target.GetType.Name, Name)
    End Function

    ''' <summary>Clicks a menu item or button through its handler, as a user's click does.</summary>
    Public Sub Click(ByVal Target As Object, ByVal Handler As String)
        CallPrivate(Target, Handler, Target, EventArgs.Empty)
    End Sub

    ''' <summary>Lets the forms paint and their timers tick until the condition holds (or the time is up).</summary>
    Public Function PumpUntil(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 10000) As Boolean
        Dim Limit = Date.Now.AddMilliseconds(Milliseconds)
        While Date.Now < Limit
            If Condition() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return Condition()
    End Function

    ''' <summary>Writes a JPEG of the given size and returns its path.</summary>
    Public Function MakePicture(ByVal Folder As String, ByVal Name As String, ByVal Width As Integer, ByVal Height As Integer) As String
        Dim Path = IO.Path.Combine(Folder, Name)
        Using Picture As New Bitmap(Width, Height)
            Using G = Graphics.FromImage(Picture)
                G.Clear(Color.SteelBlue)
                G.FillRectangle(Brushes.Orange, 0, 0, Width \ 2, Height \ 3)
            End Using
            Picture.Save(Path, Imaging.ImageFormat.Jpeg)
        End Using
        Return Path
    End Function

    ''' <summary>A new empty folder under the temporary folder (or the home folder).</summary>
    Public Function NewFolder(Optional ByVal InHome As Boolean = False) As String
        Dim Path = IO.Path.Combine(If(InHome, Environment.GetFolderPath(Environment.SpecialFolder.Personal), IO.Path.GetTempPath), "slides-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path)
        Return Path
    End Function
End Module

''' <summary>
''' Drives the real X pointer with xdotool while the test's UI thread goes on pumping, for the
''' jobs that read the mouse itself (GetAsyncKeyState through the user32 stand-in).
''' </summary>
Public Module Pointer
    ''' <summary>Starts xdotool with the given commands, where X and Y are a control's screen point.</summary>
    Public Function Drive(ByVal Commands As String) As Process
        PumpUntil(Function() False, 300)            ' lets the window show and settle first
        Return Process.Start(New ProcessStartInfo("xdotool", Commands) With {.UseShellExecute = False})
    End Function

    Public Function Centre(ByVal Target As Control) As Point
        Return Target.PointToScreen(New Point(Target.Width \ 2, Target.Height \ 2))
    End Function
End Module
