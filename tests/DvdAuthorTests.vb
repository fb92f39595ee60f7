Imports System.Reflection

Public Class DvdAuthorTests
    Private Shared Sub Mouse(ByVal pb As Control, ByVal what As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("OnMouse" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pb, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub DesignerAlignsAndDragsCaptionsAndOkStoresTheLayout()
        OnUi(Sub()
                 Dim settings = KissDejaVu.My.MySettings.Default
                 Dim saved = settings.TabSettings0, savedPal = settings.TabSettings3
                 Dim frm As New KissDejaVu.frmDvdAuthor()
                 Try
                     frm.Show()
                     Dim pb = frm.pbImagePreview
                     Mouse(pb, "Down", 90, 20)
                     Mouse(pb, "Up", 90, 20)
                     frm.rbLeft.Checked = True
                     ' The NTSC 4:3 safe frame starts at x 17 in the quarter-size preview; the
                     ' selected caption's red border now sits just inside it.
                     Dim img = CType(pb.Image, Bitmap)
                     Assert.Equal(Color.Red.ToArgb, img.GetPixel(18, 20).ToArgb)
                     Mouse(pb, "Down", 90, 59)
                     Mouse(pb, "Move", 100, 64)
                     Mouse(pb, "Up", 100, 64)
                     ' Load Default on PAL 16:9, without Apply to All, leaves NTSC 4:3 as set.
                     frm.tcBgSetup.SelectedIndex = 3
                     frm.btnDefaults.PerformClick()
                     frm.btnOK.PerformClick()
                     Assert.Contains("txtMovieLocX:=Left±txtMovieLocY:=Top±", settings.TabSettings0)
                     Assert.Matches("txtPlayLocX:=\d+±txtPlayLocY:=\d+±", settings.TabSettings0)
                 Finally
                     frm.Dispose()
                     settings.TabSettings0 = saved
                     settings.TabSettings3 = savedPal
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' A Demux-only row of a DVD preset, then a Demultiplex row that writes no project; the tab's
    ''' layout is the shipped one with a red background and Play at x 20.
    ''' </summary>
    <Theory>
    <InlineData("NTSC Full", "4:3", 480, "30000/1001", "29.97", 0)>
    <InlineData("PAL Wide", "16:9", 576, "25", "25", 3)>
    Public Sub DemuxOfADvdJobWritesGfdAndBackgroundFromTheLayout(ByVal preset As String, ByVal aspect As String, ByVal height As Integer, ByVal rate As String, ByVal fps As String, ByVal tab As Integer)
        OnUi(Sub()
                 Dim settings = KissDejaVu.My.MySettings.Default
                 Dim saved = settings.Item("TabSettings" & tab)
                 Dim clips = Path.Combine(Folder, "dvd" & height), clip = Path.Combine(clips, "Trip" & height & ".mpg")
                 Directory.CreateDirectory(clips)
                 InstallStubs("ffmpeg.exe")
                 Process.Start("ffmpeg", String.Format("-v error -y -f lavfi -i testsrc=d=3:s=720x{0}:r={1} -f lavfi -i sine=d=3:r=48000 -c:v mpeg2video -c:a ac3 -f dvd {2}", height, rate, clip)).WaitForExit()
                 settings.Item("TabSettings" & tab) = settings.Properties("TabSettings" & tab).DefaultValue.ToString.Replace("BackGroundColor:=-16777088", "BackGroundColor:=-65536").Replace("txtPlayLocX:=Center", "txtPlayLocX:=20")
                 Dim frm = MainWindow()
                 Dim presetBefore = frm.cmbPresets.SelectedItem, allDone As Form = Nothing
                 Try
                     frm.chkOverWriteOn.Checked = True
                     ' The console window stays hidden, so it takes the focus from no later test.
                     frm.chkShowExtPro.Checked = False
                     frm.cmbOutputPath.Text = Folder
                     frm.cmbSrcPath.Text = clips
                     frm.btnRefresh.PerformClick()
                     For Each addedAs In {preset, "Demultiplex"}
                         frm.cmbPresets.SelectedItem = addedAs
                         frm.chkReCode.Checked = False
                         frm.cmdSelAll.PerformClick()
                         frm.cmdAdd.PerformClick()
                     Next
                     WhenShown(Function(f) TypeOf f Is KissDejaVu.frmAllDone, Sub(f)
                                                                                    allDone = f
                                                                                    f.Close()
                                                                                End Sub)
                     frm.cmdGo.PerformClick()
                     Do
                         Application.DoEvents()
                     Loop Until frm.cmdGo.Enabled
                 Finally
                     ' Disposed here, as Mono's finalizer of a closed dialog lays out its owner again.
                     If allDone IsNot Nothing Then allDone.Dispose()
                     frm.grpOutput.Controls.OfType(Of DataGridView)().Single().Rows.Clear()
                     frm.cmbPresets.SelectedItem = presetBefore
                     ' A finished run leaves the stop flag set, which the steps run alone by other tests read.
                     GetType(KissDejaVu.MainFrm).GetField("processStoppedByUser", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, False)
                     settings.Item("TabSettings" & tab) = saved
                 End Try
                 Dim gfd = Directory.GetFiles(Folder, "Trip" & height & ".gfd", SearchOption.AllDirectories).Single()
                 Dim dir = Path.GetDirectoryName(gfd), text = File.ReadAllText(gfd)
                 For Each expected In {"NORM=""" & tab \ 2 & """", "MRATIO=""" & tab Mod 2 & """", "Aspect=" & aspect & """", "ResH=720""", "ResV=" & height & """",
                                       "FPS=" & fps & """", "Duration=00:00:03""", "Audio1=" & Path.Combine(dir, "Trip" & height & ".ac3") & """",
                                       "Text=Trip" & height & """", "Color=255,255,0""", "Left=80""", "FontSize=48"""}
                     Assert.Contains(expected, text)
                 Next
                 Assert.True(File.Exists(Path.Combine(dir, "Trip" & height & ".m2v")))
                 Using jpg As New Bitmap(Path.Combine(dir, "default.jpg"))
                     Assert.Equal(New Size(720, height), jpg.Size)
                     Assert.InRange(jpg.GetPixel(360, 200).R, 240, 255)
                     Assert.InRange(jpg.GetPixel(360, 200).B, 0, 15)
                 End Using
             End Sub)
    End Sub

    ''' <summary>
    ''' A title a little wider than the NTSC 16:9 safe area, whose rest fits the second line, is
    ''' written whole, as the demux step of a DVD job hands it on.
    ''' </summary>
    <Fact>
    Public Sub ATitleWrappedOntoTwoLinesKeepsItsEnd()
        OnUi(Sub()
                 Dim dir = Directory.CreateDirectory(Path.Combine(Folder, "wrap")).FullName, video = Path.Combine(dir, "Trip.m2v")
                 InstallStubs("ffmpeg.exe")
                 Process.Start("ffmpeg", "-v error -y -f lavfi -i testsrc=d=1:s=720x480 -c:v mpeg2video " & video).WaitForExit()
                 Dim gfd As New KissDejaVu.DvdAuthorFw("A Summer Holiday", "720 x 480", "16:9", "NTSC")
                 gfd.PassFileNames(video, Path.Combine(dir, "Trip.ac3"))
                 gfd.WriteDvdAuthorGFD()
                 Assert.Contains("Text=A Summer " & vbCrLf & "Holiday""", File.ReadAllText(Path.Combine(dir, "Trip.gfd")))
             End Sub)
    End Sub
End Class
