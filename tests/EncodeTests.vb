''' <summary>
''' Encodes two short clips made with ffmpeg's test sources through the job grid and the Go button,
''' with Engines/ffmpeg.exe the stand-in from stubs/.
''' </summary>
Public Class EncodeTests
    ''' <summary>
    ''' Filled once, before the first test of the class runs. Index 0 is the AVI clip and index 1
    ''' the MPEG-2 clip.
    ''' </summary>
    Private Shared ReadOnly Clips As String() = MakeClips()

    Private Shared Function Run(ByVal exe As String, ByVal args As String) As String
        ' Standard output can only be redirected with UseShellExecute off. Reading it to the end
        ' before WaitForExit keeps a full pipe from stalling the child.
        Dim p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim out As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        Return out.Trim
    End Function

    Private Shared Function MakeClips() As String()
        OnUi(Sub() Directory.CreateDirectory(Folder))
        InstallStubs("ffmpeg.exe")
        Dim a As String = Path.Combine(Folder, "clipA.avi"), b As String = Path.Combine(Folder, "clipB.mpg")
        ' Clip A is 2 seconds, since -t 2 cuts both endless test sources. It holds 320x240 video
        ' at 25 fps as MPEG-4 and stereo MP3 at 128k, in AVI.
        Run("ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25 -f lavfi -i sine=sample_rate=44100 -t 2 -ac 2 -c:v mpeg4 -c:a libmp3lame -b:a 128k " & a)
        ' Clip B holds 640x360 video at 30000/1001 fps marked 16:9 as MPEG-2, with 48 kHz stereo
        ' MP2. These are the values the info test expects.
        Run("ffmpeg", "-v error -y -f lavfi -i smptebars=size=640x360:rate=30000/1001 -f lavfi -i sine=sample_rate=48000 -t 2 -ac 2 -aspect 16:9 -c:v mpeg2video -c:a mp2 " & b)
        Return {a, b}
    End Function

    ''' <summary>Codecs, frame size and format name that ffprobe reads in a file.</summary>
    Private Shared Function Probe(ByVal file As String) As String
        ' With csv p=0, each stream and the format print one bare line, such as
        ' "mpeg2video,720,480", "ac3" and "mpeg". Joining them with spaces lets each expected word
        ' be found with Contains.
        Return Run("ffprobe", "-v error -show_entries format=format_name:stream=codec_name,width,height -of csv=p=0 """ & file & """").Replace(vbLf, " ")
    End Function

    ''' <summary>The preset's settings, with the Demux step of the DVD presets left off.</summary>
    Private Shared Function Preset(ByVal name As String) As KissDejaVu.MainFrm
        Dim frm = MainWindow()
        frm.cmbPresets.SelectedItem = name
        ' With Demux off, a DVD preset leaves a single "_New" file, which the Single lookups that
        ' follow require.
        frm.chkDemux.Checked = False
        Return frm
    End Function

    <Fact>
    Public Sub InfoReadsDurationSizeAspectCodecsAndRates()
        OnUi(Sub()
                 Dim info As New KissDejaVu.ffmpegInfo(Clips(1))
                 ' The last argument is the precision in decimal places, so 0 accepts a duration
                 ' that rounds to 2.
                 Assert.Equal(2, info.pDurationInSec(), 0)
                 Assert.Equal("640x360", info.Resolution())
                 Assert.Equal(16 / 9, info.GetDAR(), 3)
                 Assert.Equal("MPEG2", info.vMediaType())
                 ' The four values are compared as strings, in this order.
                 Assert.Equal({"MP2", "48000", "stereo", "384"}, {info.GetAudioFormat(), info.aSamplingRate(), info.aChannels(), info.aBitRate()})
             End Sub)
    End Sub

    <Theory>
    <InlineData("NTSC Wide", 1, "mpeg2video,720,480 ac3 mpeg")>
    <InlineData("NTSC Full", 0, "mpeg2video,720,480 ac3 mpeg")>
    <InlineData("PAL Wide", 1, "mpeg2video,720,576 ac3 mpeg")>
    <InlineData("PAL Full", 0, "mpeg2video,720,576 ac3 mpeg")>
    <InlineData("MPEG-2", 0, "mpeg2video,720,480 mp2 mpeg")>
    <InlineData("MPEG-4", 1, "mpeg4,640,480 aac mov,mp4")>
    <InlineData("Samsung SVI", 0, "mpeg4,320,240 mp3 avi")>
    <InlineData("iPod", 0, "mpeg4,320,240 aac mov,mp4")>
    <InlineData("PSP", 1, "mpeg4,480,272 aac mov,mp4")>
    <InlineData("FLV", 0, "flv1,320,240 flv")>
    <InlineData("YouTube SD", 0, "flv1,320,240 flv")>
    <InlineData("YouTube HD", 0, "mpeg4,480,360 aac mov,mp4")>
    <InlineData("GIF", 0, "gif,320,240 gif")>
    <InlineData("MP3", 1, "mp3 mp3")>
    <InlineData("AAC", 0, "aac aac")>
    Public Sub EveryPresetFamilyEncodesAPlayableFile(ByVal name As String, ByVal clip As Integer, ByVal expected As String)
        OnUi(Sub()
                 Dim outDir As String = Path.Combine(Folder, "out", name)
                 Assert.Contains("Done!", Encode(Preset(name), Clips(clip), outDir).Cells("Comments").Value.ToString)
                 ' Single fails if the encode wrote no "_New" file or more than one.
                 Dim found As String = Probe(Directory.GetFiles(outDir, "*_New.*", SearchOption.AllDirectories).Single)
                 For Each part As String In expected.Split(" "c)
                     Assert.Contains(part, found)
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub ARefusedAdScanRowLeavesTheSuffixOfLaterEncodes()
        OnUi(Sub()
                 ' comskip takes no .avi, so the scan row is refused.
                 Dim scan = Encode(Preset("Ad scan"), Clips(0), Path.Combine(Folder, "out", "refused"))
                 Assert.StartsWith("Incorrect file type", scan.Cells("Comments").Value.ToString)
                 Dim outDir As String = Path.Combine(Folder, "out", "after-refused")
                 Encode(Preset("MPEG-2"), Clips(1), outDir)
                 ' Exactly one "_New" file from the following encode shows that the refused row
                 ' did not disturb the output naming.
                 Assert.Single(Directory.GetFiles(outDir, "*_New.*", SearchOption.AllDirectories))
             End Sub)
    End Sub

    <Fact>
    Public Sub AFailedAdScanRowLeavesTheSuffixOfLaterEncodes()
        OnUi(Sub()
                 ' Without its engine the scan of this .mpg fails.
                 File.Delete(Path.Combine(Folder, "Engines", "Comskip.exe"))
                 Dim scan = Encode(Preset("Ad scan"), Clips(1), Path.Combine(Folder, "out", "failed"))
                 ' A failed row is shown with red text.
                 Assert.Equal(Color.Red, scan.DefaultCellStyle.ForeColor)
                 Dim outDir As String = Path.Combine(Folder, "out", "after-failed")
                 Encode(Preset("MPEG-2"), Clips(1), outDir)
                 Assert.Single(Directory.GetFiles(outDir, "*_New.*", SearchOption.AllDirectories))
             End Sub)
    End Sub

    <Fact>
    Public Sub TwoPassDurationSizeAndBitrateReachFfmpegAndItsProgress()
        OnUi(Sub()
                 Dim frm = Preset("MPEG-4")
                 frm.chkTwoPass.Checked = True
                 frm.chkDuration.Checked = True
                 ' Over 1.6 seconds, the expected 47 to 49 frames work out to about 30 frames per
                 ' second in the output.
                 frm.txtClipDuration.Value = 1.6D ' a half second or more is not a whole second more
                 frm.txtCustWidth.Text = "176"
                 frm.txtCustHeight.Text = "144"
                 frm.cmbVideoBitrate.Text = "300"
                 Dim outDir As String = Path.Combine(Folder, "out", "2pass")
                 ' The progress readers parse each stderr line as it arrives, as the encode timer does.
                 Dim seconds As Double, frames As Integer
                 Dim reader As KissDejaVu.ConsoleData.DataRecievedEventHandler = Sub(line)
                                                                                     seconds = Math.Max(seconds, KissDejaVu.strToSeconds())
                                                                                     frames = Math.Max(frames, KissDejaVu.strToFrameCount())
                                                                                 End Sub
                 AddHandler KissDejaVu.ConsoleData.DataRecieved, reader
                 Assert.Contains("Done!", Encode(frm, Clips(0), outDir).Cells("Comments").Value.ToString)
                 ' The handler is detached so later encodes stop writing to these locals.
                 RemoveHandler KissDejaVu.ConsoleData.DataRecieved, reader
                 ' Single requires exactly one ProcessConsole window to be open. Its text holds
                 ' the command lines and the output of both passes.
                 Dim console As String = Application.OpenForms.OfType(Of KissDejaVu.ProcessConsole).Single.ConsoleText
                 Assert.Contains("-pass 2 -passlogfile", console)
                 ' The bitrate box value "300" has to appear in the command as "-b 300k".
                 Assert.Contains("-b 300k", console)
                 Assert.Contains("Lsize=", console)
                 Assert.Equal(1.6, seconds, 1)
                 Assert.InRange(frames, 47, 49)
                 Dim found As String = Directory.GetFiles(outDir, "*_New.*", SearchOption.AllDirectories).Single
                 Assert.Contains("mpeg4,176,144", Probe(found))
                 Assert.Equal(1.6, Val(Run("ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & found & """")), 1)
                 ' Preset returns the window from MainWindow, so these ticks are undone for later
                 ' tests that use it.
                 frm.chkTwoPass.Checked = False
                 frm.chkDuration.Checked = False
             End Sub)
    End Sub

    <Fact>
    Public Sub ScriptRowIsAddedWithAShippedPresetAndEncodes()
        ' The folder's name is the run's own, and so is the script's in the shared temp folder.
        Dim src As String = Directory.CreateDirectory(Path.Combine(Folder, "avs")).FullName, name As String = Path.GetFileName(Folder)
        File.Copy(Clips(0), Path.Combine(src, name & ".avi"), True)
        Directory.CreateDirectory(Path.Combine(Folder, "Scripts"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Scripts", "Plain.avs"), Path.Combine(Folder, "Scripts", "Plain.avs"), True)
        OnUi(Sub()
                 ' The shipped preset as it is, chosen afresh, as an earlier test may have changed what it
                 ' set: Keep Aspect Ratio on, so Add probes the script.
                 MainWindow().cmbPresets.SelectedIndex = 0
                 Dim frm = Preset("MPEG-4")
                 Dim outDir As String = Path.Combine(Folder, "out", "avs")
                 ' The row added from the menu must point at this script, checked through the
                 ' grid's FullPath cell.
                 Dim script As String = Path.Combine(KissDejaVu.GetAppTempDir(KissDejaVu.Mods.tempDirType.SavedToMySettings), name & ".avs")
                 Dim row = Encode(frm, Nothing, outDir, Sub()
                                                            frm.cmbSrcPath.Text = src
                                                            frm.btnRefresh.PerformClick()
                                                            frm.cmdSelAll.PerformClick()
                                                            ' OnMouseHover is protected, so it is invoked by
                                                            ' reflection to give the menu item the hover that a
                                                            ' mouse would.
                                                            GetType(ToolStripItem).GetMethod("OnMouseHover", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.mnuAddToScript, {EventArgs.Empty})
                                                            ' Add's error box, should it show, is closed, and the row must be there.
                                                            Using WhenShown(Function(f) f.Text = "Error", Sub(f) f.Close())
                                                                frm.mnuAddToScript.DropDownItems(0).PerformClick()
                                                            End Using
                                                            Assert.Equal(script, frm.grpOutput.Controls.OfType(Of DataGridView)().Single().Rows(0).Cells("FullPath").Value)
                                                        End Sub)
                 ' The written script must load the copied AVI through DirectShowSource, with its
                 ' full path in quotes.
                 Assert.Contains("DirectShowSource(""" & Path.Combine(src, name & ".avi") & """)", File.ReadAllText(script))
                 Assert.Contains("Done!", row.Cells("Comments").Value.ToString)
                 Assert.Contains("mpeg4,640,480 aac ""mov,mp4", Probe(Directory.GetFiles(outDir, "*_New.*", SearchOption.AllDirectories).Single))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnFfmpegOptionErrorReachesTheRow()
        OnUi(Sub()
                 Dim frm = Preset("MPEG-4")
                 ' The codec is set back on the next line, before any assertion, so a failure here
                 ' cannot leave the bad name for later tests.
                 frm.txtVideoCodec.Text = "nosuchcodec"
                 Dim row = Encode(frm, Clips(0), Path.Combine(Folder, "out", "error"))
                 frm.txtVideoCodec.Text = "MPEG-4"
                 ' The row's Comments text must be exactly this line.
                 Assert.Equal("ffmpeg error: Unknown encoder 'nosuchcodec'", row.Cells("Comments").Value.ToString)
                 Assert.Equal(Color.Red, row.DefaultCellStyle.ForeColor)
             End Sub)
    End Sub
End Class
