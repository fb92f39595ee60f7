Imports System.Reflection

''' <summary>
''' Presets and devices: saving and deleting presets, and reaching a device through the WMDMCMD
''' tool.
''' </summary>
Public Class PresetDeviceTests
    ''' <summary>Hands each modal dialog the program opens to act, until the returned timer is disposed.</summary>
    Private Shared Function OnDialogs(ByVal act As Action(Of Form)) As Timer
        ' HashSet.Add returns False for a form already in the set, so the Where lets each modal
        ' form through to act once only.
        Dim seen As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI thread, and the dialog's own message loop keeps
        ' those ticks coming while the dialog is open.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot first, because act may close a form and
                               ' change OpenForms while it is being walked.
                               For Each f In Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Modal AndAlso seen.Add(x)).ToList()
                                   act(f)
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Raises a control's event as the user's key or choice would.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal onEvent As String, ByVal e As EventArgs)
        ' Unlike GridTests.Raise this looks the method up by name alone, so an overloaded name
        ' makes GetMethod throw AmbiguousMatchException.
        ctl.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    <Fact>
    Public Sub NewPresetIsSavedAndSetsTheSameControlsWhenChosen()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 frm.tabCtrlSettings.SelectedTab = frm.tpVideoA
                 ' MPEG-4 is the starting point, then its width and two-pass settings are changed
                 ' before the preset is saved.
                 frm.cmbPresets.SelectedItem = "MPEG-4"
                 frm.txtCustWidth.Text = "320"
                 frm.chkTwoPass.Checked = True
                 ' Disposing the timer at the end of Using stops it from answering any later
                 ' dialog.
                 Using OnDialogs(Sub(dlg)
                                     ' The cast fails with InvalidCastException if some other
                                     ' modal form comes up first.
                                     Dim np = DirectCast(dlg, KissDejaVu.frmNewPreset)
                                     np.txtPresetName.Text = "Dad's MP4"
                                     np.cmbVideoFormat.SelectedItem = "avi"
                                     np.btnSavePreset.PerformClick()
                                 End Sub)
                     frm.btnAddPreset.PerformClick()
                 End Using
                 Assert.Equal("Dad's MP4", frm.cmbPresets.SelectedItem)
                 frm.cmbPresets.SelectedItem = "MPEG-4"
                 ' MPEG-4 keeps its own values, so saving the new preset did not overwrite it.
                 Assert.Equal({"640", "mp4"}, {frm.txtCustWidth.Text, frm.txtVideoFmt.Text})
                 frm.cmbPresets.SelectedItem = "Dad's MP4"
                 ' Choosing the new preset brings back the changed width and the format picked in
                 ' the dialog.
                 Assert.Equal({"320", "avi"}, {frm.txtCustWidth.Text, frm.txtVideoFmt.Text})
                 Assert.True(frm.chkTwoPass.Checked AndAlso frm.chkTwoPass.Enabled)
                 ' Another preset is selected first, so the one removed is not the current
                 ' selection.
                 frm.cmbPresets.SelectedItem = "NTSC Wide"
                 frm.cmbPresets.Items.Remove(KissDejaVu.Mods.PresetDeleter("Dad's MP4"))
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRefusesABuiltInPresetAndRemovesAUserOne()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim asked As New List(Of String)
                 ' Every modal form is answered Yes and its caption noted, so the asserts can tell
                 ' which dialogs came up.
                 Using OnDialogs(Sub(dlg)
                                     asked.Add(dlg.Text)
                                     dlg.DialogResult = DialogResult.Yes
                                 End Sub)
                     frm.cmbPresets.SelectedItem = "MPEG-2"
                     Raise(frm.cmbPresets, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                     ' Delete on a built-in preset asks nothing at all.
                     Assert.Empty(asked)
                     KissDejaVu.Mods.UpdatePresetNode("Gone", frm.tpAudio, New TabPage, New Panel, {}, True)
                     ' "Gone" is added to the list as well as through UpdatePresetNode, so it can
                     ' be selected like a saved user preset.
                     frm.cmbPresets.Items.Add("Gone")
                     frm.cmbPresets.SelectedItem = "Gone"
                     Raise(frm.cmbPresets, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                 End Using
                 ' Exactly one confirmation, for the user preset.
                 Assert.Equal({"Delete Preset"}, asked)
                 ' After the delete the list has 18 items, and the selection moves to index 17,
                 ' the last one.
                 Assert.Equal({18, 17}, {frm.cmbPresets.Items.Count, frm.cmbPresets.SelectedIndex})
                 ' The user presets file no longer names the deleted preset.
                 Assert.DoesNotContain("Gone", File.ReadAllText(Path.Combine(Folder, "UserPresets.kps")))
                 frm.cmbPresets.SelectedItem = "NTSC Wide"
             End Sub)
    End Sub

    <Fact>
    Public Sub DevicesFoldersAndANewFolderComeFromTheDeviceTool()
        ' Parent makes device the Phone folder itself, whose one subfolder is Music.
        Dim device As String = Directory.CreateDirectory(Path.Combine(Folder, "Phone", "Music")).Parent.FullName
        ' A process started later inherits this process's environment, so the tool can read the
        ' variable.
        Environment.SetEnvironmentVariable("WMDMCMD_DEVICE", device)
        OnUi(Sub()
                 Dim frm = MainWindow()
                 InstallStubs("WMDMCMD.exe")
                 frm.cmbPresets.SelectedItem = "MPEG-4"
                 frm.tabCtrlSettings.SelectedTab = frm.tpDevices
                 frm.chkSendToWpd.Checked = True
                 frm.rbMtp.Checked = True
                 ' Setup lists the devices the tool reports.
                 frm.btnMtpSetup.PerformClick()
                 ' The placeholder stays first, and each device follows it numbered from 1.
                 Assert.Equal({"<Select Device>", "1: Phone"}, frm.cmbDeviceList.Items.Cast(Of String)())
                 frm.cmbDeviceList.SelectedIndex = 1
                 ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so the
                 ' event is raised by hand as a user's choice would raise it.
                 Raise(frm.cmbDeviceList, "OnSelectionChangeCommitted", EventArgs.Empty)
                 ' The folder list is filled from the chosen device.
                 Assert.Equal({"Music"}, frm.cmbDevDir.Items.Cast(Of String)())
                 Using OnDialogs(Sub(dlg)
                                     Dim box = DirectCast(dlg, KissDejaVu.MyInputBox)
                                     box.txtNewWpdFolder.Text = "Videos"
                                     box.cmdOk.PerformClick()
                                 End Sub)
                     frm.btnNewMtpFolder.PerformClick()
                 End Using
                 ' The new folder is made on the device and becomes the selected folder.
                 Assert.True(Directory.Exists(Path.Combine(device, "Videos")))
                 Assert.Equal("Videos", frm.cmbDevDir.SelectedItem)
                 ' No device, or a tool that does not start: the list keeps only its placeholder, and
                 ' the user is told.
                 Environment.SetEnvironmentVariable("WMDMCMD_DEVICE", Path.Combine(Folder, "NoPhone"))
                 ' Each dialog's caption is noted, and the dialog is closed without an answer.
                 Dim told As New List(Of String)
                 Using OnDialogs(Sub(dlg)
                                     told.Add(dlg.Text)
                                     dlg.Close()
                                 End Sub)
                     ' The first click finds no device at the new path; deleting the tool before
                     ' the second click means the tool cannot start.
                     frm.btnMtpSetup.PerformClick()
                     File.Delete(Path.Combine(Folder, "Engines", "WMDMCMD.exe"))
                     frm.btnMtpSetup.PerformClick()
                 End Using
                 ' One Error box for each of the two failures.
                 Assert.Equal({"Error", "Error"}, told)
                 Assert.Equal({"<Select Device>"}, frm.cmbDeviceList.Items.Cast(Of String)())
                 frm.tabCtrlSettings.SelectedTab = frm.tpVideoA
                 frm.cmbPresets.SelectedItem = "NTSC Wide"
             End Sub)
    End Sub

    <Fact>
    Public Sub ACopyToolThatDoesNotStartIsLoggedAndTheClipKept()
        Environment.SetEnvironmentVariable("WMDMCMD_DEVICE", Directory.CreateDirectory(Path.Combine(Folder, "Phone", "Music")).Parent.FullName)
        Dim clip As String = Path.Combine(Folder, "sent.avi"), outDir As String = Path.Combine(Folder, "sent")
        ' Real ffmpeg makes a one-second 320x240 test clip from the lavfi testsrc source before
        ' the window is used.
        Process.Start("ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25 -t 1 " & clip).WaitForExit()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 InstallStubs("WMDMCMD.exe", "ffmpeg.exe")
                 frm.cmbPresets.SelectedItem = "MPEG-4"
                 frm.tabCtrlSettings.SelectedTab = frm.tpDevices
                 frm.chkSendToWpd.Checked = True
                 frm.rbMtp.Checked = True
                 frm.btnMtpSetup.PerformClick()
                 frm.cmbDeviceList.SelectedIndex = 1
                 Raise(frm.cmbDeviceList, "OnSelectionChangeCommitted", EventArgs.Empty)
                 ' The first of the device's folders is chosen as the target.
                 frm.cmbDevDir.SelectedIndex = 0
                 ' The copy tool is deleted after setup, so only the copy step fails to start.
                 File.Delete(Path.Combine(Folder, "Engines", "WMDMCMD.exe"))
                 Dim log As String = Path.Combine(Path.GetDirectoryName(GetType(KissDejaVu.MainFrm).Assembly.Location), "ErrorLog.log")
                 ' The old log is deleted so the check below sees only this run's entries.
                 File.Delete(log)
                 ' The encoded row's Comments must not report Done, since the copy failed.
                 Assert.DoesNotContain("Done", CStr(Encode(frm, clip, outDir).Cells("Comments").Value))
                 ' The failed start is logged as a Win32Exception.
                 Assert.Contains("Win32Exception", File.ReadAllText(log))
                 ' The encoded file is kept: exactly one *_New.* file anywhere under the output
                 ' folder.
                 Assert.Single(Directory.GetFiles(outDir, "*_New.*", SearchOption.AllDirectories))
                 ' The tab and preset are put back for later tests.
                 frm.tabCtrlSettings.SelectedTab = frm.tpVideoA
                 frm.cmbPresets.SelectedItem = "NTSC Wide"
             End Sub)
    End Sub
End Class
