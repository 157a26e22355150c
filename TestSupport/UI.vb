Imports System.Reflection

''' <summary>
''' Shared by both programs' tests. Windows Forms under Mono wants one UI thread, and the default
''' form instances (My.Forms) belong to the thread that made them, so every test runs its body
''' on one long-lived thread through Run. Modal boxes that a test reaches are answered by Answer.
''' </summary>
Public Module UI
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UIThread As Threading.Thread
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
    ''' Clicks, in each modal box that opens from now on, the button whose text comes next.
    ''' </summary>
    Public Sub Answer(ByVal ParamArray Buttons() As String)
        Dim Pending As New Queue(Of String)(Buttons)
        Dim Ticker As New Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    If Pending.Count = 0 Then Ticker.Dispose() : Return
                                    For Each Box As Form In Application.OpenForms
                                        If Not Box.Modal Then Continue For
                                        Dim Wanted = FindButton(Box, Pending.Peek)
                                        If Wanted Is Nothing Then Continue For
                                        Dim Message = Box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        Seen.Add(If(Message Is Nothing, Box.Text, Message.GetValue(Box)))
                                        Pending.Dequeue()
                                        Wanted.PerformClick()
                                        Exit For
                                    Next
                                End Sub
        Ticker.Start()
    End Sub

    Private Function FindButton(ByVal Parent As Control, ByVal Text As String) As Button
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is Button AndAlso Child.Text.Replace("&", "") = Text Then Return Child
            Dim Inner = FindButton(Child, Text)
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

    ''' <summary>Reads a field of the program that is not public.</summary>
    Public Function GetPrivate(ByVal Target As Object, ByVal Name As String) As Object
        Return Target.GetType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Target)
    End Function

    ''' <summary>Lets the forms paint and their timers tick for the given time.</summary>
    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until = Date.Now.AddMilliseconds(Milliseconds)
        While Date.Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Writes a JPEG of the given size (a plain colour) and returns its path.</summary>
    Public Function MakePicture(ByVal Folder As String, ByVal Name As String, ByVal Width As Integer, ByVal Height As Integer) As String
        Directory.CreateDirectory(Folder)
        Dim Path = IO.Path.Combine(Folder, Name)
        Using Picture As New Bitmap(Width, Height)
            Using G = Graphics.FromImage(Picture)
                G.Clear(Color.SteelBlue)
            End Using
            Picture.Save(Path, Imaging.ImageFormat.Jpeg)
        End Using
        Return Path
    End Function

    ''' <summary>A new empty folder under the temporary folder.</summary>
    Public Function NewFolder() As String
        Dim Path = IO.Path.Combine(IO.Path.GetTempPath, "slides-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path)
        Return Path
    End Function
End Module
