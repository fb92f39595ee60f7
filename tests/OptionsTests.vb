Imports KissDejaVu
Imports KissDejaVu.Mods

''' <summary>
''' Options and settings: the temp folder, folder dialogs, default settings, themes, the engine file
''' list, and installing and uninstalling.
''' </summary>
Public Class OptionsTests
    <Fact>
    Public Sub TempFolderChoiceIsKeptUsedAndCleared()
        OnUi(Sub()
                 ' FullName is the absolute path, so it compares equal with the path the program
                 ' stores.
                 Dim chosen As String = Directory.CreateDirectory(Path.Combine(Folder, "chosen temp")).FullName
                 ' The Finally block puts the system temp choice back even when an assert fails,
                 ' so later tests do not use this folder.
                 Try
                     Dim win As New TempFilesWindow
                     win.Show()
                     win.rbUserDefinedTemp.Checked = True
                     win.txtTempPath.Text = chosen
                     ' OK stores the choice, which turns off the system temp setting.
                     win.btnOk.PerformClick()
                     Assert.False(KissDejaVu.My.MySettings.Default.schkSystemTmp)
                     Dim used As String = GetAppTempDir(tempDirType.SavedToMySettings)
                     ' The folder actually used is "ktmp1" inside the chosen folder, not the
                     ' chosen folder itself.
                     Assert.Equal(Path.Combine(chosen, "ktmp1"), used)
                     ' A subfolder and a file are put into it, so Clear has both kinds of entry to
                     ' remove.
                     Directory.CreateDirectory(Path.Combine(used, "job"))
                     File.WriteAllText(Path.Combine(used, "clip"), "")
                     win = New TempFilesWindow
                     win.Show()
                     ' A window opened later shows the folder in use, with ktmp1, rather than the
                     ' folder that was chosen.
                     Assert.Equal(used, win.txtTempPath.Text)
                     win.btnClear.PerformClick()
                     win.Close()
                     ' Clear empties ktmp1 but keeps it: GetFileSystemEntries would throw
                     ' DirectoryNotFoundException if the folder were gone.
                     Assert.Empty(Directory.GetFileSystemEntries(used))
                 Finally
                     KissDejaVu.My.MySettings.Default.sDefaultTempPath = ""
                     KissDejaVu.My.MySettings.Default.schkSystemTmp = True
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub ClearInATypedFolderEmptiesOnlyItsTempFolder()
        OnUi(Sub()
                 ' The typed folder holds an unrelated file next to its own ktmp1 folder.
                 Dim typed As String = Directory.CreateDirectory(Path.Combine(Folder, "documents")).FullName
                 File.WriteAllText(Path.Combine(typed, "letter.txt"), "")
                 Dim used As String = Directory.CreateDirectory(Path.Combine(typed, "ktmp1")).FullName
                 File.WriteAllText(Path.Combine(used, "clip"), "")
                 Dim win As New TempFilesWindow
                 win.Show()
                 win.rbUserDefinedTemp.Checked = True
                 win.txtTempPath.Text = typed
                 ' Clear acts on the typed path even though OK was never pressed to store it.
                 win.btnClear.PerformClick()
                 win.Close()
                 ' The unrelated file survives; only the contents of ktmp1 are removed.
                 Assert.True(File.Exists(Path.Combine(typed, "letter.txt")))
                 Assert.Empty(Directory.GetFileSystemEntries(used))
             End Sub)
    End Sub

    ''' <summary>Answers the next folder dialog as a user who picks the folder and presses OK.</summary>
    Private Shared Sub ChooseFolder(ByVal chosen As String)
        ' The dialog's form is found by its run-time type name alone, and its non-public owner
        ' field is read by reflection to reach the FolderBrowserDialog; setting SelectedPath
        ' before DialogResult means the choice is in place when the dialog closes with OK.
        WhenShown(Function(f) f.GetType().Name = "DialogForm", Sub(f)
                                                                  Dim dialog = f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                                                                  CType(dialog, FolderBrowserDialog).SelectedPath = chosen
                                                                  f.DialogResult = DialogResult.OK
                                                              End Sub)
    End Sub

    <Fact>
    Public Sub FoldersChosenWithTheDialogAreShownAndListed()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 ' A GUID suffix gives each run new folders, so folders from earlier runs are
                 ' never listed.
                 Dim source As String = Directory.CreateDirectory(Path.Combine(Folder, "chosen source " & System.Guid.NewGuid.ToString("N"))).FullName
                 Dim output As String = Directory.CreateDirectory(Path.Combine(Folder, "chosen output " & System.Guid.NewGuid.ToString("N"))).FullName
                 File.WriteAllText(Path.Combine(source, "picked.mpg"), "")
                 ' The folder choice is armed before the button that opens the dialog.
                 ChooseFolder(source)
                 frm.btnSrcPath.PerformClick()
                 Assert.Equal(source, frm.cmbSrcPath.Text)
                 ' Refresh is enabled by hand, as in GridTests, because a disabled button ignores
                 ' PerformClick.
                 frm.btnRefresh.Enabled = True
                 frm.btnRefresh.PerformClick()
                 ' The file list shows exactly the one clip in the chosen folder.
                 Assert.Equal({"picked.mpg"}, frm.grpBox1.Controls.OfType(Of MyListView)().Single().Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                 ChooseFolder(output)
                 frm.cmdOutputDir.PerformClick()
                 Assert.Equal(output, frm.cmbOutputPath.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub LoadDefaultsShowsTheDefaultsAtOnce()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 ' Two settings are moved away from their defaults before they are cleared.
                 frm.BackColor = Color.Red
                 frm.chkDuration.Checked = Not frm.chkDuration.Checked
                 frm.ClearAllSettingsToolStripMenuItem.PerformClick()
                 Assert.Equal(KissDejaVu.My.MySettings.Default.sBackColor, frm.BackColor)
                 ' This guards against a default that is itself red, which would let the first
                 ' assert pass with nothing restored.
                 Assert.NotEqual(Color.Red, frm.BackColor)
                 Assert.Equal(KissDejaVu.My.MySettings.Default.sDuration, frm.chkDuration.Checked)
             End Sub)
    End Sub

    <Fact>
    Public Sub PadBeforeResizeLeavesTheCropChoice()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 frm.tabCtrlSettings.SelectedTab = frm.tpaVideoB
                 Dim crop As Boolean = frm.chkCrop.Checked
                 ' CheckBox1 is toggled, and the crop choice, both the box and the stored setting,
                 ' must not follow it.
                 frm.CheckBox1.Checked = Not frm.CheckBox1.Checked
                 Assert.Equal({crop, crop}, {frm.chkCrop.Checked, KissDejaVu.My.MySettings.Default.cCropFirst})
                 ' The toggle is undone so the shared window is left as it was found.
                 frm.CheckBox1.Checked = Not frm.CheckBox1.Checked
                 frm.tabCtrlSettings.SelectedTab = frm.tpVideoA
             End Sub)
    End Sub

    <Fact>
    Public Sub ChosenThemeIsAppliedAndKept()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim themes = CType(frm.ts_miTheme.DropDownItems("tsmi_ThemesComboBox"), ToolStripComboBox)
                 themes.SelectedItem = "Desert"
                 ' Choosing Desert sets the window's colours and stores both the theme name and
                 ' its back colour.
                 Assert.Equal(Color.BurlyWood, frm.BackColor)
                 Assert.Equal(Color.Black, frm.ForeColor)
                 Assert.Equal("Desert", KissDejaVu.My.MySettings.Default.sActiveTheme)
                 Assert.Equal(Color.BurlyWood, KissDejaVu.My.MySettings.Default.sBackColor)
                 themes.SelectedItem = "None"
                 ' None goes back to the system control colour.
                 Assert.Equal(SystemColors.Control, frm.BackColor)
                 Assert.Equal("None", KissDejaVu.My.MySettings.Default.sActiveTheme)
             End Sub)
    End Sub

    <Fact>
    Public Sub ViewConfigListsTheEngineFilesOrTellsTheFolderIsMissing()
        OnUi(Sub()
                 ' Parent makes dir the "config" folder that holds Engines.
                 Dim dir As String = Directory.CreateDirectory(Path.Combine(Folder, "config", "Engines")).Parent.FullName
                 ' Three of these files are the required ones; notes.txt shows whether an extra
                 ' file is left out of the list.
                 For Each f In {"ffmpeg.exe", "pthreadGC2.dll", "Comskip.ini", "notes.txt"}
                     File.WriteAllText(Path.Combine(dir, "Engines", f), "")
                 Next
                 Try
                     Directory.SetCurrentDirectory(dir)
                     Dim listed As String() = ShowFiles.RequiredFilesStatus().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                     ' Only the three required files are listed, in this order, and each line
                     ' begins with the file name followed by a tab.
                     Assert.Equal({"ffmpeg.exe", "pthreadGC2.dll", "Comskip.ini"}, listed.Select(Function(l) l.Split(vbTab(0))(0)))
                     ' A line reads: name, tab, True, tab, full path.
                     Assert.Equal("ffmpeg.exe" & vbTab & "True" & vbTab & Path.Combine(dir, "Engines", "ffmpeg.exe"), listed(0))
                     ' Inside Engines there is no Engines subfolder, so the status reports the
                     ' files missing.
                     Directory.SetCurrentDirectory(Path.Combine(dir, "Engines"))
                     Assert.StartsWith("One or more of the required files were not found", ShowFiles.RequiredFilesStatus())
                 Finally
                     ' The working directory is put back even when an assert fails.
                     Directory.SetCurrentDirectory(Folder)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub InstallWritesBothShortcutsAndUninstallRemovesThemAndTheUserData()
        ' This test runs the program as a separate process, outside OnUi.
        Dim install As String = Directory.CreateDirectory(Path.Combine(Folder, "installed")).FullName
        Dim data As String = Directory.CreateDirectory(Path.Combine(Folder, "data")).FullName
        File.WriteAllText(Path.Combine(data, "jobs.kdp"), "")
        File.WriteAllText(Path.Combine(data, "keep.txt"), "")
        ' The /x argument is quoted so it reaches the program as a single argument.
        RunProgram("/Install installed ""/x {0F0F0F0F-1111-2222-3333-444444444444}""").WaitForExit()
        Assert.Equal("[InternetShortcut]" & vbCrLf & "URL=" & KissDejaVu.My.Resources.HomePage,
                     File.ReadAllText(Path.Combine(install, "Visit The Website.url")))
        Dim link As Byte() = File.ReadAllBytes(Path.Combine(install, "Uninstall.lnk"))
        Assert.Equal(&H4C, link(0))
        ' The shortcut must hold the uninstall argument as UTF-16 bytes; both sides are turned
        ' into dash-joined hex text so the byte run can be found with Contains.
        Assert.Contains(BitConverter.ToString(Text.Encoding.Unicode.GetBytes("/x {0F0F0F0F-1111-2222-3333-444444444444}")), BitConverter.ToString(link))

        Dim uninstall As Process = RunProgram("/Uninstall installed data")
        ' xdotool waits until a window with the uninstall title exists, and after a one-second
        ' pause Return confirms it.
        Process.Start("xdotool", "search --sync --name ""KissDejaVu Uninstall""").WaitForExit()
        Threading.Thread.Sleep(1000)
        Process.Start("xdotool", "key Return").WaitForExit()
        uninstall.WaitForExit()
        Assert.False(Directory.Exists(install))
        ' The user data folder keeps only keep.txt; the job file in it is removed.
        Assert.Equal({Path.Combine(data, "keep.txt")}, Directory.GetFiles(data))
    End Sub

    ''' <summary>Starts the program as the installer does, in the tests' folder, with its own home.</summary>
    Private Function RunProgram(ByVal args As String) As Process
        ' The assembly path is quoted so a path with spaces stays one argument to mono.
        Dim start As New ProcessStartInfo("mono", """" & GetType(MainFrm).Assembly.Location & """ " & args) With {
            .UseShellExecute = False, .WorkingDirectory = Folder}
        ' Setting EnvironmentVariables requires UseShellExecute False, set above.
        start.EnvironmentVariables("HOME") = Folder
        Return Process.Start(start)
    End Function
End Class
