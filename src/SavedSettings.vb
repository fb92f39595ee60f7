' Reads caption and background settings for one screen from My.Settings, where the entry
' "TabSettings" plus a screen number holds key:=value pairs ending in "±", and turns them into
' texts, fonts, colors, sizes and positions. The keys are enum member names, copied into lists so
' that a member's value indexes its own name. Given a movie title, the constructor wraps it to the
' TV-safe width and builds three MyLabel items for the play, movie and extra-info captions. It
' reads MyScreen.Type and ActiveTvSafeRectF, so both must be set first.
Imports System.Windows.Forms
Public Class SavedSettings
    ''' <summary>
    ''' Each list holds enum member names in declaration order, so Label_Text(lblText.txtMovieText)
    ''' yields the key "txtMovieText"; ArrayBuilder fills them before anything reads them.
    ''' </summary>
    Private Label_Color As New List(Of String)
    Private Label_Loc As New List(Of String)
    Private Label_Font As New List(Of String)
    Private Label_Text As New List(Of String)
    Private BackGroundColor As New List(Of String)
    ''' <summary>
    ''' Stays empty when no title is given.
    ''' </summary>
    Private vItems As New Collection
    Private vMovieTitle As String
    Sub New(Optional ByVal mvTitle As String = "")
        ArrayBuilder()
        ' Without a title only the key lists are built, which is enough for reading single values
        ' such as the background color.
        If mvTitle = "" Then Exit Sub
        ' The wrapped title is stored before the items are built, because the movie label's
        ' rectangle and position are measured from MovieTitle.
        Me.MovieTitle = getLines(mvTitle)
        ' Each label is named after its lblText member, the suffix DvdAuthorFw uses to find that
        ' label's placeholders.
        Me.Items.Add(New MyLabel(lblText.txtPlayText.ToString, Me.PlayText, _
                                 Me.PlayLocation, Me.PlayFont, Me.PlayRectangle, Me.PlayRGB))
        Me.Items.Add(New MyLabel(lblText.txtMovieText.ToString, Me.MovieTitle, _
                                 Me.MovieLocation, Me.MovieFont, Me.MovieRectangle, Me.MovieRGB))
        Me.Items.Add(New MyLabel(lblText.txtExtraInfoText.ToString, Me.ExtraInfoText, _
                                 Me.ExtraInfoLocation, Me.ExtraInfoFont, Me.ExtraInfoRectangle, Me.ExtraInfoRGB))
    End Sub
    ''' <summary>
    ''' Fits a title into the TV-safe width. The first line is the longest prefix that fits; the
    ''' second is the rest, cut to its own longest fitting prefix, with "..." added if it was cut.
    ''' For example, a 30-character title whose first 20 characters fit gives those 20, a newline,
    ''' and the last 10 whole if they fit.
    ''' </summary>
    Private Function getLines(ByVal inStr As String) As String
        Dim workStr As String = ""
        Dim OutStr As String = ""
        Try

            ' Measuring uses the movie font and an explicit text, since MovieTitle is not yet set
            ' when the constructor calls this.
            Dim MaxWidth = MyScreen.ActiveTvSafeRectF.Width
            Dim MovieTitleWidth = MovieRectangle(inStr).Width
            If MovieTitleWidth <= MaxWidth Then Return inStr
            Dim MovieText, line1, line2 As String, cnt As Integer, _iWidth As Integer
            MovieText = inStr
            Dim cutlocation As Integer = 0
            ' Tries prefixes from longest to shortest, measuring each; the first one that fits
            ' ends the loop.
            For cnt = MovieText.Length To 1 Step -1
                workStr = MovieText.Substring(0, cnt)
                _iWidth = MovieRectangle(workStr).Width
                If _iWidth <= MaxWidth Then
                    cutlocation = cnt
                    Exit For
                End If
            Next
            ' When a prefix fits, workStr.Length equals cutlocation, so this takes every character
            ' after the first line.
            line2 = MovieText.Substring(cutlocation, MovieText.Length - workStr.Length)

            Dim more As String = ""
            For cnt = line2.Length To 1 Step -1
                OutStr = line2.Substring(0, cnt)
                _iWidth = MovieRectangle(OutStr).Width
                If _iWidth <= MaxWidth Then
                    cutlocation = cnt
                    Exit For
                Else
                    more = "..."
                End If
            Next
            OutStr = line2.Substring(0, cutlocation)
            ' Drops the last four characters of a cut second line before "..." is added. A cut
            ' line shorter than four characters throws here.
            Dim tmpsLine2 As String = If(more = "", OutStr, OutStr.Substring(0, OutStr.Length - 4))
            Return workStr & vbNewLine & tmpsLine2 & more
        Catch ex As ArgumentOutOfRangeException
            Return workStr & vbNewLine & OutStr
        End Try
    End Function
    Public Property Items() As Collection
        Get
            Return vItems
        End Get
        Set(ByVal value As Collection)
            vItems = value
        End Set
    End Property
    ''' <summary>
    ''' Copies names in declaration order, so each name's index equals its enum value.
    ''' </summary>
    Private Sub ArrayBuilder()
        For Each memberName As String In [Enum].GetNames(GetType(lblForeColors))
            Label_Color.Add(memberName)
        Next
        For Each memberName As String In [Enum].GetNames(GetType(lblLocations))
            Label_Loc.Add(memberName)
        Next
        For Each memberName As String In [Enum].GetNames(GetType(lblFonts))
            Label_Font.Add(memberName)
        Next
        For Each memberName As String In [Enum].GetNames(GetType(lblText))
            Label_Text.Add(memberName)
        Next
        For Each memberName As String In [Enum].GetNames(GetType(BackGroundColors))
            BackGroundColor.Add(memberName)
        Next
    End Sub

    ''' <summary>
    ''' Member names are the setting keys for the font name, size and style of each caption.
    ''' </summary>
    Private Enum lblFonts
        txtMovieFnt
        txtPlayFnt
        txtExtraInfoFnt
        txtMovieFntSz
        txtPlayFntSz
        txtExtraInfoFntSz
        txtMovieFntStyle
        txtPlayFntStyle
        txtExtraInfoFntStyle
    End Enum
    Private Enum lblText
        txtMovieText
        txtPlayText
        txtExtraInfoText
    End Enum
    Private Enum BackGroundColors
        BackGroundColor
    End Enum
    Private Enum lblForeColors As Byte
        txtMovieColor
        txtPlayColor
        txtExtraInfoColor
    End Enum
    ''' <summary>
    ''' X and Y keys for each caption; their values are numbers or keywords such as Center, resolved
    ''' by strToPoint.
    ''' </summary>
    Private Enum lblLocations As Byte
        txtMovieLocX
        txtMovieLocY
        txtPlayLocX
        txtPlayLocY
        txtExtraInfoLocX
        txtExtraInfoLocY
    End Enum
    ''' <summary>
    ''' ScreenNo 255 means the current MyScreen.Type. Any other value reads the settings entry
    ''' "TabSettings" followed by that number. The key is looked up with ":=" after it and "±" as
    ''' the end delimiter.
    ''' </summary>
    Private Function sGet(ByVal Setting As String, Optional ByVal ScreenNo As Byte = 255) As String
        Dim value As String = Nothing
        If ScreenNo = 255 Then
            value = getInfo(My.Settings("TabSettings" & MyScreen.Type).ToString, Setting & ":=", "±")
        ElseIf ScreenNo < 255 Then
            value = getInfo(My.Settings("TabSettings" & ScreenNo).ToString, Setting & ":=", "±")
        End If
        Return value
    End Function
    Private Property MovieTitle() As String
        Get
            Return vMovieTitle
        End Get
        Set(ByVal Value As String)
            vMovieTitle = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the stored movie text; the movie label built in New uses the title passed in instead.
    ''' </summary>
    Public ReadOnly Property MovieText() As String
        Get
            Return sGet(Label_Text(lblText.txtMovieText))
        End Get
    End Property
    Public ReadOnly Property PlayText() As String
        Get
            Return sGet(Label_Text(lblText.txtPlayText))
        End Get
    End Property
    ''' <summary>
    ''' A missing or empty value falls back to the application's product name. CByte throws
    ''' OverflowException for a ScreenNo outside 0 to 255.
    ''' </summary>
    Public ReadOnly Property ExtraInfoText(Optional ByVal ScreenNo As Integer = 255) As String
        Get
            Dim outStr As String = sGet(Label_Text(lblText.txtExtraInfoText), CByte(ScreenNo))
            If IsNothing(outStr) Or outStr = "" Then
                Return My.Application.Info.ProductName
            Else
                Return outStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' The extra-info text of screen ScreenNo; 255 is the current screen.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ScreenNo As Integer) As String
        Get
            Return ExtraInfoText(ScreenNo)
        End Get
    End Property
    ''' <summary>
    ''' The stored strings are converted implicitly to an Integer size and a FontStyle, so
    ''' non-numeric values throw InvalidCastException.
    ''' </summary>
    Private ReadOnly Property PlayFont() As Font
        Get
            Dim vFName As String = sGet(Label_Font(lblFonts.txtPlayFnt))
            Dim vSize As Integer = sGet(Label_Font(lblFonts.txtPlayFntSz))
            Dim vStyle As FontStyle = sGet(Label_Font(lblFonts.txtPlayFntStyle))
            Return GetFullSizeFont(New Font(vFName, vSize, vStyle))
        End Get
    End Property
    ''' <summary>
    ''' Builds a new Font on each call; MovieRectangle disposes the one it receives after measuring.
    ''' </summary>
    Private ReadOnly Property MovieFont() As Font
        Get
            Dim vFName As String = sGet(Label_Font(lblFonts.txtMovieFnt))
            Dim vSize As Integer = sGet(Label_Font(lblFonts.txtMovieFntSz))
            Dim vStyle As FontStyle = sGet(Label_Font(lblFonts.txtMovieFntStyle))
            Using fnt As New Font(vFName, vSize, vStyle)
                Return GetFullSizeFont(fnt)
            End Using
        End Get
    End Property
    Private ReadOnly Property ExtraInfoFont() As Font
        Get
            Dim vFName As String = sGet(Label_Font(lblFonts.txtExtraInfoFnt))
            Dim vSize As Integer = sGet(Label_Font(lblFonts.txtExtraInfoFntSz))
            Dim vStyle As FontStyle = sGet(Label_Font(lblFonts.txtExtraInfoFntStyle))
            Return GetFullSizeFont(New Font(vFName, vSize, vStyle))
        End Get
    End Property
    ''' <summary>
    ''' The setting holds a signed ARGB integer; for example, -16777216 is opaque black.
    ''' </summary>
    Public ReadOnly Property MyBackGroundColor(Optional ByVal ScreenNo As Byte = 255) As System.Drawing.Color
        Get
            Dim argb As Integer = sGet(BackGroundColor(BackGroundColors.BackGroundColor), ScreenNo)
            Return System.Drawing.Color.FromArgb(argb)
        End Get
    End Property
    Public ReadOnly Property PlayForeColor() As System.Drawing.Color
        Get
            Dim argb As Integer = sGet(Label_Color(lblForeColors.txtPlayColor))
            Return System.Drawing.Color.FromArgb(argb)
        End Get
    End Property
    Public ReadOnly Property MovieForeColor() As System.Drawing.Color
        Get
            Dim argb As Integer = sGet(Label_Color(lblForeColors.txtMovieColor))
            Return System.Drawing.Color.FromArgb(argb)
        End Get
    End Property
    Public ReadOnly Property ExtraInfoForeColor() As System.Drawing.Color
        Get
            Dim argb As Integer = sGet(Label_Color(lblForeColors.txtExtraInfoColor))
            Return System.Drawing.Color.FromArgb(argb)
        End Get
    End Property
    ''' <summary>
    ''' Drops alpha and joins the channels as decimals; for example, ARGB -16776961 gives "0,0,255".
    ''' </summary>
    Private ReadOnly Property PlayRGB() As String
        Get
            Dim argb As Integer = sGet(Label_Color(lblForeColors.txtPlayColor))
            Dim clr As Color = System.Drawing.Color.FromArgb(argb)
            Dim R As String = clr.R
            Dim G As String = clr.G
            Dim B As String = clr.B
            Return R & "," & G & "," & B
        End Get
    End Property
    Private ReadOnly Property MovieRGB() As String
        Get
            Dim argb As Integer = sGet(Label_Color(lblForeColors.txtMovieColor))
            Dim clr As Color = System.Drawing.Color.FromArgb(argb)
            Dim R As String = clr.R
            Dim G As String = clr.G
            Dim B As String = clr.B
            Return R & "," & G & "," & B
        End Get
    End Property
    Private ReadOnly Property ExtraInfoRGB() As String
        Get
            Dim argb As Integer = sGet(Label_Color(lblForeColors.txtExtraInfoColor))
            Dim clr As Color = System.Drawing.Color.FromArgb(argb)
            Dim R As String = clr.R
            Dim G As String = clr.G
            Dim B As String = clr.B
            Return R & "," & G & "," & B
        End Get
    End Property
    ''' <summary>
    ''' Each coordinate may be a number or a keyword; strToPoint resolves keywords against this
    ''' label's measured rectangle and the TV-safe area.
    ''' </summary>
    Private ReadOnly Property PlayLocation() As Point
        Get
            Dim PlayX As Integer = strToPoint(sGet(Label_Loc(lblLocations.txtPlayLocX)), Me.PlayRectangle)
            Dim PlayY As Integer = strToPoint(sGet(Label_Loc(lblLocations.txtPlayLocY)), Me.PlayRectangle)
            Return New Point(PlayX, PlayY)
        End Get
    End Property
    Private ReadOnly Property MovieLocation() As Point
        Get
            Dim MovieX As Integer = strToPoint(sGet(Label_Loc(lblLocations.txtMovieLocX)), Me.MovieRectangle)
            Dim MovieY As Integer = strToPoint(sGet(Label_Loc(lblLocations.txtMovieLocY)), Me.MovieRectangle)
            Return New Point(MovieX, MovieY)
        End Get
    End Property
    Private ReadOnly Property ExtraInfoLocation() As Point
        Get
            Dim ExtraInfoX As Integer = strToPoint(sGet(Label_Loc(lblLocations.txtExtraInfoLocX)), Me.ExtraInfoRectangle)
            Dim ExtraInfoY As Integer = strToPoint(sGet(Label_Loc(lblLocations.txtExtraInfoLocY)), Me.ExtraInfoRectangle)
            Return New Point(ExtraInfoX, ExtraInfoY)
        End Get
    End Property
    ''' <summary>
    ''' Only the size matters: the rectangle sits at the origin and spans the play text as measured
    ''' in the play font.
    ''' </summary>
    Private ReadOnly Property PlayRectangle() As Rectangle
        Get
            Return New Rectangle(New Point(0, 0), _
                                 TextRenderer.MeasureText(Me.PlayText, Me.PlayFont, New Size(0, 0)))
        End Get
    End Property
    ''' <summary>
    ''' A given text lets getLines measure candidate prefixes; Nothing falls back to the stored
    ''' title, which may already hold the newline from wrapping.
    ''' </summary>
    Private ReadOnly Property MovieRectangle(Optional ByVal iMovietext As String = Nothing) As Rectangle
        Get
            If IsNothing(iMovietext) Then iMovietext = Me.MovieTitle
            Using fnt As Font = Me.MovieFont
                Return New Rectangle(New Point(0, 0), _
                           TextRenderer.MeasureText(iMovietext, fnt, New Size(0, 0)))
            End Using
        End Get
    End Property
    Private ReadOnly Property ExtraInfoRectangle() As Rectangle
        Get
            Return New Rectangle(New Point(0, 0), _
                          TextRenderer.MeasureText(Me.ExtraInfoText(), Me.ExtraInfoFont, New Size(0, 0)))
        End Get
    End Property
    ''' <summary>
    ''' A numeric value is a coordinate scaled by ImageScaleHolder.ImageScale; for example, "150"
    ''' with a scale of 2 gives 300. Keywords pass the label rectangle and the TV-safe rectangle to
    ''' the matching helper. Any other text reaches the end with no Return and yields 0.
    ''' </summary>
    Private Function strToPoint(ByVal str As String, ByVal Rect As Rectangle) As Integer
        Dim rCalcBase() As Rectangle = New Rectangle() {Rect, MyScreen.ActiveTvSafeRectF}
        Dim CalcSource As String = str
        If IsNumeric(CalcSource) Then
            Return CInt(CalcSource) * ImageScaleHolder.ImageScale
        End If
        Select Case CalcSource
            Case "Center"
                Return GetCenter(rCalcBase)
            Case "Left"
                Return GetLeft(rCalcBase)
            Case "Right"
                Return GetRight(rCalcBase)
            Case "Top"
                Return GetTop(rCalcBase)
            Case "Middle"
                Return GetMiddle(rCalcBase)
            Case "Bottom"
                Return GetBottom(rCalcBase)
        End Select
    End Function
End Class
