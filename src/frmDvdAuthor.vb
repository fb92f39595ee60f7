' Edits the layout of three text rectangles drawn on a DVD menu background, keeping one settings
' string per tab in RectSettings. Each string holds name:=value± pairs. gInfo reads the selected
' tab's string, GetRectSettings applies it to the BackGroundMaker's rectangles, and SaveIt writes
' changed values back by string replacement whenever a rectangle's TextChanged fires UpdateImage.
' Mouse drags, alignment buttons, colour boxes, the font dialog and the custom-text box all act on
' the rectangle named by selRectName. Switching tabs moves the shared controls into the new page
' and reloads that tab's string, and OK copies the strings into My.Settings.
Imports System.Reflection
Partial Public Class frmDvdAuthor

    ''' <summary>
    ''' Indexed by tab number at Load to give each tab's extra-info text and background colour.
    ''' </summary>
    Private screenSettings As New SavedSettings
    ''' <summary>
    ''' Per-tab state indexed 0 to 3 by the selected tab's Tag: extra-info text, settings string and
    ''' background colour. All three are filled at Load, and frmButtons indexes them up to
    ''' TabPages.Count - 1.
    ''' </summary>
    Dim CustomTextHolder(3) As String
    Dim RectSettings(3) As String
    Dim BackGroundColorHolder(3) As Color
    ''' <summary>
    ''' Names of the three text rectangles. Each is both its key in bgm.tRectCollection and the
    ''' prefix of its keys in a settings string, e.g. txtMovieFntSz.
    ''' </summary>
    Private Const txtMovie As String = "txtMovie"
    Private Const txtPlay As String = "txtPlay"
    Private Const txtExtraInfo As String = "txtExtraInfo"
    Private bgm As BackGroundMaker
    ''' <summary>
    ''' Colours that "&lt;Default&gt;" stands for in the two colour boxes; they are read once, when
    ''' the form is created.
    ''' </summary>
    Private GUI_DVD_bgColor As Color = My.Settings.sDVD_bgColor
    Private GUI_DVD_fgColor As Color = My.Settings.sDVD_txtColor
    Private Mouse_Down As Boolean
    ''' <summary>
    ''' Raised from MouseDown and tab changes and handled within the form, to select a rectangle or
    ''' clear the selection.
    ''' </summary>
    Private Event TextRectSelected(ByVal tRect As TextRectangle)
    Private Event TextRectangleNotClicked()
    Private selRectName As String
    Dim FullSizeBackGround As New Size(720, 576)
    Private bgmFont As Font
    Private GetInfoFromMemory As Boolean

    ''' <summary>
    ''' Name of the selected rectangle, or Nothing when none is selected; handlers check it before
    ''' calling getTextRectangle.
    ''' </summary>
    Private Property SelectedTextRectangle() As String
        Get
            Return selRectName
        End Get
        Set(ByVal value As String)
            selRectName = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here: the arrays are filled and the three rectangles are added to bgm before
    ''' UpdateAll, because GetRectSettings reads the selected tab's string and loops over the
    ''' collection. The rectangles start at the origin with the form's font; their real font,
    ''' position and colour come from that string.
    ''' </summary>
    Public Sub StartDVDAuthor(sender As Object, e As EventArgs) Handles MyBase.Load
        
        Dim ext_Sett As New Theme
        Dim ScreenTypeHolder As Integer
        For ScreenTypeHolder = 0 To CustomTextHolder.GetUpperBound(0)
            CustomTextHolder(ScreenTypeHolder) = screenSettings(ScreenTypeHolder)
            RectSettings(ScreenTypeHolder) = My.Settings.Item("TabSettings" & ScreenTypeHolder).ToString
            BackGroundColorHolder(ScreenTypeHolder) = screenSettings.MyBackGroundColor(CByte(ScreenTypeHolder))
        Next
        BuildThemeList()
      
        bgm = New BackGroundMaker(FullSizeBackGround, screenSettings.MyBackGroundColor(255), ImageScaleHolder.ImageScale)
        MyScreen.Type = CByte(tcBgSetup.SelectedTab.Tag)
        Dim txtMovieRect, txtPlayRect, txtExtraInfoRect As TextRectangle
        txtMovieRect = New TextRectangle(txtMovie, screenSettings.MovieText, Color.Empty, New Point(0, 0), Font, TextFormatFlags.NoClipping)
        txtPlayRect = New TextRectangle(txtPlay, screenSettings.PlayText, Color.Empty, New Point(0, 0), Font, TextFormatFlags.NoClipping)
        txtExtraInfoRect = New TextRectangle(txtExtraInfo, screenSettings(255), Color.Empty, New Point(0, 0), Font, TextFormatFlags.NoClipping)
     
        bgm.tRectCollection.Add(txtMovieRect, txtMovie)
        bgm.tRectCollection.Add(txtPlayRect, txtPlay)
        bgm.tRectCollection.Add(txtExtraInfoRect, txtExtraInfo)
        
        ' Every text change of a rectangle goes through UpdateImage, which redraws the preview and
        ' writes the rectangle's state back into the tab's settings string.
        For Each t As TextRectangle In bgm.tRectCollection
            AddHandler t.TextChanged, AddressOf UpdateImage
            t.SetHighLightedColors(SystemColors.Highlight, SystemColors.HighlightText, Color.Red)
        Next

        UpdateAll()
        SetTextAndCancel()

    End Sub
    ''' <summary>
    ''' Redraws with the selected rectangle highlighted (Nothing when none is selected) and
    ''' refreshes the preview. It then records the current values, using the tab Tag converted to a
    ''' ScreenType to choose which RectSettings entry SaveIt rewrites.
    ''' </summary>
    Private Sub UpdateImage()
        bgm.DrawTextOnBackGround(bgm.getTextRectangle(selRectName))
        bgm.SetImage(pbImagePreview)

        SaveRectSettings(tcBgSetup.SelectedTab.Tag)
    End Sub
    ''' <summary>
    ''' Full reload for the selected tab: applies its string to the rectangles, redraws the whole
    ''' background, then syncs the background colour box with the resulting colour.
    ''' </summary>
    Private Sub UpdateAll()
        GetRectSettings()
        bgm.Draw(tcBgSetup.SelectedTab.Tag, True)
        bgm.SetImage(pbImagePreview)
        SetBackColorList()
    End Sub
    ''' <summary>
    ''' Without OkToSaveToDisk it only updates memory: the tab's string is rewritten by SaveIt, and
    ''' ScreenType.None or any other value does nothing. With it, the four strings are copied into
    ''' My.Settings; when Apply to All is checked, the selected tab's string is copied into all four
    ''' instead.
    ''' </summary>
    Private Sub SaveRectSettings(Optional ByVal TabPageID As BackGroundMaker.ScreenType = BackGroundMaker.ScreenType.None, Optional ByVal OkToSaveToDisk As Boolean = False)
        If OkToSaveToDisk And Not chkApplyAll.Checked Then
            My.Settings.TabSettings0 = RectSettings(0)
            My.Settings.Tabsettings1 = RectSettings(1)
            My.Settings.TabSettings2 = RectSettings(2)
            My.Settings.TabSettings3 = RectSettings(3)
        ElseIf OkToSaveToDisk And chkApplyAll.Checked Then
            Dim CurScreenHolder As Byte = tcBgSetup.SelectedTab.Tag
            My.Settings.TabSettings0 = RectSettings(CurScreenHolder)
            My.Settings.Tabsettings1 = RectSettings(CurScreenHolder)
            My.Settings.TabSettings2 = RectSettings(CurScreenHolder)
            My.Settings.TabSettings3 = RectSettings(CurScreenHolder)
        Else
            Select Case TabPageID
                Case BackGroundMaker.ScreenType.NTSC43
                    RectSettings(0) = SaveIt(RectSettings(0), 0)
                Case BackGroundMaker.ScreenType.NTSC169
                    RectSettings(1) = SaveIt(RectSettings(1), 1)
                Case BackGroundMaker.ScreenType.PAL43
                    RectSettings(2) = SaveIt(RectSettings(2), 2)
                Case BackGroundMaker.ScreenType.PAL169
                    RectSettings(3) = SaveIt(RectSettings(3), 3)
                Case Else

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Rewrites each value by replacing the whole "key:=old" text with "key:=new", where old is
    ''' read by gInfo from the selected tab's string. If that exact text is absent, the entry stays
    ''' unchanged. Locations are rewritten only when the rectangle's location string has been set
    ''' since the last load.
    ''' </summary>
    Private Function SaveIt(ByVal Settings As String, ByVal CurScreen As Byte) As String
        For Each t As TextRectangle In bgm.tRectCollection

            If Not IsNothing(t.xLocationString) Then Settings = Settings.Replace(t.Name & "LocX:=" & gInfo(t.Name & "LocX"), t.Name & "LocX:=" & t.xLocationString)
            If Not IsNothing(t.yLocationString) Then Settings = Settings.Replace(t.Name & "LocY:=" & gInfo(t.Name & "LocY"), t.Name & "LocY:=" & t.yLocationString)
            ' Font style is stored as its numeric flag value, e.g. Bold Or Italic gives 3.
            Settings = Settings.Replace(t.Name & "FntStyle:=" & gInfo(t.Name & "FntStyle"), t.Name & "FntStyle:=" & CType(t.Font.Style, Byte))
            Settings = Settings.Replace(t.Name & "Fnt:=" & gInfo(t.Name & "Fnt"), t.Name & "Fnt:=" & t.Font.Name)
            Settings = Settings.Replace(t.Name & "FntSz:=" & gInfo(t.Name & "FntSz"), t.Name & "FntSz:=" & t.Font.Size)
            ' Colour is stored as a signed ARGB integer.
            Settings = Settings.Replace(t.Name & "Color:=" & gInfo(t.Name & "Color"), t.Name & "Color:=" & t.ForeColor.ToArgb)
        Next
        ' The ± terminator is part of both the search text and the replacement, so only the
        ' complete old value is matched.
        Settings = Settings.Replace("BackGroundColor:=" & gInfo("BackGroundColor") & "±", "BackGroundColor:=" & BackGroundColorHolder(CurScreen).ToArgb & "±")
        Settings = Settings.Replace("ExtraInfoText:=" & gInfo("ExtraInfoText") & "±", "ExtraInfoText:=" & CustomTextHolder(CurScreen) & "±")
        Return Settings
    End Function
    
    ''' <summary>
    ''' Applies the selected tab's string to bgm. Background colour and extra-info text are set
    ''' first; then each rectangle gets its font, location and colour through the NoReDraw setters.
    ''' </summary>
    Private Sub GetRectSettings()
        Dim CurScreen As Byte = tcBgSetup.SelectedTab.Tag
        bgm.Draw(CurScreen, True)
        bgm.BackGroundColor = BackGroundColorHolder(CurScreen)
        Dim FntStyleHolder As FontStyle = Nothing
        bgm.getTextRectangle(txtExtraInfo).TextNoRedraw() = CustomTextHolder(CurScreen)

        For Each t As TextRectangle In bgm.tRectCollection
            ' The stored number is turned back into FontStyle, e.g. 3 gives Bold Or Italic. Size
            ' is read as a Single, e.g. 12 from "txtMovieFntSz:=12±".
            FntStyleHolder = CInt(gInfo(t.Name & "FntStyle"))
            t.SetFontNoReDraw() = New Font(gInfo(t.Name & "Fnt").ToString, CSng(gInfo(t.Name & "FntSz")), FntStyleHolder)
            ' X and Y each resolve either to a stored pixel value or to an alignment keyword
            ' computed from the rectangle's current size.
            t.SetLocationNoReDraw() = New Point(strToPoint(t.Name & "LocX", t.Rectangle), strToPoint(t.Name & "LocY", t.Rectangle))
            t.SetTextColorNoRedraw() = Color.FromArgb(CInt(gInfo(t.Name & "Color")))
            ' Clearing the location strings keeps SaveIt from rewriting the loaded positions until
            ' the user drags or aligns this rectangle.
            t.xLocationString = Nothing
            t.yLocationString = Nothing
        Next
        
    End Sub
    ''' <summary>
    ''' Gives the pixel coordinate for a location key. Numeric text is returned as is, e.g. "40"
    ''' gives 40. Center, Left, Right, Top, Middle and Bottom are computed from the rectangle and
    ''' the TV-safe rectangle, and any other text falls through and returns 0.
    ''' </summary>
    Private Function strToPoint(ByVal str As String, ByVal Rect As Rectangle) As Integer
        Dim tRect() As Rectangle = {Rect, bgm.tvSafeRectS}
        Dim res As String = gInfo(str)
        If IsNumeric(res) Then
            Return CInt(res)
        Else
            Select Case res
                Case "Center" : Return GetCenter(tRect)
                Case "Left" : Return GetLeft(tRect)
                Case "Right" : Return GetRight(tRect)
                Case "Top" : Return GetTop(tRect)
                Case "Middle" : Return GetMiddle(tRect)
                Case "Bottom" : Return GetBottom(tRect)
                Case Else
            End Select
        End If
    End Function
    ''' <summary>
    ''' Reads key str from the selected tab's string, delimited by ":=" and "±". Every setting read
    ''' in the form goes through here, so all of them follow the selected tab.
    ''' </summary>
    Private Function gInfo(ByVal str As String) As String
        Return Mods.getInfo(tpSettings, str & ":=", "±")
    End Function
    Private Function StrToColor(ByVal str As String) As Color
        Return Color.FromArgb(CInt(gInfo(str)))
    End Function
   
    ''' <summary>
    ''' Tags other than 0 to 3 give Nothing.
    ''' </summary>
    Private Function tpSettings() As String
        Select Case CByte(tcBgSetup.SelectedTab.Tag)
            Case 0 : Return RectSettings(0)
            Case 1 : Return RectSettings(1)
            Case 2 : Return RectSettings(2)
            Case 3 : Return RectSettings(3)
            Case Else : Return Nothing
        End Select
    End Function

    Private Sub DrawHighLightText(ByVal HighLightedTextRect As TextRectangle)
        bgm.DrawTextOnBackGround(HighLightedTextRect)
        bgm.SetImage(pbImagePreview)
    End Sub
    ''' <summary>
    ''' Shared handler for both colour boxes. The text colour applies only to the selected
    ''' rectangle. The background colour is also stored for the current tab, and UpdateImage is
    ''' called directly to redraw it and write it into the tab's string.
    ''' </summary>
    Private Sub fgColor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles fgColor.SelectionChangeCommitted, bgColor.SelectionChangeCommitted
        If IsNothing(sender) Then Exit Sub
        If sender.Equals(fgColor) Then
            If IsNothing(SelectedTextRectangle) Then Exit Sub
            Dim t As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)                           'Set selected textrectangle Color
            If fgColor.Text = "<Default>" Then
                t.ForeColor = GUI_DVD_fgColor
            Else : t.ForeColor = Color.FromName(fgColor.Text)
            End If
        ElseIf sender.Equals(bgColor) Then
            If bgColor.Text = "<Default>" Then
                bgm.BackGroundColor() = GUI_DVD_bgColor
            Else : bgm.BackGroundColor() = Color.FromName(bgColor.Text)
            End If
            BackGroundColorHolder(CByte(tcBgSetup.SelectedTab.Tag)) = bgm.BackGroundColor
            UpdateImage()
        End If
    End Sub
    ''' <summary>
    ''' Releases the background maker when the form closes.
    ''' </summary>
    Private Sub GUI_DVDAuthor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        bgm.Dispose()
        bgm = Nothing
    End Sub

    Private Sub pbImagePreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseMove
        ' Drags the selected text; the dropped pixel position is stored unless MouseUp matches it
        ' to an alignment.
        If IsNothing(SelectedTextRectangle) OrElse e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' MouseDown sets this rectangle's MouseDown flag and OffsetLocation, and the new location
        ' undoes that offset. For a rectangle at (100,50) clicked at (110,60), the offset is
        ' (10,-10), so moving to (130,80) puts it at (120,70), keeping the grab point under the
        ' cursor.
        With bgm.getTextRectangle(SelectedTextRectangle)
            If Not .MouseDown Then Exit Sub
            .SetLocationNoReDraw() = New Point(e.X - .OffsetLocation.X, e.Y + .OffsetLocation.Y)
            ' Clamps to the preview image before the position is recorded, so the stored values
            ' are the clamped ones.
            FixedImageBounds()
            .xLocationString = .Location.X
            .yLocationString = .Location.Y
            ' Reassigning Location through the property, unlike the NoReDraw setter above, applies
            ' the final position.
            .Location = .Location
        End With
    End Sub

    ''' <summary>
    ''' Only the left button selects, and the first rectangle in collection order that contains the
    ''' point wins and gets its grab offset. A right click, or a left click on empty space, raises
    ''' TextRectangleNotClicked and clears the selection.
    ''' </summary>
    Private Sub pbImagePreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseDown
        Dim TextIsSelected As Boolean = False
        Dim leftbutton As Boolean = (e.Button = Windows.Forms.MouseButtons.Left)
        Dim rightButton As Boolean = (e.Button = Windows.Forms.MouseButtons.Right)
        If leftbutton Then
            For Each tRect As TextRectangle In bgm.tRectCollection                                                                           'For Each tRectangle in Collection
                If tRect.Rectangle.Contains(e.Location) Then                                                                            'Does the TextRectangle Contain the X,Y position where the MouseButton was pushed down
                    ' X is the non-negative distance from the left edge and Y the negated distance
                    ' from the top, which MouseMove subtracts and adds respectively.
                    Dim MovingPoint As New Point(Math.Abs(tRect.Rectangle.Location.X - e.X), tRect.Rectangle.Location.Y - e.Y) 'Get New Relative Point if Selected Text rectangle is moved 
                    RaiseEvent TextRectSelected(tRect)
                    tRect.OffsetLocation() = MovingPoint                                                                                'Pass the new relative location to the mouse_down event for the TextRectangle
                    TextIsSelected = True
                    Exit For
                End If
            Next
        ElseIf rightButton Then

        End If
        If TextIsSelected Then Exit Sub
        RaiseEvent TextRectangleNotClicked()
    End Sub

    ''' <summary>
    ''' Ends a drag, then lets checkPosition tick the alignment buttons that match the dropped
    ''' position.
    ''' </summary>
    Private Sub pbImagePreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseUp
        lblInfo.Text = ""
        If IsNothing(SelectedTextRectangle) Then Exit Sub
        Dim tRect As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
        tRect.MouseDown() = False
        checkPosition(bgm.getTextRectangle(SelectedTextRectangle))
    End Sub
    ''' <summary>
    ''' No TextRectangle Selected 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub tRectangleNot_Selected() Handles Me.TextRectangleNotClicked
        ' Writes the field directly and redraws with no highlighted rectangle. Every per-rectangle
        ' control is disabled, so none can act without a selection.
        selRectName = Nothing
        DrawHighLightText(Nothing)
        txtCustomInfo.Enabled = False
        fgColor.SelectedIndex = -1
        fgColor.Enabled = False
        rbLeft.Enabled = False
        rbCenter.Enabled = False
        rbRight.Enabled = False
        rbTop.Enabled = False
        rbMiddle.Enabled = False
        rbBottom.Enabled = False
    End Sub
    ''' <summary>
    ''' Marks the rectangle as pressed, which MouseMove requires, highlights it, and shows its
    ''' position and font scaled to full size in lblInfo.
    ''' </summary>
    Private Sub TextRectangle_Selected(ByVal ItemSelected As TextRectangle) Handles Me.TextRectSelected
        ItemSelected.MouseDown() = True
        SelectedTextRectangle = ItemSelected.Name
        DrawHighLightText(ItemSelected)
        lblInfo.Text = UpScalePoint(ItemSelected.Location()).ToString() & " " & FontToString(GetFullSizeFont(ItemSelected.Font))
        SetForeColorList(ItemSelected)
        ExtraInfoSelector(ItemSelected)
        fgColor.Enabled = True
        rbLeft.Enabled = True
        rbCenter.Enabled = True
        rbRight.Enabled = True
        rbTop.Enabled = True
        rbMiddle.Enabled = True
        rbBottom.Enabled = True
    End Sub
    Private Sub ExtraInfoSelector(ByVal ItemSelected As TextRectangle)                    'Don't let user type custom info before selecting text rectangle
        ' SetTextAndCancel reloads the box from the rectangle's text while the change handler
        ' ignores it.
        If ItemSelected.Equals(bgm.getTextRectangle(txtExtraInfo)) Then
            txtCustomInfo.Enabled = True
            SetTextAndCancel()
            txtCustomInfo.Focus()
            txtCustomInfo.SelectAll()
        Else
            txtCustomInfo.Enabled = False
            txtCustomInfo.Select(0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Each item is tested first for an exact ARGB match and then against the default text colour,
    ''' so the earliest item where either holds wins. Because "&lt;Default&gt;" is the first item, a
    ''' colour equal to the default shows as "&lt;Default&gt;" unless that item matches by name.
    ''' With no match, an empty string is assigned.
    ''' </summary>
    Private Sub SetForeColorList(ByVal tRect As TextRectangle)
        Dim tmpFGcolor As String = ""
        For Each i As String In fgColor.Items
            If tRect.ForeColor.ToArgb = Color.FromName(i).ToArgb Then
                Console.WriteLine(i)
                tmpFGcolor = i
                Exit For
            ElseIf tRect.ForeColor.ToArgb = My.Settings.sDVD_txtColor.ToArgb Then
                tmpFGcolor = "<Default>"
                Exit For
            End If
        Next
        fgColor.SelectedItem = tmpFGcolor
    End Sub
    ''' <summary>
    ''' Same matching as SetForeColorList, against the background colour and the default background
    ''' setting.
    ''' </summary>
    Private Sub SetBackColorList()
        Dim tmpBGColor As String = ""
        For Each i As String In bgColor.Items
            If bgm.BackGroundColor.ToArgb = Color.FromName(i).ToArgb Then
                Console.WriteLine(i)
                tmpBGColor = i
                Exit For
            ElseIf bgm.BackGroundColor.ToArgb = My.Settings.sDVD_bgColor.ToArgb Then
                tmpBGColor = "<Default>"
                Exit For
            End If
        Next
        bgColor.SelectedItem = tmpBGColor
    End Sub
    ''' <summary>
    ''' Top and left are clamped to curBounds. Bottom and right are clamped to curBounds with a
    ''' 1-pixel margin. For example, a bottom of 144 and a height of 20 give y = 123.
    ''' </summary>
    Private Sub FixedImageBounds(Optional ByVal UseTvSafeRect As Boolean = False)
        ' Drags clamp to the preview image; the font dialog passes True to clamp to the TV-safe
        ' rectangle instead.
        Dim curBounds As Rectangle
        If UseTvSafeRect Then curBounds = bgm.tvSafeRectS Else curBounds = Rectangle.Round(pbImagePreview.Image.GetBounds(GraphicsUnit.Pixel))
        With bgm.getTextRectangle(SelectedTextRectangle)
            ' Each side test rereads Rectangle, so it sees any move made by the test before it.
            ' For a rectangle larger than the bounds, the bottom and right moves are applied last
            ' and win.
            If curBounds.Contains(.Rectangle()) = False Then
                If .Rectangle().Top < curBounds.Top Then
                    .Location() = New Point(.Location().X, curBounds.Top)
                End If
                If .Rectangle().Bottom > curBounds.Bottom Then
                    .Location() = New Point(.Location().X, curBounds.Bottom - (.Rectangle.Height + 1))
                End If
                If .Rectangle().Left < curBounds.Left Then
                    .Location() = New Point(curBounds.Left, .Location().Y)
                End If
                If .Rectangle().Right > curBounds.Right Then
                    .Location() = New Point(curBounds.Right - (.Rectangle.Width + 1), .Location().Y)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Ticking a button stores the keyword in the rectangle's location string, so SaveIt saves the
    ''' alignment name rather than pixels and strToPoint recomputes it on load. It then moves the
    ''' rectangle along that axis. Unchecking, as happens to the other buttons in the group, changes
    ''' nothing.
    ''' </summary>
    Private Sub rbAlign_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbLeft.CheckedChanged, rbCenter.CheckedChanged, rbRight.CheckedChanged, rbTop.CheckedChanged, rbMiddle.CheckedChanged, rbBottom.CheckedChanged
        If IsNothing(SelectedTextRectangle) Then Exit Sub
        Dim RButton As RadioButton = DirectCast(sender, RadioButton)
        Dim tRect As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
        ' Same two-rectangle array that strToPoint builds, so an aligned position matches what a
        ' reload computes.
        Dim tvAllRect() As Rectangle = {tRect.Rectangle, bgm.tvSafeRectS}
        If RButton.Checked Then
            Select Case RButton.Name
                Case rbLeft.Name
                    tRect.xLocationString = "Left"
                    tRect.Location() = New Point(GetLeft(tvAllRect), tRect.Location().Y)
                Case rbCenter.Name
                    tRect.xLocationString = "Center"
                    tRect.Location() = New Point(GetCenter(tvAllRect), tRect.Rectangle.Y)
                Case rbRight.Name
                    tRect.xLocationString = "Right"
                    tRect.Location() = New Point(GetRight(tvAllRect), tRect.Location().Y)
                Case rbTop.Name
                    tRect.yLocationString = "Top"
                    tRect.Location() = New Point(tRect.Location().X, GetTop(tvAllRect))
                Case rbMiddle.Name
                    tRect.yLocationString = "Middle"
                    tRect.Location() = New Point(tRect.Rectangle().X, GetMiddle(tvAllRect))
                Case rbBottom.Name
                    tRect.yLocationString = "Bottom"
                    tRect.Location() = New Point(tRect.Location().X, GetBottom(tvAllRect))
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Positions are compared exactly, in pixels. If there is no exact match, every button in that
    ''' group is cleared. Clearing a button re-enters rbAlign_CheckedChanged, but that handler
    ''' does nothing for an unchecked button.
    ''' </summary>
    Private Sub checkPosition(ByVal item As TextRectangle)
        ' Horizontal and vertical are checked separately. Ticking a button that was not ticked
        ' runs rbAlign_CheckedChanged, which stores the keyword, so a drag that ends exactly on an
        ' aligned position is saved as that alignment.
        Dim tvAllRect() As Rectangle = {item.Rectangle, bgm.tvSafeRectS}
        If item.Location.X = GetLeft(tvAllRect) Then
            rbLeft.Checked = True
        ElseIf item.Location.X = GetCenter(tvAllRect) Then
            rbCenter.Checked = True
        ElseIf item.Location.X = GetRight(tvAllRect) Then
            rbRight.Checked = True
        Else
            For Each c As Object In grpHorizontal.Controls
                If TypeOf c Is RadioButton Then
                    DirectCast(c, RadioButton).Checked = False
                End If
            Next
        End If

        If item.Location.Y = GetTop(tvAllRect) Then
            rbTop.Checked = True
        ElseIf item.Location.Y = GetMiddle(tvAllRect) Then
            rbMiddle.Checked = True
        ElseIf item.Location.Y = GetBottom(tvAllRect) Then
            rbBottom.Checked = True
        Else
            For Each c As Object In grpVertical.Controls
                If TypeOf c Is RadioButton Then
                    DirectCast(c, RadioButton).Checked = False
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Deselecting stores the leaving page's control collection in the TabControl's Tag, and the
    ''' following Selecting moves those controls into the entering page, so one set of controls
    ''' serves all tabs. The selection is then cleared and the new tab's settings loaded.
    ''' </summary>
    Private Sub tcBgSetup_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tcBgSetup.Selecting, tcBgSetup.Deselecting
        If e.Action = TabControlAction.Deselecting Then
            tcBgSetup.Tag = e.TabPage.Controls
        ElseIf e.Action = TabControlAction.Selecting Then
            For Each c As Control In CType(tcBgSetup.Tag, Control.ControlCollection)
                e.TabPage.Controls.Add(c)
            Next
            RaiseEvent TextRectangleNotClicked()
            UpdateAll()
            SetTextAndCancel()
        End If
    End Sub
    Private Sub SetTextAndCancel() 'Set Custom Info to it's correct tabpage setting and Cancel Changes until unless correctly set by user
        ' The Tag tells txtCustomInfo_TextChanged to ignore this assignment. Its Is test compares
        ' references and matches because both places use the same literal, which .NET interns.
        txtCustomInfo.Tag = "CancelChange"
        txtCustomInfo.Text = bgm.getTextRectangle(txtExtraInfo).Text
        txtCustomInfo.Tag = Nothing
    End Sub
    ''' <summary>
    ''' Draws the Colors in ComboBox 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles fgColor.DrawItem, bgColor.DrawItem
        ' Index -1 is drawn for an empty selection and is skipped.
        If e.Index < 0 Then Exit Sub
        Dim cBoxSender As ComboBox = DirectCast(sender, ComboBox)
        Dim cName As String = cBoxSender.Items(e.Index)
        Dim tBrush As Brush = Nothing
        ' "<Default>" is drawn with the colour it stands for in that particular box.
        If cName = "<Default>" Then
            If sender.Equals(fgColor) Then
                tBrush = New SolidBrush(GUI_DVD_fgColor)
            ElseIf sender.Equals(bgColor) Then
                tBrush = New SolidBrush(GUI_DVD_bgColor)
            Else
                Exit Sub
            End If
        Else
            tBrush = New SolidBrush(Color.FromName(cBoxSender.Items(e.Index).ToString))
        End If
        e.DrawBackground()
        ' The swatch is a seventh of the item width, e.g. 20 pixels for a 140-pixel box. The name
        ' is drawn just right of it, in white when the item is selected.
        Dim Br As Rectangle = New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width / 7, e.Bounds.Height - 4)
        e.Graphics.FillRectangle(tBrush, Br)
        e.Graphics.DrawRectangle(Pens.Black, Br)
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            e.Graphics.DrawString(cName, cBoxSender.Font, Brushes.White, Br.Right + 2, e.Bounds.Top)
        Else
            e.Graphics.DrawString(cName, cBoxSender.Font, Brushes.Black, Br.Right + 2, e.Bounds.Top)
        End If
        tBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Fills both boxes with "&lt;Default&gt;" first and then every public static property declared
    ''' on Color, skipping any name that resolves to Color.Transparent. SetForeColorList and
    ''' cBox_DrawItem rely on these names resolving through Color.FromName.
    ''' </summary>
    Private Sub BuildThemeList()
        fgColor.Font = New Font("Arial", 8, FontStyle.Regular)
        bgColor.Font = fgColor.Font
        bgColor.Items.Add("<Default>")
        fgColor.Items.Add("<Default>")
        Dim Clrs As Type = Color.AliceBlue.GetType()
        If Not IsNothing(Clrs) Then
            Dim cProperty As PropertyInfo() = Clrs.GetProperties(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
            For i As Integer = 0 To cProperty.Length - 1
                If Color.FromName(cProperty(i).Name) = Color.Transparent Then
                Else
                    fgColor.Items.Add(cProperty(i).Name)
                    bgColor.Items.Add(cProperty(i).Name)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens a font dialog for the selected rectangle on a double-click with any button but the
    ''' right. An ArgumentException is caught and ignored.
    ''' </summary>
    Private Sub tRect_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseDoubleClick
        If SelectedTextRectangle = Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        Try
            If IsNothing(SelectedTextRectangle) Then
                MessageBox.Show("Please Select a Label", "Change Font", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Throw New ArgumentException("No Rectangle Found")
            End If
            With bgm.getTextRectangle(SelectedTextRectangle)
                ' The dialog gets the size multiplied by bgm.ImageScale, e.g. 10 at scale 2
                ' becomes 20. The returned font is assigned as is, then the rectangle is clamped
                ' to the TV-safe rectangle.
                Dim curFont As Font = New Font(.Font.FontFamily, .Font.Size * bgm.ImageScale, .Font.Style)
                Dim newFont As Font = Mods.GetScaledFontDlg(curFont)    ' Get System Font
                .Font = newFont    ' Set Text Rectangle new font
                FixedImageBounds(True)
            End With
            Exit Sub
        Catch ex As ArgumentException
        End Try
    End Sub

    Private Sub txtCustomInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomInfo.TextChanged
        If txtCustomInfo.Tag Is "CancelChange" Then Exit Sub
        ' The tab Tag picks which CustomTextHolder entry is updated; SaveIt later copies it into
        ' that tab's string.
        Dim ScreenTag As Byte = tcBgSetup.SelectedTab.Tag
        Dim CustomText As TextBox = DirectCast(sender, TextBox)
        Dim SelectText As TextRectangle = bgm.getTextRectangle(txtExtraInfo)
        ' The text is kept per tab, trimmed as getInfo reads it back for SaveIt to match. The
        ' rectangle text is updated so the preview follows.
        CustomTextHolder(ScreenTag) = CustomText.Text.Trim
        SelectText.Text = CustomText.Text
    End Sub

    ''' <summary>
    ''' OK copies the settings into My.Settings through SaveRectSettings before closing. Cancel
    ''' closes without copying, so the in-memory edits are dropped with the form.
    ''' </summary>
    Private Sub frmButtons(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDefaults.Click, btnCancel.Click, btnOK.Click
        Dim btn As Button = DirectCast(sender, Button)
        If btn.Equals(btnOK) Then
            SaveRectSettings(, True)
            Me.Close()
        ElseIf btn.Equals(btnCancel) Then
            Me.Close()
        ElseIf btn.Equals(btnDefaults) Then
            Dim ScreenHolder As New Byte
            ' With Apply to All, every tab is reset. Otherwise, only the selected tab is.
            If chkApplyAll.Checked = True Then ScreenHolder = tcBgSetup.TabPages.Count - 1 Else : ScreenHolder = tcBgSetup.SelectedTab.Tag
            ' For example, with Apply to All and four tabs the loop runs 0 to 3; otherwise, on tab
            ' 2, it runs 2 to 2. An empty default extra-info text is replaced by the product name,
            ' and UpdateAll then redraws the selected tab.
            For i As Integer = If(chkApplyAll.Checked, 0, ScreenHolder) To ScreenHolder
                RectSettings(i) = My.Settings.Properties("TabSettings" & i).DefaultValue.ToString
                CustomTextHolder(i) = Mods.getInfo(RectSettings(i), "ExtraInfoText:=", "±")
                If CustomTextHolder(i) = "" Then CustomTextHolder(i) = My.Application.Info.ProductName
                ' The background colour is parsed from the default string as an ARGB integer.
                BackGroundColorHolder(i) = Color.FromArgb(Mods.getInfo(RectSettings(i), "BackGroundColor:=", "±"))
            Next
            UpdateAll()
        End If
    End Sub
    ''' <summary>
    ''' Shows, in a message box, the selected tab's saved extra text, its in-memory text and the raw
    ''' TabSettings0 string.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(screenSettings(tcBgSetup.SelectedTab.Tag) & " Memory " & CustomTextHolder(tcBgSetup.SelectedTab.Tag) & " - " & My.Settings.TabSettings0)
    End Sub
End Class
