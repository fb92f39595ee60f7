' Shared helpers for a video-encoding front end. They build encoder command-line fragments and
' read progress numbers back from console text, name and place files and temp folders, filter
' keystrokes, set up DataGridView job rows, and load, save and edit XML presets. The progress
' readers all go through getInfo and keep their last good value in module fields, so a reading
' survives a console line that lacks it. Duplicate names pass from getNewName through
' DG1_CellValueExists to incFileName, which rewrites a "-(n)" counter with removeMask, getMask and
' maskFound. Preset changes find their file with GetPresetFileNameByPreset, load it, change a node
' and write it back through SavePreset.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Windows.Forms
Imports KissDejaVu.Data

Public Module Mods
    ''' <summary>
    ''' Together with endMask, this brackets the counter that incFileName appends to a duplicate
    ''' name, so "clip" becomes "clip-(1)".
    ''' </summary>
    Private Const startMask As String = "-("
    Private Const endMask As String = ")"
    ''' <summary>
    ''' Win32 shell call, used only by RefreshDeskTop; it works only where Shell32.dll can be
    ''' loaded.
    ''' </summary>
    Private Declare Function SHChangeNotify Lib "Shell32.dll" (ByVal wEventID As Integer, _
                                                               ByVal uFlags As Integer, _
                                                               ByVal dwItem1 As Integer, _
                                                               ByVal dwItem2 As Integer) As Integer
    ''' <summary>
    ''' The full path to the temp directory used for storage
    ''' of compression files.  This is located in a sub folder of the system temp path.
    ''' </summary>
    Private SystemDefaultTempDir As String = Path.GetFullPath(Path.Combine(Path.GetTempPath, "ktmp1"))
    Public UrlStackTracker As New List(Of String)
    ''' <summary>
    ''' The file types that kissencode can re-encode.
    ''' </summary>
    Friend srcFileTypes() As String = {".avs", ".svi", ".mpg", ".vob", ".avi", ".ts", ".flv", ".mp4"}
    ''' <summary>
    ''' Suffix that changeFileNameExt adds before the new extension.
    ''' </summary>
    Friend appendStr As String = "_New"
    Friend tPageB_NotShown As Boolean = True
    ''' <summary>
    ''' GetAppTempDir treats UserDefined and SavedToMySettings the same way: both read the saved
    ''' temp path setting.
    ''' </summary>
    Friend Enum tempDirType As Byte
        UserDefined = 0
        SystemDefault = 1
        SavedToMySettings = 2
    End Enum
    Friend Enum LinkType As Byte
        A_YouTube = 0
        B_Google = 1
        C_RemoteFile = 2
        D_LocalFile = 4
        E_Unknown = 3
    End Enum
    ''' <summary>
    ''' The members have no explicit values, so they count up from 0 (A_NTSC_Wide) to 18 (S_None);
    ''' DG1_RowAdded reads the JobType cell as this number.
    ''' </summary>
    Public Enum frameJobType As Byte
        A_NTSC_Wide
        B_NTSC_Full
        C_PAL_Wide
        D_PAL_Full
        E_MPEG2
        F_MPEG4
        G_SamsungSVI
        H_iPod
        I_PSP
        J_FLV
        K_YouTubeSD_Up
        L_YouTubeHD_Up
        M_YouTubeRaw_Up
        N_GIF
        O_MP3
        P_AAC
        Q_Demutiplex
        R_AdScan
        S_None
    End Enum
    ''' <summary>
    ''' The comparison ignores case on both sides and is True only on an exact match of the stored
    ''' YouTube key setting against the resource string.
    ''' </summary>
    Public Function uTubeDownloadEnabled() As Boolean
        If KissData.GetSetting(KissData.eSetting.YouTubeKey).Value.ToLower = My.Resources.OldEmail.ToLower Then
            Return True
        End If
        Return False
    End Function

    Friend Function SecsToSpanStr(ByVal SecondsIn As Double) As String
        If SecondsIn <= 0 Then Return "-"
        ' Whole seconds are cut off, and the tenths digit is the millisecond count's hundreds.
        ' Example: 75.65 gives "00:01:15" and 650 ms, so the result is "00:01:15.6".
        Dim spanStr As String = TimeSpan.FromSeconds(Math.Floor(SecondsIn)).ToString
        Dim TenthSecondStr As String
        TenthSecondStr = (TimeSpan.FromSeconds(SecondsIn).Milliseconds \ 100).ToString
        Return spanStr & "." & Left(TenthSecondStr, 1)
    End Function

    Friend Function FontToString(ByVal fnt As System.Drawing.Font) As String
        ' Produces text such as "Font: Arial, 8.25, Bold" from the font's name, size and style.
        Return String.Format("Font: {0}, {1}, {2}", fnt.Name, (fnt.Size.ToString), fnt.Style.ToString)
    End Function

    ''' <summary>
    ''' Each non-empty argument is trimmed and joined with a leading space, and one trailing space
    ''' is added. For example, ("-a", "", " b ") gives " -a b ", and an empty Prefix adds nothing.
    ''' </summary>
    Public Function VideoString(ByVal Prefix As String, ByVal frameRate As String, ByVal AspectRatio As String, _
                                ByVal GopSize As String, ByVal DIL As String, ByVal HiQuality As String, _
                                ByVal TwoPass As String, ByVal vBitRate As String, ByVal FrameSize As String, _
                                ByVal Duration As String, ByVal Suffix As String) As String
        Dim allStrings() As String = {Prefix, frameRate, AspectRatio, GopSize, DIL, HiQuality, TwoPass, vBitRate, FrameSize, Duration, Suffix}
        Dim rtnString As String = ""
        For Each item As String In allStrings
            ' A value made only of spaces is not empty, so it still adds one space after trimming.
            If item <> "" Then
                item = item.Trim
                item = String.Format(" {0}", item)
                rtnString &= item
            End If
        Next
        Return String.Format("{0} ", rtnString)
    End Function

    ''' <summary>
    ''' A leading "*" is removed from each pattern, so "*.avi" and ".avi" act the same. Only the
    ''' file name is lowercased, so patterns must be lowercase: "Clip.AVI" matches ".avi" but not
    ''' ".AVI".
    ''' </summary>
    Friend Function FileTypeOk(ByVal fileName As String, ByVal OkExts As String()) As Boolean
        Dim rtnBool As Boolean = False
        For Each ext As String In OkExts
            ext = ext.Replace("*", "")
            If fileName.ToLower.EndsWith(ext) Then
                rtnBool = True
                Exit For
            End If
        Next
        Return rtnBool
    End Function

    ''' <summary>
    ''' Blank or non-numeric text gives 0. Otherwise CInt rounds, so "2.6" gives 3, and a number
    ''' outside the Integer range throws an overflow.
    ''' </summary>
    Friend Function ReplaceWithZero(ByVal inputStr As String) As Integer
        If Trim(inputStr) = "" Or Not IsNumeric(inputStr) Then Return 0
        Return CInt(inputStr)
    End Function

    ''' <summary>
    ''' The last comma is removed but the space after it stays, so {".avi", ".ts"} gives ".avi, .ts
    ''' ". An empty array has no comma, and Remove then throws.
    ''' </summary>
    Friend Function strFileTypes(ByVal srcFileTypes() As String) As String
        Dim rtnStr As String = String.Empty
        For Each ext As String In srcFileTypes
            rtnStr &= ext & ", "
        Next
        rtnStr = rtnStr.Remove(rtnStr.LastIndexOf(","), 1)
        Return rtnStr
    End Function

    ''' <summary>
    ''' The last frame count read; strToFrameCount is the only code that sets it, and nothing in
    ''' this module resets it.
    ''' </summary>
    Private OldFrameCount As Integer
    ''' <summary>
    ''' Reads the number between "frame=" and "fps=" in the console text. For "frame= 120 fps= 30
    ''' q=2" the result is 120. When the tokens are missing, getInfo gives "N\A", which is not
    ''' numeric, so the previous count is returned.
    ''' </summary>
    Friend Function strToFrameCount() As Integer
        Dim myStr As String = getInfo(ConsoleData.ConsoleStr, "frame=", "fps=")
        If IsNumeric(myStr) Then OldFrameCount = CInt(myStr)
        Return OldFrameCount
    End Function

    Private OldFPS As Integer
    ''' <summary>
    ''' Same pattern as strToFrameCount, using the text between "fps=" and "q="; a line without it
    ''' repeats the previous value.
    ''' </summary>
    Friend Function strToFPS() As Integer
        Dim myStr As String = getInfo(ConsoleData.ConsoleStr, "fps=", "q=")
        If IsNumeric(myStr) Then OldFPS = CInt(myStr)
        Return OldFPS
    End Function

    Private OldSeconds As Double
    ''' <summary>
    ''' Takes the text between "time=" and "bitrate="; only a plain number replaces the cached
    ''' value, so "time=62.40 bitrate=" gives 62.4.
    ''' </summary>
    Friend Function strToSeconds() As Double
        Dim myStr As String = getInfo(ConsoleData.ConsoleStr, "time=", "bitrate=")
        If IsNumeric(myStr) Then
            OldSeconds = CDbl(myStr)
        End If
        Return OldSeconds
    End Function

    Friend Function AspectRatioStrToDbl(ByVal AspectRatioAsString As String) As Double
        'Handles AspectRatios in format of:
        ' "Num1/Num2" and "Num1:Num2"
        Dim rtnDbl As Double
        ' Both parts are optional digits, so "16:9" and "4/3" pass, while "16 : 9" or "1.5:1" give
        ' 0.
        If Text.RegularExpressions.Regex.IsMatch(AspectRatioAsString, "^\d*[:/]\d*$") Then
            Dim num1 As Double = CDbl(Text.RegularExpressions.Regex.Match(AspectRatioAsString, "^\d*(?=[:/]\d*$)").ToString)
            Dim num2 As Double = CDbl(Text.RegularExpressions.Regex.Match(AspectRatioAsString, "(?<=^\d*[:/])\d*$").ToString)
            ' Worked examples: "16:9" gives 1.777…, and "16:0" gives infinity because this is
            ' Double division. An empty side such as ":9" passes the regex, but the CDbl above
            ' then fails on the empty text.
            rtnDbl = num1 / num2
        Else
            rtnDbl = 0
        End If
        Return rtnDbl
    End Function

    Friend Function addLine(ByVal lCount As Byte) As String
        If lCount = 0 Then Return ""
        Dim rtnStr As String = ""
        For i As Integer = 0 To lCount
            rtnStr &= Environment.NewLine
        Next
        Return rtnStr
    End Function

    Friend Function aCodecString(ByVal friendlyName As String) As String
        Dim rtnStr As String
        ' The name is uppercased before matching, so "mp3" and "Mp3" both map to the same encoder.
        Dim fName As String = friendlyName.ToUpper
        If fName = "MP3" Then
            rtnStr = "libmp3lame"
        ElseIf fName = "MP2" Then
            rtnStr = "mp2"
        ElseIf fName = "AAC" Then
            rtnStr = "libfaac"
        ElseIf fName = "AC3" Then
            rtnStr = "ac3"
        ElseIf fName = "WAV" Then
            rtnStr = "pcm_s16le"
        Else
            ' An unknown name leaves the codec blank, so the result is " -acodec  " with nothing
            ' after it.
            rtnStr = ""
        End If
        rtnStr = String.Format(" -acodec {0} ", rtnStr)
        ' Lowercasing the whole string has no effect on the mapped names, which are already
        ' lowercase.
        Return rtnStr.ToLower
    End Function

    Friend Function vCodecString(ByVal friendlyName As String) As String
        Dim vName As String = "NA"
        Select Case friendlyName.ToUpper
            Case "MPEG2", "MPEG-2", "MPEG-II", "MPEGII"
                vName = "mpeg2video"
            Case "MPEG4", "MPEG-4", "MPEG-VI", "MPEGVI"
                vName = "mpeg4"
            Case "MPEG1", "MPEG-1", "MPEG-I", "MPEGI"
                vName = "mpeg1video"
            Case Else
                ' An unknown name passes through with its original casing, so a real encoder name
                ' can be given directly.
                vName = friendlyName
        End Select
        Return String.Format(" -vcodec {0} ", vName)
    End Function

    Friend Function avFormatString(ByVal friendlyName As String) As String
        Dim fName As String = "NA"
        Select Case friendlyName.ToLower
            ' An svi source is written in the avi container; every other name is lowercased and
            ' used as the format itself.
            Case "avi", "svi"
                fName = "avi"
            Case Else
                fName = friendlyName.ToLower
        End Select
        Return String.Format(" -f {0} ", fName)
    End Function

    ''' <summary>
    ''' Uses 1000 bytes per KB, not 1024. The "#,#" format rounds and groups, so 2400 gives "2 KB",
    ''' 1234567 gives "1,235 KB" and 999 gives "999 bytes". Zero and negative sizes return an empty
    ''' string.
    ''' </summary>
    Friend Function fmtByteToKiloBytes(ByVal fSize As Long) As String
        Const OneKb As Long = 1000
        Dim rtnStr As String = ""
        Select Case fSize
            Case Is >= OneKb
                rtnStr = (fSize / OneKb).ToString("#,#") & " KB"
            Case Is >= 1
                rtnStr = fSize.ToString("#,#") & " bytes"
            Case Else

        End Select
        Return rtnStr
    End Function

    Friend Function GetScaledFontDlg(ByVal DefaultFont As System.Drawing.Font) As System.Drawing.Font
        'used when user selects a font, then needs to be converted to scaled ensure
        'arial 8 font instead of full size arial 16 font is selected
        Dim currentScale As Byte = ImageScaleHolder.ImageScale
        Dim fDialog As New FontDialog
        fDialog.Font = DefaultFont
        ' The dialog result is not checked. On cancel, fDialog.Font is still DefaultFont, so the
        ' scaled default comes back.
        fDialog.ShowDialog()
        Return New System.Drawing.Font(fDialog.Font.Name, CSng(Math.Round(fDialog.Font.Size, 0) / currentScale), fDialog.Font.Style, Drawing.GraphicsUnit.Point)
    End Function

    Friend Function GetFullSizeFont(ByVal ScaledFont As Drawing.Font) As Drawing.Font
        'Used when converting a font text size to full size font is needed such as when displaying 
        'state of encoding process in Status Screen.  Makes scaled font into full size font
        Dim currentScale As Byte = ImageScaleHolder.ImageScale
        ' Reverse of GetScaledDnFont: the size is rounded first and then multiplied, so at scale 2
        ' an 8-point font becomes 16.
        Return New System.Drawing.Font(ScaledFont.Name, _
                                       CSng(Math.Round(ScaledFont.Size, 0)) * currentScale, _
                                       ScaledFont.Style, Drawing.GraphicsUnit.Point)
    End Function

    Friend Function GetScaledDnFont(ByVal FullSizeFont As Drawing.Font) As Drawing.Font
        'Used to convert a full size font to a scaled (Dn) font.
        'Returns 'scaled" font.  ie Arial 16 font input will be converted to Arial 8 font.
        Dim currentScale As Byte = ImageScaleHolder.ImageScale
        ' At scale 2, Arial 16 becomes Arial 8. The rounding happens before the division, so the
        ' result can be fractional (at scale 2, 9 gives 4.5).
        Return New System.Drawing.Font(FullSizeFont.Name, _
                                       CSng(Math.Round(FullSizeFont.Size, 0)) / currentScale, _
                                       FullSizeFont.Style, Drawing.GraphicsUnit.Point)
    End Function

    Friend Function addQuotes(ByVal strIn As String) As String
        Return ControlChars.Quote & strIn & ControlChars.Quote
    End Function

    Friend Function changeFileNameExt(ByVal fileIn As String, _
                                      Optional ByVal NewExt As String = ".mpg") As String
        Dim jobName As String
        ' Only the bare name is returned, without the folder: "C:\v\clip.avi" gives "clip_New.mpg"
        ' with the default extension.
        jobName = Path.GetFileNameWithoutExtension(fileIn)
        jobName &= appendStr & NewExt
        Return jobName
    End Function

    Friend Function changeFileExt(ByVal fileIn As String, ByVal NewExt As String) As String
        Dim jobName As String
        jobName = Path.GetFileNameWithoutExtension(fileIn)
        Dim dirName As String = Path.GetDirectoryName(fileIn)
        ' Keeps the folder and adds no suffix. NewExt must include its dot: ("C:\v\clip.avi",
        ' ".mp4") gives "C:\v\clip.mp4".
        jobName = Path.GetFullPath(Path.Combine(dirName, jobName & NewExt))
        Return jobName
    End Function

    ''' <summary>
    ''' Returns the trimmed text between the first startStr and the next endStr after it. For
    ''' example, ("frame= 120 fps=", "frame=", "fps=") gives "120". The literal "N\A" marks a
    ''' missing token or a null searchStr, and callers rely on it being non-numeric.
    ''' </summary>
    Friend Function getInfo(ByVal searchStr As String, _
                            ByVal startStr As String, _
                            ByVal endStr As String) As String
        Try
            Dim PositionStart As Integer = searchStr.IndexOf(startStr)
            If PositionStart < 0 Then Return "N\A"
            PositionStart += startStr.Length
            ' The end search begins after the start token, so a start and end token that are the
            ' same string do not match each other.
            Dim PositionEnd As Integer = searchStr.IndexOf(endStr, PositionStart)
            If PositionEnd < 0 Then Return "N\A"
            Return searchStr.Substring(PositionStart, PositionEnd - PositionStart).Trim
        Catch ex As ArgumentOutOfRangeException
            Return "N\A"
        Catch ex As NullReferenceException
            Return "N\A"
        End Try

    End Function
    ''' <summary>
    ''' Same search as getInfo, but the failure result is an empty string instead of "N\A".
    ''' </summary>
    Friend Function getInfoS(ByVal searchStr As String, _
                            ByVal startStr As String, _
                            ByVal endStr As String) As String
        Try
            Dim PositionStart As Integer = searchStr.IndexOf(startStr)
            If PositionStart < 0 Then Return ""
            PositionStart += startStr.Length
            Dim PositionEnd As Integer = searchStr.IndexOf(endStr, PositionStart)
            If PositionEnd < 0 Then Return ""
            Return searchStr.Substring(PositionStart, PositionEnd - PositionStart).Trim
        Catch ex As ArgumentOutOfRangeException
            Return ""
        Catch ex As NullReferenceException
            Return ""
        End Try

    End Function

    Friend Function IsInLstOfStr(ByVal item As String, ByVal lst As List(Of String)) As Boolean
        ' Case-insensitive, with no trimming: " clip" does not match "clip". A null entry in the
        ' list would fail on ToLower.
        item = item.ToLower
        For Each i As String In lst
            If item = i.ToLower Then Return True
        Next
        Return False 'only executes if did not find a match
    End Function

    ''' <summary>
    ''' Unlike IsInLstOfStr, both sides are trimmed as well as lowercased. Every element must be a
    ''' String, or the For Each cast fails.
    ''' </summary>
    Friend Function IsInArrayLst(ByVal item As String, ByVal arrayLst As ArrayList) As Boolean
        item = Trim(item.ToLower)
        For Each i As String In arrayLst
            If item = Trim(i.ToLower) Then Return True
        Next
        Return False 'only executes if did not find a match
    End Function

    Friend Function IsInStringArray(ByVal item As String, ByVal stringArray As String()) As Boolean
        item = Trim(item.ToLower)
        For Each i As String In stringArray
            If item = Trim(i.ToLower) Then Return True
        Next
        Return False
    End Function

    Friend Function GetHttpFileName(ByVal uri As String) As String
        If uri.Length = 0 Then Return String.Empty
        If Not uri.Contains("/") Then Return String.Empty
        Dim startPos As Integer = uri.LastIndexOf("/") + 1
        Dim endPos As Integer = uri.Length - startPos
        Return uri.Substring(startPos, endPos)
    End Function


    ''' <summary>
    ''' In all of these layout helpers, index 0 of the array is the control's rectangle and index 1
    ''' is the form's. An array shorter than two throws.
    ''' </summary>
    Friend Function GetTop(ByVal Rect_N_Cont As Rectangle()) As Integer
        'Description: Gets Top of Form[1] | Control[1] Rectangle
        Return Rect_N_Cont(1).Top + 1
    End Function

    Friend Function GetLeft(ByVal Rect_N_Cont As Rectangle()) As Integer
        'Description: Gets Left of Form[1] Rectangle
        Return Rect_N_Cont(1).Left + 1
    End Function

    Friend Function GetCenter(ByVal Rect_N_Cont As Rectangle()) As Integer
        'Description: Gets Center of top bar for Form[0]
        Dim rtnValue As Integer
        Dim CtrlRect As Rectangle = Rect_N_Cont(0)
        Dim FormRect As Rectangle = Rect_N_Cont(1)
        ' The divisions are floating-point, and the result is rounded when stored in an Integer.
        ' Example: form width 400 at left 100 with a control 51 wide gives 200 - 25.5 + 100 =
        ' 274.5, stored as 274.
        rtnValue = (FormRect.Width / 2) - (CtrlRect.Width / 2) + FormRect.Left
        Return rtnValue
    End Function

    Friend Function GetMiddle(ByVal Rect_N_Cont As Rectangle()) As Integer
        'Description: Gets Middle of top bar for Form[0]
        Dim rtnValue As Integer
        Dim CtrlRect As Rectangle = Rect_N_Cont(0)
        Dim FormRect As Rectangle = Rect_N_Cont(1)
        rtnValue = (FormRect.Height / 2) - (CtrlRect.Height / 2) + FormRect.Top
        Return rtnValue
    End Function

    Friend Function GetBottom(ByVal Rect_N_Cont As Rectangle()) As Integer
        'Description: Gets Bottom of top bar Form[0]
        Dim rtnInt As Integer
        Dim CtrlRect As Rectangle = Rect_N_Cont(0)
        Dim FormRect As Rectangle = Rect_N_Cont(1)
        ' Places the control's bottom edge one pixel above the form's bottom edge.
        rtnInt = FormRect.Bottom - CtrlRect.Height
        rtnInt = rtnInt - 1
        Return rtnInt
    End Function

    Friend Function GetRight(ByVal Rect_N_Cont As Rectangle()) As Integer
        'Description: Gets Right of Form[1] | Control[1] Rectangle
        Dim CtrlRect As Rectangle = Rect_N_Cont(0)
        Dim FormRect As Rectangle = Rect_N_Cont(1)
        ' Places the control's right edge one pixel inside the form's right edge.
        Dim rtnInt As Integer = FormRect.Right - CtrlRect.Width
        rtnInt -= 1
        Return rtnInt
    End Function



    Friend Function UpScalePoint(ByVal pt As Point) As Point
        ' Multiplies both coordinates by the current image scale; at scale 2, (10, 5) becomes (20,
        ' 10).
        Return New Point(pt.X * ImageScaleHolder.ImageScale, pt.Y * ImageScaleHolder.ImageScale)
    End Function

    Friend Function GetMyRectangle(ByVal vLocation As Point, ByVal rSize As Size) As Rectangle
        ' The width shrinks by 3 pixels while the height stays the same.
        Dim newSz As New Size(rSize.Width - 3, rSize.Height)
        Return New Rectangle(vLocation, newSz)
    End Function

    ''' <summary>
    ''' Exactly one of dg1Rows and TSMIs should be passed. With only the menu items, every item must
    ''' be a ToolStripMenuItem. With only the rows, every cell in ColName must hold a value. When
    ''' both are given, neither is read and the result is False.
    ''' </summary>
    Friend Function DG1_CellValueExists(ByVal fnameIn As String, _
                                        ByVal ColName As String, _
                                        Optional ByVal dg1Rows As DataGridViewRowCollection = Nothing, _
                                        Optional ByVal TSMIs As ToolStripItemCollection = Nothing) As Boolean
        Dim dgValues As New List(Of String)
        If IsNothing(dg1Rows) Then
            For Each item As ToolStripMenuItem In TSMIs
                dgValues.Add(item.Text)
            Next
        ElseIf IsNothing(TSMIs) Then
            For Each row As DataGridViewRow In dg1Rows
                dgValues.Add(row.Cells(ColName).Value.ToString)
            Next
        End If
        If IsInLstOfStr(fnameIn, dgValues) Then Return True
        Return False
    End Function

    Friend Sub renumberRows(ByVal myDG As DataGridView)
        For i As Integer = 0 To myDG.Rows.Count - 1
            ' Rewrites the Clip column as 1, 2, 3… in the current row order, so it must run after
            ' rows are removed or moved.
            myDG.Rows(i).Cells("Clip").Value = i + 1
        Next
    End Sub

    ''' <summary>
    ''' Keeps adding or raising the "-(n)" counter until no row or menu item holds the name, case
    ''' ignored. If "clip" and "clip-(1)" already exist, the loop returns "clip-(2)". When both
    ''' collections are passed, the name comes back unchanged.
    ''' </summary>
    Friend Function getNewName(ByVal CellValue As String, _
                               Optional ByVal dgRows As DataGridViewRowCollection = Nothing, _
                               Optional ByVal TSMIs As ToolStripItemCollection = Nothing) As String
        If IsNothing(dgRows) Then
            While (DG1_CellValueExists(CellValue, "Filename", , TSMIs))
                CellValue = incFileName(CellValue)
            End While
        ElseIf IsNothing(TSMIs) Then
            While (DG1_CellValueExists(CellValue, "Filename", dgRows))
                CellValue = incFileName(CellValue)
            End While
        End If
        Return CellValue
    End Function

    ''' <summary>
    ''' For "clip" there is no mask: TryParse fails and leaves 0, which is raised to 1, and the
    ''' result is "clip-(1)". For "clip-(1)", the counter 1 becomes 2, removeMask strips "-(1)", and
    ''' the result is "clip-(2)".
    ''' </summary>
    Private Function incFileName(ByVal fname As String) As String
        Dim startPos As Integer
        Try
            Integer.TryParse(getInfo(fname, startMask, endMask), startPos)
            startPos += 1
            fname = removeMask(fname)
            Return fname & startMask & startPos & ")"
        Catch ex As Exception
            Return fname & "-(1)"
        End Try
    End Function

    Private Function removeMask(ByVal fname As String) As String
        Dim fnameNumber As String = getInfo(fname, startMask, endMask)
        Dim fMask As String = getMask(fname)
        If maskFound(fname) Then
            ' Replace removes every copy of the mask text, not only the last one.
            fname = fname.Replace(fMask, "")
        Else
            fname = fname
        End If
        Return fname
    End Function

    Private Function getMask(ByVal fname As String) As String
        Dim fMaskNumber As String = getInfo(fname, startMask, endMask)
        Return startMask & fMaskNumber & endMask
    End Function

    ''' <summary>
    ''' True only when the text between the first "-(" and the following ")" is numeric. The thrown
    ''' exception simply lands in the catch, which returns False.
    ''' </summary>
    Private Function maskFound(ByVal fname As String) As Boolean
        Try
            Dim fnameNumber As String = getInfo(fname, startMask, endMask)
            If IsNumeric(fnameNumber) Then
                Return True
            Else
                Throw New Exception("No Mask Found")
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Function IsEvenNumber(ByVal NumberIn As Double) As Boolean
        Return Not IsOddNumber(NumberIn)
    End Function

    Friend Function IsOddNumber(ByVal NumberIn As Double) As Boolean
        Dim remainder As Double
        ' Any nonzero remainder counts as odd, so 3 and 2.5 are both odd and IsEvenNumber(2.5) is
        ' False.
        remainder = NumberIn Mod 2
        If remainder = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Friend Sub btnDonationClicked(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the left button acts; the click sound plays in the background while the page is
        ' opened through ProcessStarter.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        My.Computer.Audio.Play(My.Resources.MouseClick, Microsoft.VisualBasic.AudioPlayMode.Background)
        ProcessStarter("http://downloads.example/KissEnc/Donations.html")
    End Sub

    Friend Function ProcessStarter(ByVal filename As String) As Process
        Try
            ' Only Win32Exception is handled here; other exceptions reach the caller. Nothing
            ' comes back after a handled failure and also when Process.Start starts no new
            ' process. Mono opens nothing through the shell itself: there the desktop's xdg-open does.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Return Process.Start("xdg-open", addQuotes(filename))
            Return System.Diagnostics.Process.Start(filename)
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox(ex.Message)
            ErrorLogger(ex)
            Return Nothing
        End Try
    End Function

    '''<summary>
    '''Logs any error messages sent to it in a text file. And appends
    '''to the txt file each time error messages are sent to this procedure.
    ''' </summary>
    ''' <remarks>
    ''' Messaged are logged in the default directory of the executing applicaiton.
    ''' </remarks>
    Friend Sub ErrorLogger(ByVal ex As Exception, Optional ByVal ExtraInfo As String = "")
        Dim retryPrefix As String = ""
        ' A failed append is tried once more, with "Retry-" in front of the line, and then given
        ' up. ex must have been thrown so that TargetSite is set; without it, building the line
        ' fails on both attempts.
        Do
            Try
                My.Computer.FileSystem.WriteAllText(Path.Combine(My.Application.Info.DirectoryPath, "ErrorLog.log"), retryPrefix & Now.ToShortDateString & " " & _
                                                    Now.ToLongTimeString & " - " & "@" & _
                                                    ex.TargetSite.Name & " - " & ex.GetType.FullName & " - " & _
                                                    ex.Message & " - " & ExtraInfo & _
                                                    Environment.NewLine, True)
                Exit Do
            Catch exx As Exception
                If retryPrefix <> "" Then Exit Do
                retryPrefix = "Retry-"
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Writes the pre determined ICON file found in the Resources to the current working directory.
    ''' </summary>
    ''' <returns>The FULL path to the new file, otherwise an empty string</returns>
    Friend Function WrtProjIcon2Disk() As String
        Try
            ' The icon goes into the current working directory, so the path depends on where the
            ' process was started; an existing file of that name is overwritten.
            Dim fileOut As String = Path.Combine(FileSystem.CurDir, "ProjectIcon.ico")
            Dim iconProj As Drawing.Icon
            iconProj = My.Resources.ProjectIcon
            ' The icon writes raw bytes, so it uses the StreamWriter's underlying stream rather
            ' than the writer itself.
            Dim outStream As System.IO.Stream = New System.IO.StreamWriter(fileOut).BaseStream
            iconProj.Save(outStream)
            iconProj.Dispose()
            outStream.Close()
            outStream.Dispose()
            Return fileOut 'return FULL path of File Written
        Catch ex As System.Exception
            ErrorLogger(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes Text to File
    ''' </summary>
    Friend Sub WriteFile(ByVal filename As String, ByVal text As String)
        Try
            ' The text is trimmed, and the file is overwritten rather than appended to.
            My.Computer.FileSystem.WriteAllText(filename, text.Trim, False)
        Catch ex As Exception
            ErrorLogger(ex)
        End Try
    End Sub

    Friend Function ReadFile(ByVal filename As String) As String
        Try
            ' Trimmed like WriteFile's output. A missing file gives an empty string and a log
            ' entry, which looks the same as an empty file.
            Return File.ReadAllText(filename).Trim
        Catch ex As Exception
            ErrorLogger(ex)
            Return ""
        End Try
    End Function

    Friend Sub RefreshDeskTop()
        ' Sends a single shell change notification with no items, using the event code as given.
        SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' KeyPress handler for file-name boxes. Backspace is let through first because the invalid
    ''' file-name characters include control characters, and rejecting it would stop deletion.
    ''' </summary>
    Friend Sub supressInvalidFilenameKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
            Exit Sub
        End If
        Dim badChars As New List(Of Char)

        badChars.AddRange(Path.GetInvalidFileNameChars)
        ' Setting Handled drops the key so it never reaches the text box; the beep tells the user
        ' why.
        If badChars.Contains(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same handler as supressInvalidFilenameKeys, but it blocks only characters that are invalid
    ''' anywhere in a path, so separators still pass.
    ''' </summary>
    Friend Sub supressInvalidFilePathKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
            Exit Sub
        End If
        Dim badChars As New List(Of Char)

        badChars.AddRange(Path.GetInvalidPathChars)
        If badChars.Contains(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' KeyPress handler that blocks a fixed character list and beeps, again after letting Backspace
    ''' through.
    ''' </summary>
    Friend Sub supressKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
            Exit Sub
        End If
        Dim badChars() As Char = {Chr(32), Chr(126), Chr(96), Chr(33), Chr(64), Chr(35), Chr(36), Chr(37), Chr(42), _
                  Chr(124), Chr(94), Chr(38), Chr(42), Chr(40), Chr(41), Chr(45), Chr(43), Chr(61), _
                  Chr(123), Chr(125), Chr(124), Chr(91), Chr(93), Chr(92), Chr(59), Chr(34), Chr(58), _
                  Chr(39), Chr(60), Chr(62), Chr(63), Chr(44), Chr(46), Chr(47), Chr(42)}
        Dim badCharList As New List(Of Char)
        badCharList.AddRange(badChars)
        If badCharList.Contains(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the first colName up to the next "&gt;". For example, ("w=", "a
    ''' w=640&gt;") gives "640". colName must occur in rowData, and a "&gt;" must follow it.
    ''' </summary>
    Friend Function getColData(ByVal colName As String, ByVal rowData As String) As String
        Dim start As Integer = rowData.IndexOf(colName) + colName.Length
        Dim stopat As Integer = rowData.IndexOf(">", start)
        Return rowData.Substring(start, stopat - start)
    End Function

    ''' <summary>
    ''' Both settings-based types fall back to the system default when the saved path is empty.
    ''' createTempDir then makes sure the folder exists, ending in ktmp1. A saved path of "D:\work"
    ''' gives "D:\work\ktmp1".
    ''' </summary>
    Friend Function GetAppTempDir(ByVal DirectoryType As tempDirType) As String
        Dim rtnStr As String = ""
        Select Case DirectoryType
            Case tempDirType.UserDefined, tempDirType.SavedToMySettings
                Dim tmpdir As String = My.Settings.sDefaultTempPath
                ' String equality in VB treats Nothing as an empty string, so the first test
                ' already covers an unset setting.
                If tmpdir = "" Or IsNothing(tmpdir) Then
                    rtnStr = SystemDefaultTempDir
                Else
                    rtnStr = tmpdir
                End If
            Case tempDirType.SystemDefault
                rtnStr = SystemDefaultTempDir
        End Select
        rtnStr = createTempDir(rtnStr)
        Return rtnStr
    End Function

    ''' <summary>
    ''' Returns the full path of the ktmp1 folder, creating it if needed. On failure it shows a "Bad
    ''' filename" message and returns an empty string, so callers get no exception.
    ''' </summary>
    Private Function createTempDir(ByVal fname As String) As String
        Try
            fname = rtnAppTmpDir(fname)
            If Not Directory.Exists(fname) Then
                fname = Directory.CreateDirectory(fname).FullName
                Return fname
            Else
                Return fname
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Bad filename", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Gets all folders up the filePath (path included in FILENAME string) folder
    ''' </summary>
    ''' <param name="filePath">The filename that includes the full path in the string</param>
    ''' <param name="levels">Number of parent folders to return.  1=parent of file.  0=file's path returned.</param>
    Function GetParentDir(ByVal filePath As String, ByVal levels As Integer) As String
        ' Each pass strips one path segment: ("C:\a\b\c.txt", 2) gives "C:\a". A level of 0 or
        ' less returns the input unchanged.
        If levels >= 1 Then
            For i = 1 To levels
                filePath = Path.GetDirectoryName(filePath)
            Next
        End If
        Return filePath
    End Function

    Private Function rtnAppTmpDir(ByVal dir As String) As String
        Dim fname As String = Path.GetFileName(dir)
        ' The name check is exact, so a folder already named ktmp1 is not nested again, while
        ' "Ktmp1" would gain a ktmp1 subfolder.
        If fname = "ktmp1" Then Return dir
        Return Path.GetFullPath(Path.Combine(dir, "ktmp1"))
    End Function

    Friend Function getColToolTips(ByVal ColumnName As String) As String
        Dim rtnStr As String = Nothing
        ' Keys are the grid column header texts, including the spaced " - | +" header. An unlisted
        ' name is returned as its own tooltip.
        Select Case ColumnName
            Case "AR"
                rtnStr = "Aspect Ratio"
            Case "FPS"
                rtnStr = "Frame Rate "
            Case "DUR"
                rtnStr = "Clip duration (i.e. 30 to encode first 30 seconds of clip only."
            Case "BR(v)"
                rtnStr = "Video Bit Rate or Constant Quality Setting"
            Case "GOP"
                rtnStr = "Group of Pictures Size"
            Case "Hi-Q"
                rtnStr = "High Quality"
            Case "DIL"
                rtnStr = "Deinterlace"
            Case "2-Pass"
                rtnStr = "2-Pass Encoding"
            Case " - | +"
                rtnStr = "Crop | Pad"
            Case "Codec"
                rtnStr = "Audio Codec Setting"
            Case "BR(a)"
                rtnStr = "Audio Bit Rate"
            Case "CHs"
                rtnStr = "Audio Channels"
            Case "Encode"
                rtnStr = "Re-Encode Clip"
            Case "- Ad(s)"
                rtnStr = "Scan clip for Ads"
            Case "Demux"
                rtnStr = "Demutiplex clip"
            Case "KHz"
                rtnStr = "Audio Sampling Frequency"
            Case Else
                rtnStr = ColumnName
        End Select
        Return rtnStr
    End Function

    Friend Sub FadePainter(ByVal frm As Control, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal TopAndBottom As System.Drawing.Color(), ByVal Mode As System.Drawing.Drawing2D.LinearGradientMode)
        Dim g As Graphics = e.Graphics

        ' Fill Rectangle with LinearGradientBrush.
        Dim rect As New Rectangle(New Point(0, 0), frm.Size)
        ' TopAndBottom(0) is the start colour and TopAndBottom(1) the end colour, so the array
        ' needs at least two entries. The gradient spans the control's full size, while only the
        ' client area is filled.
        Dim b As New Drawing2D.LinearGradientBrush(rect, TopAndBottom(0), TopAndBottom(1), Mode)
        g.FillRectangle(b, frm.ClientRectangle)
    End Sub

    Friend Function SavedHiddenColsLst(Optional ByVal GetFromMemory As Boolean = False) As List(Of String)
        Dim rtnLst As New List(Of String)
        Dim hColsStr As String
        Dim colName As String
        If GetFromMemory Then
            hColsStr = MyConst.hiddenColsStr
        Else
            hColsStr = My.Settings.sHiddenCols
        End If
        ' Reads "HiddenCol1:=name±", then "HiddenCol2:=name±" and so on, stopping at the first
        ' number whose name is not a known grid column. Numbering must therefore run unbroken from
        ' 1, and at most 255 names are read. Because ":=" follows the number, "HiddenCol1:=" never
        ' matches "HiddenCol10:=".
        For i = 1 To 255
            colName = getInfo(hColsStr, "HiddenCol" & i & ":=", "±")
            ' A missing entry comes back as "N\A", which is not a column name, so it ends the
            ' loop.
            If Array.IndexOf(MyConst.dgColumns, colName) >= 0 Then
            Else
                Exit For
            End If
            rtnLst.Add(colName)
        Next
        Return rtnLst

    End Function

    ''' <summary>
    ''' Returns the columns that HideDiagnosticCols will hide. It starts with five columns, and each
    ''' matching command-line switch takes its column off the list. The show-all switch returns an
    ''' empty list at once, so nothing is hidden. Switches must match the arguments exactly, because
    ''' ArrayList.Contains compares whole strings.
    ''' </summary>
    Friend Function DiagnosticColsLst() As List(Of String)
        Dim rtnLst As New List(Of String)
        'Load array of possible Diagnostic form command line args
        Dim claLst As New ArrayList(My.Application.CommandLineArgs)
        'Make a list of the only columns we want to keep visible
        Dim exceptions4Diagnostic() As String = {"CropPadSize", "FullPath", "JobType", "ClipDurInSecs", "Options"}
        'load a list of columns that are NOT necessary for diag form from above string array
        Dim VisibleCols As New List(Of String)(exceptions4Diagnostic)
        Dim CAllRows As String = MyConst.claLst(CLAs.claShowAllCols)
        Dim CPartRows As String = MyConst.claLst(CLAs.claShowCPR)
        Dim COpt As String = MyConst.claLst(CLAs.claShowExOptions)
        Dim CJobType As String = MyConst.claLst(CLAs.claShowJobType)

        If claLst.Contains(CAllRows) Then
            'if does contain then special character was sent and all columns needed to be visible.
            '   No need to check any other commands, just return empty list to
            '   tell Form to make all columns visible.
            UpdateTitle(CAllRows)
            VisibleCols.Clear()
            Return VisibleCols
        End If

        ' When several switches are given, each UpdateTitle call overwrites the last one, so the
        ' title shows the one checked last (JobType, then Options, then CropPadSize).
        If claLst.Contains(CPartRows) Then
            'justifys loading columns associated with Crop and Pad on diagnostic form
            UpdateTitle(CPartRows)
            VisibleCols.Remove("CropPadSize")
        End If

        If claLst.Contains(COpt) Then
            'justifys loading Options if requested by User at command line.
            UpdateTitle(COpt)
            VisibleCols.Remove("Options")
        End If

        If claLst.Contains(CJobType) Then
            'justifys load of JobType column whether headings visible or not.
            UpdateTitle(CJobType)
            VisibleCols.Remove("JobType")
        End If
        Return VisibleCols
    End Function

    Friend Sub UpdateTitle(ByVal CommandLineArgument As String)
        ' The title becomes the product name, " - ", and the argument.
        My.Forms.MainFrm.Text = My.Application.Info.ProductName & Space(1) & "-" & Space(1) & CommandLineArgument
    End Sub

    Friend Sub HideDiagnosticCols(ByVal dgCols As DataGridViewColumnCollection)
        For Each colName As String In DiagnosticColsLst()
            ' Filename stays visible even if a list entry names it.
            If colName = "Filename" Then Continue For
            dgCols(colName).Visible = False
        Next
    End Sub

    '''<summary>
    '''Allows only one Project Item in Project Menu Item to be checked at a time.
    ''' </summary>
    ''' <param name="item">The selected item.</param>
    Friend Sub CheckedMenuItem(ByVal item As ToolStripItem)
        ' Every drop-down item must be a ToolStripMenuItem, or the loop's cast fails. If item is
        ' not one of them, all items end up unchecked and the active project globals keep their
        ' old values.
        Dim PrjTsmis As ToolStripMenuItem = My.Forms.MainFrm.tsmiProjects
        For Each tsmi As ToolStripMenuItem In PrjTsmis.DropDownItems
            If item.Equals(tsmi) Then
                tsmi.Checked = True
                MyConst.ActiveProjectName = tsmi.Text
                MyConst.ActivePrjTsmi = tsmi 'reset global variable
            Else
                tsmi.Checked = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears a directory in place. ie does not delete directory, just content of directory.
    ''' </summary>
    ''' <param name="dir">The directory to clean of files or folders</param>
    Friend Sub ClearDirectory(ByVal dir As String)
        ' Removes the top-level subfolders (with their contents) and then the files, leaving dir
        ' itself in place. A directory that does not exist is skipped silently.
        Dim fc As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem
        If Directory.Exists(dir) Then
            Try
                Dim pattern() As String = {"*.*"}
                For Each ffolder As String In fc.GetDirectories(dir, _
                                                                FileIO.SearchOption.SearchTopLevelOnly, _
                                                                pattern)
                    fc.DeleteDirectory(ffolder, _
                                       FileIO.UIOption.OnlyErrorDialogs, _
                                       FileIO.RecycleOption.DeletePermanently, _
                                       FileIO.UICancelOption.DoNothing)
                Next
                For Each ffile As String In fc.GetFiles(dir, _
                                                        FileIO.SearchOption.SearchTopLevelOnly, _
                                                        pattern)
                    fc.DeleteFile(ffile, FileIO.UIOption.OnlyErrorDialogs, _
                                  FileIO.RecycleOption.DeletePermanently, _
                                  FileIO.UICancelOption.DoNothing)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                ErrorLogger(ex)
                Exit Sub
            End Try
        End If
        fc = Nothing
    End Sub

    Friend Sub SetDgvSize(ByVal DGV As DataGridView)
        Dim grpSize As Size = My.Forms.MainFrm.grpOutput.Size
        ' Sizes the grid to the output group box less fixed width and height margins.
        DGV.Size = New Size(grpSize.Width - 39, grpSize.Height - 68)
    End Sub

    Friend Sub projectItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim thisItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' Each project menu item carries that project's grid in its Tag, and the grid is swapped
        ' into the group box here.
        Dim thisDgv As DataGridView = thisItem.Tag
        Dim thisGrpBx As GroupBox = My.Forms.MainFrm.grpOutput

        Dim openSaveBtn As ToolStripButton = My.Forms.MainFrm.tsBtnSaveJob
        Dim openRemovePrjBtn As ToolStripButton = My.Forms.MainFrm.tsBtnRemovePrj

        'Find and remove any DataGridView
        For Each ctrl As Control In thisGrpBx.Controls
            If TypeOf ctrl Is DataGridView Then thisGrpBx.Controls.Remove(ctrl)
        Next
        'Now Add the DataGridview of the ToolStripMenuItem clicked, clicked on in this procedure
        CheckedMenuItem(thisItem)
        thisGrpBx.Controls.Add(thisDgv)

        'If Only one project defined, you can not remove a project.
        '   so disablle the closeprojectbutton
        Select Case CType(thisItem.OwnerItem, ToolStripMenuItem).DropDownItems.Count
            Case Is <= 1
                openRemovePrjBtn.Enabled = False
            Case Is >= 2
                openRemovePrjBtn.Enabled = True
            Case Else

        End Select

        'If No jobs defined in project, you can not save the None jobs.
        '   so disablle the savejobbutton
        Select Case thisDgv.Rows.Count
            Case Is <= 0
                openSaveBtn.Enabled = False
            Case Else
                openSaveBtn.Enabled = True
        End Select


    End Sub

    ''' <summary>
    ''' 1)Disables filename cell from further editing,
    ''' 2)Renumbers rows, notifies others
    ''' 3) Enables Save button
    ''' 4)turns visibility off of columns we do not wish to display on our grid
    ''' </summary>
    Friend Sub DG1_RowAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
        Dim ThisDataGridView As DataGridView = CType(sender, DataGridView)
        Dim hasParent As Boolean = Not IsNothing(ThisDataGridView.Parent)
        If ThisDataGridView.Tag Is "CancelEvent" Then Exit Sub 'Tag used to signal canck form add event function.
        Dim newRowIndex As Integer = e.RowIndex
        ' Parent is set only once the grid is on a form; before that, there is no row to jump to
        ' and no Save button to enable.
        If hasParent Then
            GoToLastRow(ThisDataGridView, newRowIndex)
            My.Forms.MainFrm.tsBtnSaveJob.Enabled = True
        End If
        'disable editing on these cell's
        ThisDataGridView("Clip", newRowIndex).Tag = "CancelEvent"
        ThisDataGridView("Comments", newRowIndex).Tag = "CancelEvent"
        ' The JobType cell holds the numeric enum value as text; "4", for example, selects
        ' E_MPEG2, which locks Encode, - Ad(s), Demux and DUR.
        Dim jobTypeNum As Byte = CType(ThisDataGridView("JobType", newRowIndex).Value.ToString, Byte)
        Select Case CType(jobTypeNum, frameJobType) 'Add by Selecting Combobox
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, _
                 frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                For Each item As String In {"Resolution", "AR", "FPS", "DUR"}
                    ThisDataGridView(item, newRowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.E_MPEG2
                For Each item As String In {"Encode", "- Ad(s)", "Demux", "DUR"}
                    ThisDataGridView(item, newRowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.F_MPEG4  '' QuickTime = MPEG4 Conversions
                For Each item As String In {"Encode", "- Ad(s)", "Demux", "DIL", "GOP", "AR", "DUR"}
                    ThisDataGridView(item, newRowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.J_FLV, frameJobType.N_GIF 'Add by Selecting GIF in Combobox
                For Each item As String In {"Encode", "- Ad(s)", "Demux", "Codec", "DIL", "GOP", "AR", "2-Pass", "Hi-Q", "DUR"}
                    ThisDataGridView(item, newRowIndex).Tag = "CancelEvent"
                Next
            ' Audio-only jobs also show "-" in every locked text cell except DUR, which keeps its
            ' value.
            Case frameJobType.O_MP3, frameJobType.P_AAC
                For Each item As String In {"Encode", "- Ad(s)", "FPS", "Demux", " - | +", "Hi-Q", "Resolution", "DIL", "GOP", "AR", "2-Pass", "DUR"}
                    Dim cell As DataGridViewCell = ThisDataGridView(item, newRowIndex)
                    cell.Tag = "CancelEvent"
                    If TypeOf cell Is DataGridViewTextBoxCell Then
                        If cell.OwningColumn.Name = "DUR" Then Continue For
                        cell.Value = "-"
                    End If
                Next
            ' A demultiplex row locks every cell except Filename.
            Case frameJobType.Q_Demutiplex
                For Each c As DataGridViewCell In ThisDataGridView.Rows(newRowIndex).Cells
                    If c.OwningColumn.Name = "Filename" Then Continue For
                    c.Tag = "CancelEvent"
                Next
            ' Every other job type, including the device and upload types and S_None, locks the
            ' same six cells.
            Case Else
                For Each item As String In {"Encode", "- Ad(s)", "Demux", "GOP", "AR", "DUR"}
                    ThisDataGridView(item, newRowIndex).Tag = "CancelEvent"
                Next
        End Select
        'Add a new project ONLY if parent is NOT nothing (not yet added form) and no more projects
        If hasParent Then
            ' When no project exists yet, a KissProject is created and the grid is placed in the
            ' output group box and shown.
            If My.Forms.MainFrm.tsmiProjects.DropDownItems.Count = 0 Then
                Dim newPrj As KissProject = New KissProject
                My.Forms.MainFrm.grpOutput.Controls.Add(ThisDataGridView)
                ThisDataGridView.Show()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Makes MainFrm.DataGridView shows last added Item in row's first cell.
    ''' </summary>
    Friend Sub GoToLastRow(ByVal DG1 As DataGridView, Optional ByVal RowNumber As Integer = -1)
        ' RowNumber -1 means the last row. An empty grid therefore gives -1, and the Rows lookup
        ' throws.
        Dim lastCellNum As Integer
        If RowNumber >= 0 Then
            lastCellNum = RowNumber
        Else
            lastCellNum = DG1.Rows.Count - 1
        End If
        Dim itsVisible As Boolean = DG1.Columns("Clip").Visible
        ' A DataGridView cannot make a cell in a hidden column current, so Clip is shown for the
        ' jump and then set back to its earlier visibility.
        DG1.Columns("Clip").Visible = True
        DG1.CurrentCell = DG1.Rows(lastCellNum).Cells("Clip")  'to go last edit cell.
        DG1.Columns("Clip").Visible = itsVisible
        DG1.Rows(lastCellNum).Selected = True
    End Sub

    Private Function IsValidUrl(ByVal url As String) As Boolean
        If IsNothing(url) Then url = ""
        Dim bFlag As Boolean = False
        If url.ToLower.StartsWith("www.") Then
            url = "http://" & url
        End If
        Dim q As System.Net.HttpWebRequest
        Dim s As System.Net.HttpWebResponse = Nothing
        Try
            q = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            s = CType(q.GetResponse, System.Net.HttpWebResponse)
            bFlag = True
        Catch ex As Exception
            bFlag = False
        Finally
            If Not IsNothing(s) Then s.Close()
        End Try
        Return bFlag
    End Function

    ''' <summary>
    ''' Returns only A_YouTube, C_RemoteFile or E_Unknown. The url is lowercased first, so the
    ''' StartsWith tests ignore case.
    ''' </summary>
    Private Function TypeOfUrl(ByVal url As String) As LinkType
        url = url.ToLower
        If url.IndexOf(".youtube.com/watch", StringComparison.CurrentCultureIgnoreCase) > -1 Then Return LinkType.A_YouTube
        If url.StartsWith("http://www.youtube.com") Then Return LinkType.A_YouTube
        If url.StartsWith("http://youtube.com") Then Return LinkType.A_YouTube
        If url.Contains(".googlevideo.com") Then Return LinkType.A_YouTube
        If Text.RegularExpressions.Regex.IsMatch(url, _
                                                 "(\bhttp://|\bhttps://|\bftp://)" & _
                                                 ".*\..{1,}" & _
                                                 "\/.*\..{1,}", _
                                                 System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            If FileTypeOk(url, srcFileTypes) Then Return LinkType.C_RemoteFile
        End If

        Return LinkType.E_Unknown
    End Function

    Friend Function IsLocalFile(ByVal linkOrFileName As String) As Boolean
        'tests to see if file is local.  Fails if linkOrFileName is improperly formed. ie "file\image.jpg"
        'should be "file:\\image.jpg"
        Try
            ' A folder or a malformed name gives False rather than an error.
            Return File.Exists(linkOrFileName)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Function WhereIsThisFile(ByVal linkOrFileName As String) As LinkType
        ' An existing local path wins even when the text also looks like a link; only after that
        ' is the text read as a URL.
        If IsLocalFile(linkOrFileName) = True Then Return LinkType.D_LocalFile

        Select Case TypeOfUrl(linkOrFileName)
            Case LinkType.A_YouTube
                Return LinkType.A_YouTube
            Case LinkType.B_Google
                Return LinkType.B_Google
            Case LinkType.C_RemoteFile
                Return LinkType.C_RemoteFile
        End Select
        Return LinkType.E_Unknown
    End Function

    ''' <summary>
    ''' Replaces each file-name-invalid character with "_". Path separators and drive colons count
    ''' as invalid, so "C:\a?.mp4" becomes "C__a_.mp4". Pass a bare name, not a full path.
    ''' </summary>
    Friend Function ReplaceInvalidChars(ByVal PathIn As String) As String
        Dim InvalidChars As Char() = IO.Path.GetInvalidFileNameChars
        For Each Ch As Char In InvalidChars
            If InStr(PathIn, Ch) > 0 Then
                PathIn = Replace(PathIn, Ch, "_")
            End If
        Next
        Return PathIn
    End Function

    ''' <summary>
    ''' The static list is checked first, trimmed and with case ignored. The user list is read from
    ''' disk on each call and matched with case ignored but no trimming. An empty string means
    ''' neither file has the preset.
    ''' </summary>
    Public Function GetPresetFileNameByPreset(ByVal PresetName As String) As String
        Dim FileName As String = ""
        If IsInArrayLst(PresetName, MyConst.alStaticRW) Then
            FileName = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlStaticPresets)
        ElseIf IsInLstOfStr(PresetName, GetPresetList(MyConst.PresetTypes.xmlUserPresets)) Then
            FileName = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
        End If
        Return FileName
    End Function

    ''' <summary>
    ''' Will return all the preset names in a particular preset file.
    ''' </summary>
    ''' <param name="PresetType">The file you want the list of presets from</param>
    Friend Function GetPresetList(ByVal PresetType As MyConst.PresetTypes) As List(Of String)
        Dim rtnLst As New List(Of String)
        Dim xDoc As New XmlDocument
        Dim xNodLst As XmlNodeList
        ' A PresetType that is neither case leaves the document empty, and the result is an empty
        ' list.
        Select Case PresetType
            Case MyConst.PresetTypes.xmlStaticPresets
                xDoc.LoadXml(My.Resources.Presets)  'This contains the defined presets
            Case MyConst.PresetTypes.xmlUserPresets
                xDoc.Load(MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)) 'This is where user presets are stored
        End Select

        xNodLst = xDoc.SelectNodes("/Presets/Preset")
        For Each xNode As XmlNode In xNodLst
            ' Each Preset element must have a name attribute, or reading its Value fails.
            rtnLst.Add(xNode.Attributes("name").Value)
        Next

        Return rtnLst
    End Function
    ''' <summary>
    ''' Deletes a preset from the UserPresets file only
    ''' </summary>
    ''' <param name="PresetName">The preset to be deleted.from file MyConst.PresetTypes.xmlUserPresets</param>
    ''' <returns>the PresetName passed to it</returns>
    Public Function PresetDeleter(ByVal PresetName As String) As String
        Dim xDoc As New XmlDocument
        Dim FileToDeleteFrom As String
        Dim delNode As XmlNode

        FileToDeleteFrom = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
        Dim fInfo As New FileInfo(FileToDeleteFrom)
        Dim reader As StreamReader = fInfo.OpenText
        xDoc.LoadXml(reader.ReadToEnd)
        reader.Close()
        reader.Dispose()

        ' Only the first Presets element is used, and the matched Preset must be its direct child
        ' or the remove throws.
        Dim parent As XmlNode = xDoc.SelectSingleNode("//Presets")
        ' The name is compared as it is, apostrophes included. A name that is not found leaves
        ' child Nothing, and RemoveChild then throws.
        Dim child As XmlElement = xDoc.SelectNodes("//Preset").Cast(Of XmlElement)().FirstOrDefault(Function(n) n.GetAttribute("name") = PresetName)
        delNode = parent.RemoveChild(child)
        ' SavePreset clears a read-only flag for the write and then puts it back.
        SavePreset(xDoc, FileToDeleteFrom)
        Return delNode.Attributes("name").Value
    End Function

    ''' <summary>
    ''' Replaces a preset in UserPresets.xml file
    ''' </summary>
    ''' <param name="PresetName">the Presetname, but including the filename prefix to file to replace</param>
    ''' <param name="newPresetNode">the Node to replace with</param>
    ''' <remarks>The presets file containing the PresetName will be updated to save on disk</remarks>
    Public Sub ReplacePreset(ByVal PresetName As String, _
                             ByVal newPresetNode As XmlNode)
        Dim FileToUpdate As String
        Dim xDoc As New XmlDocument
        Dim delNode As XmlNode

        ' The node is imported before the file is loaded. LoadXml replaces the content but keeps
        ' the document, so the imported node still belongs to it and ReplaceChild accepts it; a
        ' node from another document would be rejected.
        newPresetNode = xDoc.ImportNode(newPresetNode, True)
        ' The preset may live in either the static or the user file. A name in neither gives an
        ' empty path, and FileInfo then throws.
        FileToUpdate = GetPresetFileNameByPreset(PresetName)
        Dim fInfo As New FileInfo(FileToUpdate)
        Dim reader As StreamReader = fInfo.OpenText
        xDoc.LoadXml(reader.ReadToEnd)
        reader.Close()
        reader.Dispose()

        Dim parent As XmlNode = xDoc.SelectSingleNode("//Presets")
        Dim child As XmlNode = xDoc.SelectNodes("//Preset").Cast(Of XmlElement)().FirstOrDefault(Function(n) n.GetAttribute("name") = PresetName)
        ' The new node takes the old one's place, so preset order in the file is kept.
        parent.ReplaceChild(newPresetNode, child)
        SavePreset(xDoc, FileToUpdate)
    End Sub

    Private Sub SavePreset(ByVal Xdoc As XmlDocument, ByVal filename As String)
        ' saving xml file that does not allow over write because it is SET READONLY.
        ' thus changes attribs to normal, saves then
        ' resets attribs back to the original ones.
        Dim fInfo As New FileInfo(filename)
        Dim FileAttrbs As FileAttributes
        FileAttrbs = fInfo.Attributes
        ' If the file is read-only, saving would fail, so it is made writable only for the length
        ' of the save.
        fInfo.Attributes = FileAttributes.Normal
        Xdoc.Save(fInfo.FullName)
        fInfo.Attributes = FileAttrbs 'restores attributes of original file not 1st set it normal
    End Sub

    ''' <summary>
    ''' Returns an updated version of PresetName Preset Node after updating Controls
    ''' </summary>
    ''' <param name="PresetName">The Preset name to update (NO PREFIX Like *,@ ect)  from UserPresets.xml file ONLY!!!</param>
    ''' <param name="tpAudioCtrls">The Audio Controls</param>
    ''' <param name="tpVideoCtrls">The Video Controls</param>
    ''' <param name="tpSettingsCtrls">The Settings Controls</param>
    ''' <returns>An updated Preset Node</returns>
    ''' <remarks>
    ''' The PresetName is used to find the (*) file the Node is in via GetPresetFileNameByPreset()
    ''' 
    ''' 042609 - added bool to control saving to disk
    ''' </remarks>
    Public Function UpdatePresetNode(ByVal PresetName As String, _
                               ByVal tpAudioCtrls As TabPage, _
                               ByVal tpVideoCtrls As TabPage, _
                               ByVal tpSettingsCtrls As Panel, _
                             ByVal WpdControls() As Control, _
                               Optional ByVal SaveToDisk As Boolean = True) As XmlElement
        Dim FileToUpdate As String
        Dim fromStatic As Boolean = False
        Dim fromUserDefined As Boolean = False
        Dim isNew As Boolean = False
        Dim xDoc As New XmlDocument
        Dim reader As StreamReader
        ' A name found in neither file is treated as new and goes to the user presets file.
        FileToUpdate = GetPresetFileNameByPreset(PresetName)
        If FileToUpdate <> "" Then
            Select Case FileToUpdate
                Case MyConst.GetPresetFileName(MyConst.PresetTypes.xmlStaticPresets)
                    fromStatic = True
                Case MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
                    fromUserDefined = True
            End Select
        Else
            'LoadSameEncodeSettings passed PresetName = ""
            isNew = True
            FileToUpdate = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
        End If
        Dim fInfo As New FileInfo(FileToUpdate)
        reader = fInfo.OpenText
        xDoc.LoadXml(reader.ReadToEnd)
        reader.Close()
        reader.Dispose()

        Dim ParentNode As XmlElement
        ParentNode = xDoc.SelectSingleNode("//Presets")
        ' The new Preset element is appended to the end. An existing preset with the same name
        ' stays in the document, so saving gives two entries. With SaveToDisk False, only the
        ' returned element is used, and ReplacePreset can import it.
        Dim PresetNode As XmlElement = ParentNode.AppendChild(xDoc.CreateElement("Preset"))
        PresetNode.SetAttribute("name", PresetName)
        Dim CtrlTypes() As String = {"Video", "Audio", "WPD", "Settings"}
        ' Mono disables the open forms while a dialog is shown; each control's own state is stored.
        Dim ownerForm As Form = tpAudioCtrls.FindForm(), ownerOn As Boolean = ownerForm.Enabled
        ' Control.Enabled is False whenever an ancestor is disabled, so the form is enabled for
        ' the scan and restored afterwards.
        ownerForm.Enabled = True
        Dim cN As XmlElement
        For Each CtrlType As String In CtrlTypes
            cN = PresetNode.AppendChild(xDoc.CreateElement(CtrlType))
            'does controls
            Dim CtlLst As New ArrayList
            Select Case CtrlType
                Case "Audio"
                    ' Only direct children are collected, so a control inside a nested group box
                    ' or panel is not stored.
                    CtlLst.AddRange(tpAudioCtrls.Controls)
                Case "Video"
                    CtlLst.AddRange(tpVideoCtrls.Controls)
                Case "WPD"
                    CtlLst.AddRange(WpdControls)
                Case "Settings"
                    CtlLst.AddRange(tpSettingsCtrls.Controls)
            End Select
            Dim tmpNode As XmlElement
            For Each ctrl As Control In CtlLst
                If TypeOf ctrl Is ComboBox Or _
                    TypeOf ctrl Is TextBox Or _
                    TypeOf ctrl Is RadioButton Or _
                    TypeOf ctrl Is CheckBox Then
                    ' The element is named after the runtime type. A checked, enabled CheckBox
                    ' named chkA gives <CheckBox name="chkA">True</CheckBox> inside the Video,
                    ' Audio, WPD or Settings element.
                    tmpNode = cN.AppendChild(xDoc.CreateElement(ctrl.GetType.Name))
                    tmpNode.SetAttribute("name", ctrl.Name)
                    Select Case ctrl.Enabled
                        Case False
                            ' A disabled control stores "ControlOff" in place of its value,
                            ' whatever its type.
                            tmpNode.InnerText = "ControlOff"
                        Case True
                            If TypeOf ctrl Is CheckBox Then
                                Dim newCtrl As CheckBox = CType(ctrl, CheckBox)
                                tmpNode.InnerText = newCtrl.Checked.ToString
                            ElseIf TypeOf ctrl Is RadioButton Then
                                Dim newCtrl As RadioButton = CType(ctrl, RadioButton)
                                tmpNode.InnerText = newCtrl.Checked.ToString
                            ElseIf TypeOf ctrl Is ComboBox Then
                                ' Combo and text boxes store their visible Text, not a selected
                                ' index.
                                tmpNode.InnerText = ctrl.Text
                            ElseIf TypeOf ctrl Is TextBox Then
                                tmpNode.InnerText = ctrl.Text
                            End If
                    End Select
                End If
            Next
        Next
        ownerForm.Enabled = ownerOn
        ' With SaveToDisk, the whole document is written, which can be the static presets file
        ' when the name came from there.
        If SaveToDisk Then SavePreset(xDoc, FileToUpdate)
        Return PresetNode
    End Function

    Friend Sub ShowUserMgr(ByVal Parent As Form)
        Dim usMgr As New UserManager
        ' The user manager opens modally, centred on Parent, and this call returns only after it
        ' closes.
        usMgr.StartPosition = FormStartPosition.CenterParent
        usMgr.ShowDialog(Parent)
    End Sub
End Module
