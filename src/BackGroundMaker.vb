' Renders a solid-colour bitmap sized to an NTSC or PAL frame divided by a scale factor, then
' shows it in a PictureBox or writes it to disk as a JPEG. Draw is the main entry point. It picks
' the TV-safe corners for the screen type, computes the safe rectangle at full and scaled size,
' releases the old bitmap and rebuilds it, and in editor mode calls DrawTextOnBackGround. That
' method paints a dashed yellow safe frame and every TextRectangle in the shared collection. The
' bitmap and its Graphics are shared state that each Draw replaces, so a bitmap must exist before
' SetImage, SaveToDisk or DrawTextOnBackGround runs.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Drawing

Class BackGroundMaker
    ''' <summary>
    ''' NTSC values sit below the PAL values so that Draw can pick the frame height with one
    ''' comparison; None has no case of its own.
    ''' </summary>
    Enum ScreenType As Byte
        NTSC43 = 0
        NTSC169 = 1
        PAL43 = 2
        PAL169 = 3
        None = &HFF
    End Enum
    ''' <summary>
    ''' bgSize is the unscaled frame; ScaledBgSize is the size of the bitmap actually built, which
    ''' is bgSize divided by scaleDn.
    ''' </summary>
    Dim bgSize As Size
    Dim ScaledBgSize As Size
    Dim bgColor As Color
    Dim scaleDn As Single = 1.0!
    Dim fName As String
    Dim MyFont As Font
    Dim foreColor As Color
    ''' <summary>
    ''' Captions are keyed by name: getTextRectangle looks them up by key, and DrawTextOnBackGround
    ''' paints them in insertion order.
    ''' </summary>
    Dim TextRectangles As New Collection
    ''' <summary>
    ''' Each pair holds the top-left and bottom-right corners of the TV-safe area, in pixels of the
    ''' full-size 720-wide frame.
    ''' </summary>
    Dim fNTSC43() As Point = {New Point(68, 45), New Point(651, 432)}
    Dim fNTSC169() As Point = {New Point(116, 24), New Point(603, 455)}
    Dim fPAL43() As Point = {New Point(68, 54), New Point(651, 519)}
    Dim fPAL169() As Point = {New Point(116, 24), New Point(603, 545)}
    Dim drawnRectS As Rectangle
    Dim drawnRectF As Rectangle
    ''' <summary>
    ''' g draws into bmp. DrawBackGround replaces both together and Dispose releases both.
    ''' </summary>
    Dim g As Graphics
    Dim bmp As Bitmap
    Dim codec As ImageCodecInfo = Nothing
    Dim params As EncoderParameters

    Sub New(ByVal fileName As String, _
                ByVal BackGroundSize As Size, _
                ByVal bgColor As Color, _
                ByVal Scale As Single)

        fName = fileName
        bgSize = BackGroundSize
        Me.bgColor = bgColor
        scaleDn = Scale
        DrawBackGround()
    End Sub

    Sub New(ByVal iBackGroundSize As Size, ByVal iBackGroundColor As Color, ByVal iScale As Single)
        bgSize = iBackGroundSize
        bgColor = iBackGroundColor
        scaleDn = iScale
        DrawBackGround()
    End Sub
    ''' <summary>
    ''' Unlike the other constructors, this one builds no bitmap, so Draw has to run before any
    ''' drawing, SetImage or SaveToDisk.
    ''' </summary>
    Sub New(ByVal fileName As String, ByVal iBackGroundColor As Color)
        fName = fileName
        bgColor = iBackGroundColor
    End Sub

    ReadOnly Property tvSafeRectS() As Rectangle
        Get
            Return drawnRectS
        End Get
    End Property

    ReadOnly Property tvSafeRectF() As Rectangle
        Get
            Return drawnRectF
        End Get
    End Property

    ReadOnly Property ImageSize() As Size
        Get
            Return ScaledBgSize
        End Get
    End Property
    Property Font() As Font
        Get
            Return MyFont
        End Get
        Set(ByVal value As Font)
            MyFont = value
        End Set
    End Property


    Property BackGroundColor() As Color
        Get
            Return bgColor
        End Get
        Set(ByVal value As Color)
            bgColor = value
        End Set
    End Property
    Property TextColor() As Color
        Get
            Return foreColor
        End Get
        Set(ByVal value As Color)
            foreColor = value
        End Set
    End Property
    Property ImageScale() As Single
        Get
            Return scaleDn
        End Get
        Set(ByVal value As Single)
            scaleDn = value
        End Set
    End Property

    ReadOnly Property tRectCollection() As Collection
        Get
            Return TextRectangles
        End Get
    End Property
    ''' <summary>
    ''' Example: 720x480 at scale 2 gives a 360x240 bitmap. CInt rounds halves to even, so 719 / 2 =
    ''' 359.5 becomes 360.
    ''' </summary>
    Private Sub DrawBackGround()

        Dim ht As Integer = CInt(bgSize.Height / scaleDn)
        Dim wd As Integer = CInt(bgSize.Width / scaleDn)
        Dim textRect As New Rectangle(0, 0, wd, ht)
        Dim background As New SolidBrush(bgColor)
        bmp = New Bitmap(wd, ht)
        ScaledBgSize = bmp.Size
        g = Graphics.FromImage(bmp)
        g.FillRectangle(background, textRect)
        background.Dispose()

    End Sub
    ''' <summary>
    ''' Sizes the bitmap for the screen type (720x480 NTSC, 720x576 PAL, reduced by scaleDn) and
    ''' sets the TV-safe rectangles, full size and scaled. The editor also gets the safe frame and
    ''' the captions.
    ''' </summary>
    Sub Draw(ByVal Screen As ScreenType, ByVal Editor As Boolean)
        Dim corners() As Point
        Select Case Screen
            Case ScreenType.NTSC43 : corners = fNTSC43
            Case ScreenType.NTSC169 : corners = fNTSC169
            Case ScreenType.PAL43 : corners = fPAL43
            ' Else also catches None, so None uses the PAL 16:9 corners.
            Case Else : corners = fPAL169
        End Select
        ' NTSC43 and NTSC169 (0 and 1) get 480 lines; the PAL types and None get 576.
        bgSize = If(Screen <= ScreenType.NTSC169, New Size(720, 480), New Size(720, 576))
        ' For PAL43 this gives (68,54)-(651,519), a rectangle 583 wide and 465 high.
        drawnRectF = Rectangle.FromLTRB(corners(0).X, corners(0).Y, corners(1).X, corners(1).Y)
        Dim sPt() As Point = ScaledPt(corners)
        ' For PAL43 at scale 2 the corners become (34,27)-(326,260), because 325.5 and 259.5 round
        ' to even.
        drawnRectS = Rectangle.FromLTRB(sPt(0).X, sPt(0).Y, sPt(1).X, sPt(1).Y)
        ' The previous bitmap, Graphics and encoder parameters are released before DrawBackGround
        ' allocates new ones.
        Dispose()
        DrawBackGround()
        If Editor Then DrawTextOnBackGround()
    End Sub
    Function getTextRectangle(ByVal Name As String) As TextRectangle
        ' A Nothing name returns Nothing instead of attempting a key lookup.
        If IsNothing(Name) Then Return Nothing
        Return CType(TextRectangles.Item(Name), TextRectangle)
    End Function
    ''' <summary>
    ''' Divides both corners by scaleDn; if a DivideByZeroException is caught, the corners are
    ''' returned unscaled.
    ''' </summary>
    Private Function ScaledPt(ByVal PT() As Point) As Point()
        Dim x, y As Integer
        Dim u, w As Integer
        Try

            x = CInt(PT(0).X / scaleDn)
            y = CInt(PT(0).Y / scaleDn)
            u = CInt(PT(1).X / scaleDn)
            w = CInt(PT(1).Y / scaleDn)

            Return New Point() {New Point(x, y), New Point(u, w)}
        Catch ex As DivideByZeroException
            Return PT
        End Try

    End Function
    Public Sub DrawTextOnBackGround(Optional ByVal SelectedRect As TextRectangle = Nothing)
        ' Clearing erases earlier captions and highlights. The safe frame is drawn first so that
        ' the captions overlay it.
        g.Clear(BackGroundColor)
        Dim MyColor As Color = Color.Empty
        Dim Mypen As New Pen(Color.Yellow)
        Mypen.DashStyle = DashStyle.Dash
        g.DrawRectangle(Mypen, drawnRectS)
        Mypen.Dispose()
        ' With a selection, the other captions are drawn normally and the selected one is skipped
        ' in the loop. It is then painted last in its highlight colours, so it stays on top.
        If Not IsNothing(SelectedRect) Then
            For Each r As TextRectangle In tRectCollection
                If Not r.Equals(SelectedRect) Then
                    Using br As New SolidBrush(r.BackColor), pn As New Pen(r.ForeColor)
                        g.FillRectangle(br, r.Rectangle)
                        TextRenderer.DrawText(g, r.Text, r.Font, r.Rectangle, r.ForeColor, r.FormatFlags)
                        g.DrawRectangle(pn, r.Rectangle)
                    End Using
                End If
            Next
            Using br As New SolidBrush(SelectedRect.HighLightBackColor), pn As New Pen(SelectedRect.HighLightBorderColor)
                g.FillRectangle(br, SelectedRect.Rectangle)
                TextRenderer.DrawText(g, SelectedRect.Text, SelectedRect.Font, SelectedRect.Rectangle, SelectedRect.HighLightForeColor, SelectedRect.FormatFlags)
                g.DrawRectangle(pn, SelectedRect.Rectangle)
            End Using
        ElseIf IsNothing(SelectedRect) Then
            For Each r As TextRectangle In tRectCollection
                Using br As New SolidBrush(r.BackColor), pn As New Pen(r.ForeColor)
                    g.FillRectangle(br, r.Rectangle)
                    TextRenderer.DrawText(g, r.Text, r.Font, r.Rectangle, r.ForeColor, r.FormatFlags)
                    g.DrawRectangle(pn, r.Rectangle)
                End Using
            Next
        End If
    End Sub
    Public Sub SetImage(ByVal pb As PictureBox)
        ' Saving to BMP in memory and loading back from the stream gives the PictureBox its own
        ' image, unaffected when bmp is later redrawn or disposed. The stream is left open because
        ' Image.FromStream needs it for the image's lifetime.
        Dim stream As New System.IO.MemoryStream(150000)
        bmp.Save(stream, ImageFormat.Bmp)
        pb.Image = Image.FromStream(stream)
    End Sub
    Public Sub SaveToDisk()
        params = New EncoderParameters(1)
        params.Param(0) = New EncoderParameter(Encoder.Quality, 100L)
        Dim image As ImageCodecInfo
        ' The last JPEG match is kept in the codec field, so it persists across later calls.
        For Each image In ImageCodecInfo.GetImageDecoders
            If image.MimeType = "image/jpeg" Then codec = image
        Next image
        If IsNothing(codec) Then Throw New Exception("Codec not found for image/jpeg")


        bmp.Save(fName, codec, params)

    End Sub
    ''' <summary>
    ''' The fields are not set back to Nothing; Draw calls this just before building fresh objects.
    ''' </summary>
    Public Sub Dispose()
        If Not IsNothing(bmp) Then bmp.Dispose()
        If Not IsNothing(params) Then params.Dispose()
        If Not IsNothing(g) Then g.Dispose()


    End Sub

End Class
