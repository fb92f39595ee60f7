Imports System.Reflection
Imports KissDejaVu.Mods

Public Class AdScanTests
    ''' <summary>
    ''' These flags reach MainFrm's private instance members, which Run and Field look up by name.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' Root is the folder three levels above the test binaries. Its stubs folder supplies
    ''' Comskip.ini in the scan tests.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", ".."))

    ''' <summary>
    ''' Run calls a non-public MainFrm method by name and returns its result. The name must match
    ''' exactly one method, or the lookup gives nothing or fails before Invoke.
    ''' </summary>
    Private Shared Function Run(ByVal frm As KissDejaVu.MainFrm, ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(KissDejaVu.MainFrm).GetMethod(name, Hidden).Invoke(frm, args)
    End Function

    ''' <summary>
    ''' Field only returns the FieldInfo. Callers read the live value with GetValue(frm), so they
    ''' get the form's own object.
    ''' </summary>
    Private Shared Function Field(ByVal frm As KissDejaVu.MainFrm, ByVal name As String) As FieldInfo
        Return GetType(KissDejaVu.MainFrm).GetField(name, Hidden)
    End Function

    ''' <summary>While the "..." dialog is open, sets one type's tick and presses OK, as a user would.</summary>
    Private Shared Sub TickInDialog(ByVal index As Integer, ByVal state As Boolean)
        ' The handler is registered before the dialog is opened. It must be in place by the time
        ' ShowFiletypes shows the dialog and waits on it.
        WhenShown(Function(f) TypeOf f Is KissDejaVu.frmFiles, Sub(f)
                                                                   Dim files = CType(f, KissDejaVu.frmFiles)
                                                                   files.chkLstBx.SetItemChecked(index, state)
                                                                   files.cmdOk.PerformClick()
                                                               End Sub)
    End Sub

    <Fact>
    Public Sub ExtraFileChoiceIsStoredInTheSettingAndApplied()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim before As String = KissDejaVu.My.Settings.DeleteFileTypes
                 Try
                     ' Item 1 of the list is the "*.txt" type described as "Comskip ad list", as
                     ' the assertion that follows expects.
                     TickInDialog(1, True)
                     Run(frm, "ShowFiletypes", frm.btnShowFileTypes, EventArgs.Empty)
                     ' The setting stores each type as Key:=Value pairs separated by "±". Ticking
                     ' item 1 has to turn its Checked1 value to True.
                     Assert.Contains("Type1:=*.txt±Desc1:=Comskip ad list±Checked1:=True±", KissDejaVu.My.Settings.DeleteFileTypes)
                     Dim dir As String = Directory.CreateDirectory(Path.Combine(Folder, "extra")).FullName
                     For Each f In {"c.txt", "c.log", "c.cpf"}
                         File.WriteAllText(Path.Combine(dir, f), "")
                     Next
                     ' With the .txt type now ticked, c.txt and c.log are both removed. Only c.cpf
                     ' stays, which is why the expected set holds that one name.
                     Run(frm, "DeleteLogFiles", dir)
                     Assert.Equal({"c.cpf"}, Directory.GetFiles(dir).Select(AddressOf Path.GetFileName))
                 Finally
                     TickInDialog(1, False)
                     Run(frm, "ShowFiletypes", frm.btnShowFileTypes, EventArgs.Empty)
                 End Try
                 Assert.Equal(before, KissDejaVu.My.Settings.DeleteFileTypes)
             End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyTypeListDeletesNothing()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 ' Empty, as a setting of "Type0:=EndMark±" loads it.
                 Dim types = CType(Field(frm, "postDeleteFiles").GetValue(frm), List(Of String))
                 Dim kept = types.ToList()
                 Dim dir As String = Directory.CreateDirectory(Path.Combine(Folder, "no-types")).FullName
                 File.WriteAllText(Path.Combine(dir, "c.log"), "")
                 ' The delete option is ticked, so c.log surviving can only be due to the empty
                 ' type list.
                 frm.chkDeleteLgs.Checked = True
                 types.Clear()
                 Try
                     Run(frm, "DeleteLogFiles", dir)
                 Finally
                     types.AddRange(kept)
                 End Try
                 Assert.True(File.Exists(Path.Combine(dir, "c.log")))
             End Sub)
    End Sub

    <Fact>
    Public Sub DemuxRowWithAdsTickedMovesComskipOutputsAndRewritesTheCutList()
        Dim src As String = Directory.CreateDirectory(Path.Combine(Folder, "scan")).FullName
        Dim out As String = Path.Combine(src, "out")
        Dim clip As String = Path.Combine(src, "rec.mpg")
        ' Twenty seconds of picture and tone, two of black and silence, twenty more.
        Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=s=352x240:d=20 -f lavfi -i sine=d=20 " &
            "-f lavfi -i color=black:s=352x240:d=2 -f lavfi -i anullsrc=r=44100:cl=mono:d=2 -f lavfi -i testsrc=s=352x240:d=20 " &
            "-f lavfi -i sine=d=20 -filter_complex concat=n=3:v=1:a=1 -c:v mpeg2video -c:a ac3 -f dvd " & clip) With {.UseShellExecute = False}).WaitForExit()
        InstallStubs("Comskip.exe", "ffmpeg.exe")
        File.Copy(Path.Combine(Root, "stubs", "Comskip.ini"), Path.Combine(Folder, "Engines", "Comskip.ini"), True)
        OnUi(Sub()
                 Dim frm = MainWindow()
                 ' The audio box of a Demultiplex row is disabled; its demux writes the clip's AC3.
                 frm.cmbPresets.SelectedItem = "Demultiplex"
                 frm.chkRemoveAd.Checked = True
                 Assert.Contains("Comskip Done!", Encode(frm, clip, out).Cells("Comments").Value.ToString)
                 frm.chkRemoveAd.Checked = False
             End Sub)
        ' Single fails unless exactly one rec.cpf exists anywhere under out.
        Dim cpf As String = Directory.GetFiles(out, "rec.cpf", SearchOption.AllDirectories).Single()
        Dim dir As String = Path.GetDirectoryName(cpf)
        Assert.True(File.Exists(Path.Combine(dir, "rec.txt")))
        ' The cut list must be moved into the output tree and not left beside the source clip.
        Assert.False(File.Exists(Path.Combine(src, "rec.cpf")))
        Dim cutList As String = File.ReadAllText(cpf)
        Assert.Contains("rec.ac3"" StartDelay", cutList)
        Assert.True(File.Exists(Path.Combine(dir, "rec.ac3")))
        ' This match includes the CRLF between the two elements. A different line break in the
        ' written cut list fails the test even when both elements are present.
        Assert.Contains("<CurrentFiles refVideoFiles=""0"">" & vbCrLf & "<currentAudioFiles refAudioFiles=""1"" />", cutList)
    End Sub

    <Fact>
    Public Sub AdScanOfAClipWithoutSoundKeepsItsCutList()
        Dim src As String = Directory.CreateDirectory(Path.Combine(Folder, "scan-mute")).FullName
        Dim clip As String = Path.Combine(src, "mute.mpg")
        ' The clip is four seconds of picture with no audio input at all.
        Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=s=352x240:d=4 -c:v mpeg2video -f dvd " & clip) With {.UseShellExecute = False}).WaitForExit()
        InstallStubs("Comskip.exe", "ffmpeg.exe")
        File.Copy(Path.Combine(Root, "stubs", "Comskip.ini"), Path.Combine(Folder, "Engines", "Comskip.ini"), True)
        Dim out As String = Path.Combine(src, "out")
        OnUi(Sub()
                 Dim frm = MainWindow()
                 frm.cmbPresets.SelectedItem = "Ad scan"
                 Assert.Contains("Comskip Done!", Encode(frm, clip, out).Cells("Comments").Value.ToString)
             End Sub)
        ' Without sound, the cut list still has to name the clip's video stream file, mute.M2V.
        Assert.Contains("mute.M2V"" />", File.ReadAllText(Directory.GetFiles(out, "mute.cpf", SearchOption.AllDirectories).Single()))
    End Sub
End Class
