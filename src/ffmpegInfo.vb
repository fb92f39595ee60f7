' Runs ffmpeg.exe from an Engines folder with only "-i" on the file and reads what it writes to
' standard error. From that output it keeps three strings: the Duration line and the first Video
' and Audio stream lines. The constructor does this parsing at once, and when a field cannot be
' filled the error handler substitutes placeholder text. Every accessor then parses those strings
' by passing a start and an end marker to getInfo. Some accessors depend on fields set by others:
' colorSpace calls vMediaType to set vFormat, and aSamplingRate calls GetAudioFormat to set mType.
' Resolution, ResHorizontal and ResVertical chain through colorSpace in turn.
Option Explicit On
Option Strict On
Imports System.Text.RegularExpressions
Class ffmpegInfo
    ''' <summary>
    ''' Program holds the Duration line, and DefaultAudio and DefaultVideo hold each stream line
    ''' from "Audio:" or "Video:" onward.
    ''' </summary>
    Dim Program As String
    Dim DefaultAudio As String
    Dim DefaultVideo As String

    ''' <summary>
    ''' vFormat and mType are set as side effects of vMediaType and GetAudioFormat.
    ''' </summary>
    Dim vFormat As String
    Dim mType As String
    Dim fileName As String
    Dim SavedFrameCount As Integer

    Sub New(ByVal fName As String)
        fileName = fName
        get_ffmpegInfo()
    End Sub

    Function getFileName() As String
        Return fileName
    End Function

    ''' <summary>
    ''' Decimal megabytes: 2,500,000 bytes gives "2.5". Any failure gives "0".
    ''' </summary>
    Function fileSizeInMB() As String
        Try
            Return CStr(My.Computer.FileSystem.GetFileInfo(fileName).Length / 1000000)
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    Private Sub get_ffmpegInfo()
        On Error GoTo err_
        Dim ffmpeg As Process = System.Diagnostics.Process.Start _
            (New System.Diagnostics.ProcessStartInfo(IO.Path.Combine("Engines", "ffmpeg.exe"), "-i " & addQuotes(fileName)) _
                With {.WindowStyle = ProcessWindowStyle.Hidden, .UseShellExecute = False, .RedirectStandardError = True, _
                        .RedirectStandardOutput = True, .CreateNoWindow = True})
        ' Standard error is read to the end before waiting, so ffmpeg cannot stall on a full pipe
        ' before it exits.
        Dim info As String = ffmpeg.StandardError.ReadToEnd
        ffmpeg.WaitForExit()
        ffmpeg.Dispose()

        ' Keeps the text from "Input #0" up to just before the last "must", with case ignored and
        ' a greedy match. Singleline lets the match span lines, and no match leaves an empty
        ' string.
        info = Regex.Match(info, "\bInput\b\s\#0.*(?=Must)", RegexOptions.IgnoreCase Or RegexOptions.Singleline).Value.Trim
        ' With Multiline, $ ends the match at the end of the Duration line.
        Program = Regex.Match(info, "\bDuration:\s.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline).Value
        ' The lookbehind requires "Stream #0." then ": " on the same line, so the value starts at
        ' "Video:", for example "Video: mpeg2video, yuv420p, 720x480 [PAR 8:9 DAR 4:3], ...".
        Dim VideoStream As Match = Regex.Match(info, "(?<=\bStream\b\s\#0\..*:\s)Video:\s\b.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Dim AudioStream As Match = Regex.Match(info, "(?<=\bStream\b\s\#0\..*:\s)Audio:\s\b.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)

        DefaultVideo = VideoStream.Value

        DefaultAudio = AudioStream.Value
        Exit Sub

err_:
        ' On an ArgumentOutOfRangeException, the first field still Nothing gets placeholder text,
        ' and Resume Next continues after the failing statement.
        If TypeOf Err.GetException Is ArgumentOutOfRangeException Then
            If IsNothing(Program) Then
                Program = "Duration: 00:00:00.0, start: 0.000000, bitrate: 0 kb/s"
                Resume Next
            End If
            If IsNothing(DefaultVideo) Then
                DefaultVideo = "Stream #0.0: Video: NA, N/A, 0x0, 0 kb/s, 0 fps(r)"
                Resume Next
            End If
            If IsNothing(DefaultAudio) Then
                ' The fallback takes the text from " Audio:" through " stereo" and appends a
                ' comma, so channel parsing still finds a closing comma.
                If info.Contains(" Audio:") And info.Contains(" stereo") Then
                    DefaultAudio = TrimStreamInfo(info, " Audio:", " stereo") & ","
                Else
                    DefaultAudio = "Stream #0.1: Audio: N/A, 0 Hz, N/A, 0 kb/s"
                End If

                Resume Next
            End If
        ElseIf TypeOf Err.GetException Is AccessViolationException Then
            ' The message box is shown, then the sub returns with the fields in whatever state
            ' they had reached.
            MsgBox("Error Starting ffmpegInfo " & Err.Description, MsgBoxStyle.Critical, "Error")
        Else
            ' Any other error, such as an engine that cannot start, reaches the caller.
            Throw Err.GetException
        End If

    End Sub

    Public ReadOnly Property HasVideo() As Boolean
        Get
            ' In VB, Nothing = "" is True, so a stream that was never set counts as absent.
            If DefaultVideo = "" Then Return False
            Return True
        End Get
    End Property

    Public ReadOnly Property HasAudio() As Boolean
        Get
            If DefaultAudio = "" Then Return False
            Return True
        End Get
    End Property

    Public ReadOnly Property HasAudioAndVideo() As Boolean
        Get
            If Not HasAudio OrElse Not HasVideo Then Return False
            Return True
        End Get
    End Property

    Function pDurationInSec(Optional ByVal LengthInSeconds As Double = 0) As Double
        Try
            ' A positive argument is returned unchanged. Otherwise "00:01:30.50" between
            ' "Duration: " and "," gives 90.5, and a failed parse leaves t at zero.
            If LengthInSeconds <= 0 Then
                Dim t As TimeSpan
                TimeSpan.TryParse(getInfo(Program, "Duration: ", ","), t)
                Return t.TotalSeconds
            Else : Return LengthInSeconds
            End If
        Catch ex As InvalidCastException
            ErrorLogger(ex, "pDurationInSec")
            Return 0
        End Try

    End Function
    Public Function pDurationInMilSecs() As Double
        Try
            Dim t As TimeSpan
            ' The same parse in milliseconds: "00:01:30.50" gives 90500.
            TimeSpan.TryParse(getInfo(Program, "Duration: ", ","), t)

            Return t.TotalMilliseconds
        Catch ex As InvalidCastException
            ErrorLogger(ex, "pDurationInMilSecs")
            Return 0
        End Try

    End Function
    Private Function frameRate() As String
        Dim i As Integer
        'Tried only regexp didn't work
        Dim fRate = Regex.Match(DefaultVideo, "(?<=,\s)\d*\.\d*(?=\stb\(r\))").Value
        ' The empty branch falls through to the fallback below, as a zero rate does.
        If Not IsNumeric(fRate) Then

        ElseIf CDbl(fRate) > 0 Then
            Return fRate
        End If
        ' The fallback takes the text after the last comma with "fps(r)" removed, so ", 25 fps(r)"
        ' gives "25". With no comma at all, the rate is "1".
        i = DefaultVideo.LastIndexOf(",")
        If Not i < 0 Then
            fRate = Trim(DefaultVideo.Substring(i + 1).Replace("fps(r)", ""))
        Else
            fRate = CStr(1)
        End If

        Return fRate
    End Function
    Private Function frameCount(Optional ByVal clipLenInSecs As Double = 0) As Integer
        Try
            ' 90.5 s at 29.97 fps gives 2712.285, which CInt makes 2712. On an exception, the
            ' previously saved count is returned instead, which starts at 0.
            If clipLenInSecs <= 0 Then SavedFrameCount = CInt(pDurationInSec() * CDbl(frameRate())) _
            Else SavedFrameCount = CInt(clipLenInSecs * CDbl(frameRate()))
            Return SavedFrameCount
        Catch ex As Exception
            Return SavedFrameCount
        End Try
    End Function
    Function GetDAR() As Double
        Dim MyReg As RegexOptions
        MyReg = RegexOptions.IgnoreCase
        Try
            Dim sAspectRD As String
            Dim dAspectRD As Double
            ' "[PAR 8:9 DAR 16:9]" yields "16:9", which is then converted to a number.
            sAspectRD = Regex.Match(DefaultVideo, "(?<=\bDAR\b\s)\d*[:/]\d*(?=])", MyReg).Value
            dAspectRD = AspectRatioStrToDbl(sAspectRD)
            If dAspectRD <= 0 Then
                Exit Try
            Else : Return dAspectRD
            End If
        Catch ex As Exception

        End Try

        ' Reached when the DAR is missing, not positive or throws: 720 / 480 gives 1.5.
        Return CDbl(ResHorizontal) / CDbl(ResVertical)
    End Function
    Function vMediaType() As String
        ' Sets vFormat, which colorSpace needs. "mpeg2video" becomes "MPEG2"; the Replace is
        ' case-sensitive.
        vFormat = getInfo(DefaultVideo, "Video: ", ",")
        Return UCase(vFormat.Replace("video", ""))
    End Function
    Function colorSpace() As String
        vMediaType()
        ' Returns the field after the codec, for example "yuv420p".
        Return getInfo(DefaultVideo, vFormat & ", ", ",")
    End Function
    Function Resolution() As String
        ' Returns the text after the colour space up to "[", for example "720x480 ".
        Return getInfo(DefaultVideo, colorSpace() & ", ", "[")
    End Function
    Function ResolutionSz() As Size
        Return New Size(CInt(ResHorizontal()), CInt(ResVertical()))
    End Function
    Function ResHorizontal() As String

        ' The prepended "±" gives the start marker, so the text before "x" comes back, for example
        ' "720".
        Return getInfo("±" & Resolution(), "±", "x")
    End Function
    Function ResVertical() As String

        ' The appended "±" serves as the end marker, so the text after "x" comes back, for example
        ' "480".
        Return getInfo(Resolution() & "±", "x", "±")
    End Function
    Function vBitRate() As String
        Dim AudioBitRate As Integer
        Dim ProgramBitRate As Integer

        Try
            Integer.TryParse(getInfo(Program, "bitrate: ", " kb/s"), ProgramBitRate)
            ' The video bitrate is the program's less the audio's: 1500 − 192 = 1308. The result is
            ' "N\A" unless the audio figure is smaller.
            Integer.TryParse(aBitRate(), AudioBitRate)
            If AudioBitRate < ProgramBitRate Then Return CStr(ProgramBitRate - AudioBitRate)

        Catch
        End Try
        Return "N\A"

    End Function
    ''' <summary>
    ''' Sets mType. The flag selects ffmpeg-style names for AC3 and 16-bit PCM only; other codecs
    ''' are uppercased either way. With no audio the result is empty and mType is left as it was.
    ''' </summary>
    Public Function GetAudioFormat(Optional ByVal GetffmpegOptFmt As Boolean = False) As String
        Dim r As String = ""
        If Not HasAudio Then Return r
        mType = getInfo(DefaultAudio, "Audio: ", ",")

        Select Case mType.ToUpper
            Case "LIBA52"
                If GetffmpegOptFmt Then r = "ac3" _
                Else r = "LIBA52 (AC3)"
            Case "pcm_s16be".ToUpper, "pcm_s16le".ToUpper
                If GetffmpegOptFmt Then r = "wav" _
                Else r = "PCM (16-bit)"
            Case Else
                r = UCase(mType)
        End Select
        Return r
    End Function
    Function aSamplingRate() As String
        ' Called only to refresh mType. "Audio: mp2, 48000 Hz, stereo" gives "48000".
        GetAudioFormat()

        Return getInfo(DefaultAudio, mType & ", ", " Hz,")
    End Function
    Function aChannels() As String
        ' Channels are read between " Hz, " and the next comma. If channels is the last field, the
        ' regex below takes the rest of the line instead.
        Dim r As String = getInfo(DefaultAudio, " Hz, ", ",")
        If r = "stereo" OrElse r = "mono" OrElse IsNumeric(r) Then
            Return r
        Else
            r = Regex.Match(DefaultAudio, "\b(?<=Hz,\s).*$").Value.Trim
            If r = "stereo" OrElse r = "mono" OrElse IsNumeric(r) Then
                Return r
            Else : Return "N\A"

            End If

        End If
    End Function
    Function aBitRate() As String
        ' The channel text serves as the start marker, so "stereo, 192 kb/s" gives "192".
        ' Non-numeric or Nothing gives "0".
        Dim r As String = getInfo(DefaultAudio, aChannels() & ", ", " kb/s")
        If IsNothing(r) Or Not IsNumeric(r) Then Return CStr(0)
        Return r
    End Function
    ''' <summary>
    ''' Returns the span from the start marker through the end marker inclusive, trimmed. " Audio:"
    ''' and " stereo" on "... Audio: ac3, 48000 Hz, stereo" give "Audio: ac3, 48000 Hz, stereo".
    ''' </summary>
    Private Function TrimStreamInfo(ByVal searchStr As String, ByVal startStr As String, ByVal endStr As String) As String
        Dim StartIndex As Integer

        Dim endIndex As Integer
        StartIndex = searchStr.IndexOf(startStr)
        endIndex = searchStr.IndexOf(endStr, StartIndex) + endStr.Length
        TrimStreamInfo = searchStr.Substring(StartIndex, (endIndex - StartIndex))
        Return Trim(TrimStreamInfo)
    End Function
    ''' <summary>
    ''' The quotes keep a path containing spaces as one ffmpeg argument.
    ''' </summary>
    Private Function addQuotes(ByVal strIn As String) As String
        Return ControlChars.Quote & strIn & ControlChars.Quote
    End Function
End Class
