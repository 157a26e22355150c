''' <summary>
''' All commands act on the single device named by sAlias, so only one clip can be open through
''' these routines at a time. mediaErrorCode and mediaErrorInfo hold the result of the last call
''' that touched them.
''' </summary>
Module mMediaControl
    Public mediaErrorCode As Long
    Public mediaErrorInfo As String
    Private Declare Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathNameA" ( _
      ByVal lpszLongPath As String, _
      ByVal lpszShortPath As String, _
      ByVal cchBuffer As Integer) As Integer
    ''' <summary>
    ''' The "A" entry points take ANSI strings. A reply buffer must be a String already padded to
    ''' the length passed, because the API writes into it. Passing "" with length 0 means no reply
    ''' is wanted.
    ''' </summary>
    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
    Private Declare Function mciGetErrorString Lib "winmm.dll" Alias "mciGetErrorStringA" (ByVal dwError As Integer, ByVal lpstrBuffer As String, ByVal uLength As Integer) As Integer
    ' Description: Sets the alias for using the mci APIs.
    ' Parameters: SetAlias - the alias to be set.
    ' Returns: string - the existing alias if SetAlias is empty. Otherwise "" is returned, both after setting the alias and in the event of an error.
    Private sAlias As String = ""
    Public Function mediaAlias(Optional ByVal SetAlias As String = "") As String
        Dim iPos As Integer
        Dim iChar As Integer
        Dim iLenSetAlias As Integer

        ' Spaces are removed before the empty check, so an alias of only spaces returns the
        ' current alias instead of setting one.
        SetAlias = Replace(SetAlias, " ", "")
        ' Just send back the existing alias (if there is one)
        If SetAlias = "" Then Return sAlias
        ' Validate the alias.
        iLenSetAlias = Len(SetAlias)
        For iPos = 1 To iLenSetAlias
            iChar = Asc(Mid(SetAlias, iPos, 1))
            ' Only 0-9, A-Z and a-z pass, because the alias is pasted into space-separated command
            ' strings. For example, "clip 1" becomes "clip1" and is accepted, while "my_clip"
            ' fails because "_" (95) falls in the 91-96 gap.
            If iChar < 48 Or (iChar > 57 And iChar < 65) Or (iChar > 90 And iChar < 97) Or iChar > 122 Then
                mediaErrorCode = 1002
                mediaErrorInfo = "Invalid character(s) in alias."
                ' On failure sAlias keeps its old value. The return is "" here and on success
                ' alike, so callers must read mediaErrorCode to tell them apart.
                Return ""
            End If
        Next
        ' Set the alias
        sAlias = SetAlias
        ' Clear any previous errors
        mediaErrorCode = 0
        mediaErrorInfo = Nothing
        ' End with a successful return
        Return ""
    End Function
    ' Description: Opens the file for playing and displaying.
    ' Parameters: strFilename - the file you want to play. This can be any file type that has the appropriate codec installed on the machine.
    '               ObjectHandle( the Handle of the form that is to display the movie. If it is null, a separate window will be created.
    'Returns: nothing
    Public Sub mediaOpen(ByVal [Filename] As String, Optional ByVal ObjectHandle As String = Nothing)
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String
        Dim m_strFilename As String

        ' Init
        If NoAlias() Then Exit Sub
        ' Get the short path name of the file
        m_strFilename = Space(255)
        ' MCI splits the command string at spaces, so the short form of the path is used to keep
        ' the file name as one token.
        GetShortPathName([Filename], m_strFilename, 255)
        ' The buffer starts as 255 spaces. If the call writes no path, it trims to "" and the open
        ' is refused with code 1003 before MCI is called.
        m_strFilename = Trim(Replace(m_strFilename, Chr(0), ""))
        If m_strFilename = "" Then
            mediaErrorCode = 1003
            mediaErrorInfo = "File does not exist."
            Exit Sub
        End If
        ' Use the appropriate command
        If ObjectHandle = Nothing Then
            ' The alias names the device, and every later command in this module refers to it by
            ' that name.
            strCommand = "open " & m_strFilename & " type mpegvideo alias " & sAlias
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        Else
            ' "style child" puts the video inside the window whose handle is given as a decimal
            ' string. The same string is converted with CInt for the callback argument.
            strCommand = "open " & m_strFilename & " type mpegvideo alias " & sAlias & " parent " & ObjectHandle & " style child"
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, CInt(ObjectHandle))
        End If
        ' A nonzero return is the MCI error code. Zero means success.
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Set the time format to milliseconds
            strCommand = "set " & sAlias & " time format milliseconds"
            ' Every from, to, seek and status value in this module is in milliseconds because of
            ' the format set here.
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, 0)
            ' The open has already succeeded at this point, so the device stays open under the
            ' alias and still needs mediaClose.
            If iRetVal Then
                ' Should never get to here
                GetError(iRetVal)
            Else
                ' Clear any previous error codes
                mediaErrorCode = 0
                mediaErrorInfo = Nothing
            End If
        End If
    End Sub
    ' Description: Plays what is loaded by the mediaOpen sub.
    ' Parameters: FromTime is the time in milliseonds from the start of the movie file to begin playing. The default value is -1, which plays from the current position.
    '              ToTime is the time in milliseonds from the start of the movie file to end playing. The default value is -1, which is the end of the movie.
    ' Returns: nothing
    Public Sub mediaPlay(Optional ByVal FromTime As Integer = -1, Optional ByVal ToTime As Integer = -1)
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Sub
        ' Use the appropriate command
        If FromTime = -1 And ToTime = -1 Then
            ' -1 marks "not given", so position -1 cannot be requested, while 0 plays from the
            ' start.
            strCommand = "play " & sAlias
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        ElseIf FromTime = -1 And ToTime <> -1 Then
            ' For example, ToTime = 8000 sends "play <alias> to 8000", playing from the current
            ' position up to 8 seconds.
            strCommand = "play " & sAlias & " to " & ToTime
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        ElseIf FromTime <> -1 And ToTime = -1 Then
            strCommand = "play " & sAlias & " from " & FromTime
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        Else
            ' For example, FromTime = 2000 and ToTime = 5000 play three seconds of the clip.
            strCommand = "play " & sAlias & " from " & FromTime & " to " & ToTime
            strReturn = ""
            iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        End If
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Pauses a movie file that has been loaced by the mediaOpen sub.
    ' Parameters:none
    ' Returns: nothing
    Public Sub mediaPause()
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Sub
        ' Use the appropriate command
        strCommand = "pause " & sAlias
        strReturn = ""
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Resumes playing a movie that has been paused.
    ' Parameters:none
    ' Returns: nothing
    Public Sub mediaResume()
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Sub
        ' Use the appropriate command
        strCommand = "resume " & sAlias
        strReturn = ""
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Stops a movie that is playing.
    ' Parameters:none
    ' Returns: nothing
    Public Sub mediaStop()
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Sub
        ' Use the appropriate command
        strCommand = "stop " & sAlias
        strReturn = ""
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Closes a movie file. Playing, stopping and pausing will not work after you use this command.
    ' Parameters:none
    ' Returns: nothing
    Public Sub mediaClose()
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Sub
        ' Use the appropriate command
        strCommand = "close " & sAlias
        strReturn = ""
        ' The alias stays set, so mediaOpen can reuse it for the next file.
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
        ' The alias doesn't change after a close. If you want to close all files, call the mediaCloseAll() sub.
    End Sub
    ' Description: Closes all files that are open. Playing, stopping and pausing will not work until a file is opened again.
    ' Parameters:none
    ' Returns: nothing
    Public Sub mediaCloseAll()
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        strCommand = "close all"
        strReturn = ""
        ' This has no alias check, so it works even when no alias has been set.
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Sets the current position of the movie to the point in the movie you want to play from. It is measued in milliseconds from the start of the file.
    ' Parameters: lPosition - the position you want to change the movie to.
    ' Returns: nothing
    Public Sub mediaSetPosition(ByVal lPosition As Long)
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Use the appropriate command
        strCommand = "seek " & sAlias & " to " & lPosition
        ' For example, lPosition = 90000 moves to 1.5 minutes into the clip.
        strReturn = ""
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Sets the volume of a movie.
    ' Parameters: lVolume - The volume level you want to set. This value can be between 0 to 1000
    ' Returns: nothing
    Public Sub mediaSetVolume(ByVal lVolume As Long)
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Use the appropriate command
        strCommand = "setaudio " & sAlias & " volume to " & lVolume
        strReturn = ""
        ' For example, lVolume = 500 asks for half of the 0-1000 range.
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Sets the size and location of the movie window.
    ' Parameters: lX - The starting horizontal point of the window inside its parent.
    '             lY - The starting vertical point of the window inside its parent.
    '             lWidth - The width of the movie window.
    '             lHeight - The height of the movie window.
    Public Sub mediaSetDimentions(ByVal lX As Long, ByVal lY As Long, ByVal lWidth As Long, ByVal lHeight As Long)
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Use the appropriate command
        strCommand = "put " & sAlias & " window at " & lX & " " & lY & " " & lWidth & " " & lHeight
        ' The four numbers are left, top, width and height inside the parent. For example, "put
        ' <alias> window at 0 0 640 480".
        strReturn = ""
        iRetVal = mciSendString(strCommand, strReturn, 0, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' Clear any previous error codes
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Sub
    ' Description: Returns the length of a movie in milleseconds.
    ' Parameters: none
    ' Returns: lenth -  The length of the movie in milleseconds. You may want to divide it by 1000 to get the movieLenth in seconds.
    Public Function mediaGetLength() As Long
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "status " & sAlias & " length"
        ' The length 128 matches the Space(128) buffer. The reply ends in a NUL, which is removed
        ' along with the padding before Val reads the number.
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            ' On failure, or when no alias is set, the function falls out and returns 0, the same
            ' as a zero-length clip. Only the failure path touches mediaErrorCode here, so check
            ' it before trusting a 0.
            GetError(iRetVal)
        Else
            Return Val(Trim(Replace(strReturn, Chr(0), "")))
        End If
    End Function
    ' Description: Returns the current position of the movie being played. It is measured in milleseconds from the start of the movie.
    ' Parameters:none
    ' Returns: Position - The position in milleseconds from the beginning of the movie (0)
    Public Function mediaGetPosition() As Long
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "status " & sAlias & " position"
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            ' As with the length, a failure returns 0, which cannot be told from position 0
            ' without mediaErrorCode.
            GetError(iRetVal)
        Else
            Return Val(Trim(Replace(strReturn, Chr(0), "")))
        End If
    End Function
    ' Description: Returns the volume of the sound associate with the movie being played.
    ' Parameters:none
    ' Returns: Volume - Ranges between 0-to 1000 where 0 is no Volume and 1000 is full sound.
    Public Function mediaGetVolume() As Long
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "status " & sAlias & " volume"
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            Return Val(Trim(Replace(strReturn, Chr(0), "")))
        End If
    End Function
    ' Description: retrieves the current state of the mci object.
    ' Parameters:none
    ' Returns: Status - "play"    - a movie is playing
    '                   "stop"    - a movie has been stopped by the stop method
    '                   "pause"   - a movie has been paused by the pause method
    '                   "open"    - a movie file has been opened but not yet stopped, playing or paused
    '                   "not open" - either no movie file has been opened or the mci object has been closed
    '                   "" - There is an error.
    Public Function mediaGetStatus() As String
        ' With no alias set, this exits before any assignment and returns Nothing rather than "",
        ' and the error fields are left unchanged.
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "status " & sAlias & " mode"
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            GetError(iRetVal)
            Return ""
        Else
            ' The mode text is returned as MCI gives it, with padding and NULs removed.
            Return Trim(Replace(strReturn, Chr(0), ""))
        End If
    End Function
    ' Description: tells you the frame rate of the movie. It returns the frames per second (FPS).
    ' Parameters:none
    ' Returns: FrameRate - The movie's Frame Rate in Frames per Secon(FPS).
    Public Function mediaGetFrameRate() As Double
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "status " & sAlias & " frame rate"
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            Return Val(Trim(Replace(strReturn, Chr(0), "")))
        End If
    End Function
    ' Description: Returns the number of frames dropped since the movie started playing.
    ' Parameters:none
    ' Returns: mediaFrDrp - The number of frames droped.
    Public Function mediaGetFramesDropped() As Long
        Dim iRetVal As Integer
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "status " & sAlias & " frames skipped"
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            Return Val(Trim(Replace(strReturn, Chr(0), "")))
        End If
    End Function
    ' Description: Returns the size and location of the movie window.
    ' Parameters: none
    ' Returns: Dimensions - a Rectangle (with Left,Top,Width and Height parameters)
    Public Function mediaGetDimentions() As Rectangle
        Dim iRetVal As Integer
        Dim Arr() As String
        Dim strReturn As String
        Dim strCommand As String

        ' Init
        If NoAlias() Then Exit Function
        ' Use the appropriate command
        strReturn = Space(128)
        strCommand = "where " & sAlias & " window"
        iRetVal = mciSendString(strCommand, strReturn, 128, 0)
        If iRetVal Then
            GetError(iRetVal)
        Else
            ' The reply holds four space-separated numbers: left, top, width and height. For
            ' example, "0 0 640 480" gives X=0, Y=0, Width=640, Height=480.
            Arr = Split(Trim(Replace(strReturn, Chr(0), "")), " ")
            ' Assigning to the function name sets the return value. On error or with no alias, an
            ' all-zero Rectangle is returned.
            mediaGetDimentions.X = Arr(0)
            mediaGetDimentions.Y = Arr(1)
            mediaGetDimentions.Width = Arr(2)
            mediaGetDimentions.Height = Arr(3)
            mediaErrorCode = 0
            mediaErrorInfo = Nothing
        End If
    End Function
    ' Description: Called when an mci API returns an error. It updates mediaErrorCode and mediaErrorInfo with the error code and the description returned from the mciGetErrorString API.
    ' Parameters: ErrorCode - the error code retunred from the mciSendString API.
    ' Returns: nothing
    Private Sub GetError(ByVal ErrorCode As Long)
        '    Take error code and get error string info
        '    variable using this function and code
        mediaErrorCode = ErrorCode
        ' The buffer length passed to mciGetErrorString is taken from this 128-space string, so
        ' the two must stay in step.
        mediaErrorInfo = Space(128)
        mciGetErrorString(mediaErrorCode, mediaErrorInfo, Len(mediaErrorInfo))
        mediaErrorInfo = Trim(Replace(mediaErrorInfo, Chr(0), ""))
        ' This covers codes for which MCI supplies no text. Codes 1002 and 1003 are set directly
        ' by this module and never pass through here.
        If mediaErrorInfo = "" Then
            mediaErrorInfo = "No error information is available."
        End If
    End Sub
    ' Description: Validates that the alias has not been set.
    ' Parameters: none
    ' Returns: boolean
    Private Function NoAlias() As Boolean
        ' This returns True when no alias has been set, so callers exit before sending a command
        ' with no device name.
        If sAlias = "" Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
