' Builds a DVD authoring project file (.gfd) for one video and audio pair. The constructor records
' title, resolution, TV standard and aspect ratio, and publishes the screen type to MyScreen.
' PassFileNames supplies the two part files. WriteDvdAuthorGFD then draws and saves a background
' image beside the video, fills placeholders in a text template from resources and per-caption
' settings, and writes the result. The calls must run in that order, because later steps read
' state set by earlier ones.
Imports System.IO
Public Class DvdAuthorFw
    Inherits Object
    ''' <summary>
    ''' Holds the background maker from the last draw; it is disposed right after saving.
    ''' </summary>
    Dim gBackGround As BackGroundMaker
    Dim aFileName, vFileName, vMovieTitle As String
    Dim ResH, ResV As String
    Dim vFR As String
    Dim vFileSize As String
    Dim duration As String

    Dim LeftPos As Integer
    ''' <summary>
    ''' Standard and AspectRatio hold enum values (NTSC 0, PAL 1; FullScreen 0, WideScreen 1), which
    ''' are written out as the NORM and MRATIO numbers.
    ''' </summary>
    Dim Standard As Integer
    Dim AspectRatio As Integer
    Dim strAspectRatio As String
    Dim FrameRate As Double
    ''' <summary>
    ''' Directory of the video part, set as a side effect of getFileWithNewExt and used to place
    ''' default.jpg beside it.
    ''' </summary>
    Dim strPath As String
    Dim DvdAuthorConfigFileName, DvdAuthorFname As String
    ''' <summary>
    ''' Part sizes are in whole decimal megabytes; tSize is their sum, or 0 when a part file is
    ''' missing.
    ''' </summary>
    Dim vPartFileSize, aPartFileSize, tSize As Long
    Private Enum VTS As Byte
        MultiVTS
        SingleVTS
    End Enum
    Private Enum STD As Byte
        NTSC
        PAL
    End Enum
    Private Enum ScreenAR As Byte
        FullScreen
        WideScreen
    End Enum
    Private Enum Alignment As Byte
        Left
        Right
        Center
    End Enum
    ''' <summary>
    ''' Must run before WriteDvdAuthorGFD, which reads both names for probing, sizes and captions.
    ''' </summary>
    Public Sub PassFileNames(ByVal VideoPartFileName As String, ByVal AudioPartFileName As String)
        vFileName = VideoPartFileName
        aFileName = AudioPartFileName
    End Sub
    ''' <summary>
    ''' Strings other than NTSC/PAL or 4:3/16:9 leave the matching fields at their defaults:
    ''' Standard and AspectRatio 0, FrameRate 0, strAspectRatio Nothing.
    ''' </summary>
    Sub New(ByVal MovieTitle As String, ByVal iResolution As String, ByVal iAspectRatio As String, ByVal iSTD As String)
        vMovieTitle = MovieTitle
        ' For "720x480-s" the "-s" is dropped and "±" is added as the missing start or end marker,
        ' so the width text sits between "±" and "x" and the height text between "x" and "±".
        Me.ResH = getInfo("±" & iResolution.Replace("-s", ""), "±", "x")
        Me.ResV = getInfo(iResolution.Replace("-s", "") & "±", "x", "±")
        If iSTD = "NTSC" Then
            Standard = STD.NTSC
            FrameRate = 29.97
        ElseIf iSTD = "PAL" Then
            Standard = STD.PAL
            FrameRate = 25
        End If
        If iAspectRatio = "4:3" Then
            strAspectRatio = "4:3"
            AspectRatio = ScreenAR.FullScreen
        ElseIf iAspectRatio = "16:9" Then
            strAspectRatio = "16:9"
            AspectRatio = ScreenAR.WideScreen
        End If
        ' MyScreen.Type is module-wide and SavedSettings uses it to choose its settings entry, so
        ' it is set here before any SavedSettings is built.
        MyScreen.Type = sType()
    End Sub
    ''' <summary>
    ''' Combines standard and aspect ratio into one of four background screen types.
    ''' </summary>
    Private Function sType() As BackGroundMaker.ScreenType
        If Standard = STD.NTSC And AspectRatio = ScreenAR.FullScreen Then
            Return BackGroundMaker.ScreenType.NTSC43
        ElseIf Standard = STD.NTSC And AspectRatio = ScreenAR.WideScreen Then
            Return BackGroundMaker.ScreenType.NTSC169
        ElseIf Standard = STD.PAL And AspectRatio = ScreenAR.FullScreen Then
            Return BackGroundMaker.ScreenType.PAL43
        ElseIf Standard = STD.PAL And AspectRatio = ScreenAR.WideScreen Then
            Return BackGroundMaker.ScreenType.PAL169
        End If
    End Function
    Const pfix As String = "Caption=" & Chr(34)
    Const GFD_ver As Single = 1.0
    Public Sub WriteDvdAuthorGFD()
        Dim GFDcontents As String = My.Resources.DvdAuthorTxt
        Dim ss As New SavedSettings

        Dim AVid As New ffmpegInfo(vFileName)
        ' Also sets strPath, which the next line needs in order to place default.jpg beside the
        ' video.
        Me.DvdAuthorConfigFileName = getFileWithNewExt(AVid.getFileName(), _
                                   "gfd")
        Me.DvdAuthorFname = Path.Combine(strPath, "default.jpg")

        ' Drawing comes before the caption settings below because it publishes the TV-safe
        ' rectangle that caption wrapping and placement read.
        Me.DrawDVDAuthorBG(ss.MyBackGroundColor())
        ss = Nothing
        'write out GFD file here
        Dim duration As Double = AVid.pDurationInMilSecs
        ' For example, 5,400,000 ms becomes "01:30:00", and a fractional second adds a seven-digit
        ' fraction.
        Dim time As TimeSpan = TimeSpan.FromMilliseconds(duration)
        Try
            ' Division gives a Double that CLng rounds to even: 1,500,000 bytes gives 2 MB, and
            ' 2,500,000 bytes also gives 2.
            vPartFileSize = CLng(New System.IO.FileInfo(vFileName).Length / 1000000)
            aPartFileSize = CLng(New System.IO.FileInfo(aFileName).Length / 1000000)
            tSize = vPartFileSize + aPartFileSize
        Catch ex As FileNotFoundException
            tSize = 0
        End Try

        ' Placeholders and their replacements pair up by index, 15 each. Each placeholder must
        ' match the template text exactly, including the opening quote, and each Replace swaps
        ' every occurrence.
        Dim fldNames() As String = {"GFDVERSION=" & Chr(34) & Chr(34), _
                                    "NORM=" & Chr(34) & "#", _
                                    "NOTS=" & Chr(34) & "#", _
                                    "MRATIO=" & Chr(34) & "#", _
                                    pfix & "Name=", _
                                    pfix & "Image=", _
                                    pfix & "Video=", _
                                    pfix & "Aspect=", _
                                    pfix & "Audio1=", _
                                    pfix & "Size(MB)=", _
                                    pfix & "ResH=", _
                                    pfix & "ResV=", _
                                    pfix & "FPS=", _
                                    pfix & "Duration=", _
                                    pfix & "TotalSize(MB)="}
        ' GFD_ver 1.0 prints as "1", giving GFDVERSION="1". NORM="# becomes NORM="1 for PAL.
        ' FrameRate prints with the current culture's decimal separator.
        Dim contents() As String = {"GFDVERSION=" & Chr(34) & GFD_ver & Chr(34), _
                                     "NORM=" & Chr(34) & Me.Standard, _
                                     "NOTS=" & Chr(34) & CType(0, Byte), _
                                     "MRATIO=" & Chr(34) & Me.AspectRatio, _
                                     "Caption=" & Chr(34) & "Name=" & Path.GetFileNameWithoutExtension(Me.aFileName), _
                                     "Caption=" & Chr(34) & "Image=" & Me.DvdAuthorFname, _
                                     "Caption=" & Chr(34) & "Video=" & Me.vFileName, _
                                     "Caption=" & Chr(34) & "Aspect=" & Me.strAspectRatio, _
                                     "Caption=" & Chr(34) & "Audio1=" & Me.aFileName, _
                                     "Caption=" & Chr(34) & "Size(MB)=" & vPartFileSize, _
                                     "Caption=" & Chr(34) & "ResH=" & ResH, _
                                     "Caption=" & Chr(34) & "ResV=" & ResV, _
                                     "Caption=" & Chr(34) & "FPS=" & Me.FrameRate, _
                                     "Caption=" & Chr(34) & "Duration=" & time.ToString, _
                                     "Caption=" & Chr(34) & "TotalSize(MB)=" & tSize}

        Dim cnt As Integer
        For cnt = 0 To fldNames.GetUpperBound(0)
            GFDcontents = GFDcontents.Replace(fldNames(cnt), contents(cnt))
        Next

        Dim captionSettings As New SavedSettings(Me.vMovieTitle)
        ' Label names are the lblText member names, so placeholders such as
        ' Caption="Text=txtMovieText are keyed per label.
        For Each caption As MyLabel In captionSettings.Items
            Dim LblName As String = caption.Name

            Dim tmpfldnames() As String = {"Caption=" & Chr(34) & "Text=" & LblName, _
                                 "Caption=" & Chr(34) & "Color=" & LblName, _
                                 "Caption=" & Chr(34) & "Width=" & LblName, _
                                 "Caption=" & Chr(34) & "Height=" & LblName, _
                                 "Caption=" & Chr(34) & "Align=" & LblName, _
                                 "Caption=" & Chr(34) & "Left=" & LblName, _
                                 "Caption=" & Chr(34) & "Top=" & LblName, _
                                 "Caption=" & Chr(34) & "Font=" & LblName, _
                                 "Caption=" & Chr(34) & "FontSize=" & LblName}

            Dim tmpcontents() As String = {"Caption=" & Chr(34) & "Text=" & caption.Text, _
                                 "Caption=" & Chr(34) & "Color=" & caption.RGB, _
                                 "Caption=" & Chr(34) & "Width=" & caption.Rectangle.Width, _
                                 "Caption=" & Chr(34) & "Height=" & caption.Rectangle.Height, _
                                 "Caption=" & Chr(34) & "Align=" & Alignment.Center, _
                                 "Caption=" & Chr(34) & "Left=" & caption.Location.X, _
                                 "Caption=" & Chr(34) & "Top=" & caption.Location.Y, _
                                 "Caption=" & Chr(34) & "Font=" & caption.Font.Name, _
                                 "Caption=" & Chr(34) & "FontSize=" & caption.Font.Size}

            Dim supercnt As Integer
            For supercnt = 0 To tmpfldnames.GetUpperBound(0)
                GFDcontents = GFDcontents.Replace(tmpfldnames(supercnt), tmpcontents(supercnt))
            Next
        Next

        Me.writeFile(GFDcontents)
    End Sub
    ''' <summary>
    ''' Writes to a fresh temporary file, copies it over the .gfd with overwrite, and deletes the
    ''' temporary file even if the copy fails. Any error is shown in a message box and not rethrown,
    ''' so the caller cannot tell that writing failed.
    ''' </summary>
    Private Sub writeFile(ByVal fileData As String)
        Try
            Dim strTmpFileToWrite As New FileInfo(Path.GetTempFileName)
            Try
                Using tw As StreamWriter = strTmpFileToWrite.CreateText
                    tw.Write(fileData)
                End Using
                strTmpFileToWrite.CopyTo(Me.DvdAuthorConfigFileName, True)
            Finally
                strTmpFileToWrite.Delete()
            End Try
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' For example, C:\v\part.m2v gives C:\v\part.gfd and sets strPath to C:\v.
    ''' </summary>
    Private Function getFileWithNewExt(ByVal FileName As String, ByVal NewExtension As String) As String
        Try
            Dim vFile As String = Path.GetFileNameWithoutExtension(FileName)
            strPath = Path.GetDirectoryName(FileName)
            Return Path.GetFullPath(Path.Combine(strPath, vFile & "." & NewExtension))
        Catch ex1 As PathTooLongException
            Return "Path Too Long Exception"
        Catch ex2 As ArgumentException
            Return "Argument Exception"
        Catch ex3 As System.Security.SecurityException
            Return "Security Exception"
        End Try
    End Function
    ''' <summary>
    ''' Draws the background for the current screen type, publishes its TV-safe rectangle to
    ''' MyScreen, saves it to DvdAuthorFname and disposes it. Any failure disposes the maker and is
    ''' replaced by a generic exception that does not carry the original.
    ''' </summary>
    Private Sub DrawDVDAuthorBG(ByVal MyColor As Color)
        Try
            gBackGround = New BackGroundMaker(Me.DvdAuthorFname, MyColor)
            gBackGround.Draw(Me.sType(), False)
            MyScreen.ActiveTvSafeRectF = gBackGround.tvSafeRectF
            gBackGround.SaveToDisk()
            gBackGround.Dispose()
        Catch ex As Exception
            If Not IsNothing(gBackGround) Then gBackGround.Dispose()
            Throw New Exception("BackGround Drawing Error")
        End Try
    End Sub
End Class
