' Runs the external tools for one job, which are ffmpeg for encoding and demuxing, Comskip for ad
' scanning, and a file downloader, and keeps the form's progress display in step with each one.
' Each runner checks its input, switches the UI to its stage through process_Change on the form's
' thread, starts the tool and waits for it. It then checks processStoppedByUser and moves or fixes
' the output files. The shared fields MovieOutputDir, DemuxedVideoPath and DemuxedAudioPath,
' SecondPass, processesRunning and MyConst.exceptionHolder carry state between these steps.
' runJobsBGW_RunWorkerCompleted restores the controls and shows the summary when the background
' job loop ends.
#Region "Imports"
Imports System.IO
Imports System.Timers
#End Region

Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Functions"

    ''' <summary>
    ''' Sets up the UI for a stage letter: "E" encode, "L" download, "U"/"T" (bar only), "D" demux,
    ''' "C" Comskip. If the user already stopped processing, it only clears BGW1_IsWorking and
    ''' leaves the UI untouched.
    ''' </summary>
    Private Sub process_Change(ByVal processStage As String)
        If processStoppedByUser = True Then
            BGW1_IsWorking = False
            Return
        End If

        ' Runs first so that old timers are stopped and labels hidden before this stage shows only
        ' what it needs; the stage letter also ends up in lblStatus.
        Call preProcessClear(processStage)

        'Apply the process priority that is currently checked
        Dim tsiProcessPriority As ToolStripMenuItem
        ' Calls the checked priority item's own click handler again so the saved priority choice
        ' is set once more at the start of each stage; only the first checked item is used.
        For Each tsiProcessPriority In tsMI_ProcessPriority.DropDownItems
            If tsiProcessPriority.Checked = True Then
                setProcessPriority(tsiProcessPriority, Nothing)
                Exit For
            End If
        Next

        Select Case UCase(processStage)
            Case "E"
                ' Places the bar just under lblProgramData; the demux case uses a different offset
                ' from the label's top.
                PGB1.Location = New Point(80, lblProgramData.Bottom + lblProgramData.Margin.Bottom)
                PGB1.Visible = True
                encodeSw = Stopwatch.StartNew
                lblTimeLeft.Visible = True
                lblProgramData.Show()
                ' SynchronizingObject = Me makes the timer's Elapsed events run on the form's
                ' thread, so handlers can touch controls directly.
                encodeProgressTimer = New Timers.Timer(1000)
                With encodeProgressTimer
                    .SynchronizingObject = Me
                    .Start()
                End With
            Case "L", "U", "T"
                PGB1.Location = New Point(80, lblProgramData.Bottom + lblProgramData.Margin.Bottom)
                PGB1.Visible = True
                lblTimeLeft.Visible = True
                lblProgramData.Show()
            Case "D"
                PGB1.Location = New Point(80, lblProgramData.Location.Y + (Me.PGB1.Height / 2 - 3))
                PGB1.Visible = True
                lblTimeLeft.Visible = True
                demuxSw = Stopwatch.StartNew()
                lblProgramData.Text = "Demutiplexing:"
                lblProgramData.Show()
                demuxProgressTimer = New Timers.Timer(1000)
                With demuxProgressTimer
                    .SynchronizingObject = Me
                    .Start()
                End With
            Case "C"
                comskipProgressTimer = New Timers.Timer(1000)
                With comskipProgressTimer
                    .SynchronizingObject = Me
                    .Start()
                End With
                ' Comskip shows its own two labels instead of a percentage bar.
                PGB1.Hide()
                lblComSkipV.Show()
                lblComSkipA.Show()
        End Select
    End Sub

    ''' <summary>
    ''' Resets all progress UI between stages and at the end of a run. encodeSw and demuxSw must
    ''' already exist, because Stop is called on them without a Nothing check.
    ''' </summary>
    Private Sub preProcessClear(Optional ByVal processStage As String = "")
        encodeSw.Stop()
        demuxSw.Stop()

        ' The timers are created only when their stage first runs, so any of them may still be
        ' Nothing here.
        Dim timers() As Timers.Timer = {demuxProgressTimer, comskipProgressTimer, encodeProgressTimer}

        Dim timer As Timers.Timer
        For Each timer In timers
            If timer Is Nothing = False Then
                With timer
                    .Stop()
                    .Close()
                End With
            End If
        Next

        PGB1.Value = 0
        lblTimeLeft.Visible = False
        lblStatus.Text = processStage
        addDotL = ""
        addDotR = ""
        lblProgramData.Text = "Saving Frame:  "
        lblAudioData.Text = "Audio Data:"
        lblVideoData.Text = "Video Data:"
        lblComSkipV.Text = ""
        lblComSkipA.Text = ""
        ' An empty stage (the default from RunWorkerCompleted) resets text but leaves label
        ' visibility as it is; a real stage hides them so its Select case can show the right ones.
        If processStage <> "" Then
            lblComSkipV.Hide()
            lblComSkipA.Hide()
            lblProgramData.Hide()
        End If
    End Sub

    Private Sub runJobsBGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles runJobsBGW.RunWorkerCompleted
        Call preProcessClear()
        lblFileName.Text = "File Name:"
        ' The total is read before the stopwatch stops and is rounded to whole seconds, e.g. 125.6
        ' s becomes 126 and prints as 00:02:06.
        Dim totalProcessingTime As String = Timespan.FromSeconds(Math.Round(TotalTimeSw.Elapsed.TotalSeconds, 0)).ToString()
        TotalTimeSw.Stop()
        durationProgressTimer.Stop()
        durationProgressTimer.Close()
        cmdGo.Enabled = True
        tsBtnGo.Enabled = True
        tsBtnGoAll.Enabled = True
        cmdOutputDir.Enabled = True
        cmbOutputPath.Enabled = True
        cmdMoveUp.Enabled = True
        cmdMoveDn.Enabled = True

        BGW1_IsWorking = False
        Beep()
        ' If the user stopped the run, no summary or shutdown follows. Otherwise the flag is set
        ' now, so any late process_Change call is ignored.
        If processStoppedByUser = True Then Return
        processStoppedByUser = True
        'Check if we are going to shutdown the computer
        Select Case chkShutDn.Checked
            Case Is = False
                If JobsCompleted >= 1 Then
                    Try
                        Dim userMessage As String = " Total files processed: {0}{3} Number of errors thrown: {1}{3} Total time elapsed: {2}"
                        ' {3} is vbCrLf, so each figure prints on its own line; EP1.Tag holds the
                        ' error count shown to the user.
                        Dim message As String = String.Format(userMessage, JobsCompleted, EP1.Tag.ToString, totalProcessingTime, vbCrLf)
                        Dim frmAllDone As New frmAllDone()
                        frmAllDone.Message = message
                        frmAllDone.ShowDialog(Me)
                    Catch ex As Exception
                        ErrorLogger(ex, "")
                    End Try
                End If
            Case Is = True
                ' With shutdown checked, the summary dialog is skipped and the countdown starts
                ' instead.
                Call StartCountDown()
        End Select

        Return
    End Sub

#Region "File Download"
    ''' <summary>
    ''' Hooks the progress and done events, switches the UI to the "L" stage through Invoke and
    ''' starts the download. It returns the SaveAs path it was given, whatever the outcome.
    ''' </summary>
    Private Function fileDownload(ByVal DownloadLink As String, ByVal SaveAs As String) As String
        Dim fileDLer As FileDownloader = New FileDownloader(DownloadLink, SaveAs, Nothing)
        AddHandler fileDLer.OnProgress, AddressOf DownloadProgress
        AddHandler fileDLer.OnDownloadDone, AddressOf DownloadDone

        ' Invoke runs process_Change on the thread that owns lblStatus, since controls must be
        ' changed from their own thread.
        lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "L")

        fileDLer.Start()

        Return SaveAs
    End Function

    '"Hooks the onProgress event.
    '"This function is called asynchronously and calls the Sync function to
    '"update UI elements
    Private Sub DownloadProgress(ByVal e As FileDownloader.DownloadEventsArgs)
        If processStoppedByUser = True Then
            ' Cancellation is passed to the downloader through the event args rather than by
            ' stopping the caller.
            e.AbortDownload()
        Else
            Me.Invoke(New DownloadSync_Invoker(AddressOf DownloadSync), e)
        End If
    End Sub

    Private Sub DownloadSync(ByVal e As FileDownloader.DownloadEventsArgs)

        ' e.PercentDone is assigned straight to the bar, so it has to stay within the bar's
        ' Minimum..Maximum range.
        PGB1.Value = e.PercentDone
        lblProgramData.Text = " Downloading: " & fmtByteToKiloBytes(e.TotalBytesReceived) & " @ " & e.TransRate & " KB/s"
        lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(e.SecsRemaining).ToString
    End Sub

    ''' <summary>
    ''' Unhooks both handlers before acting on the result, so this form stops receiving events from
    ''' a finished downloader.
    ''' </summary>
    Private Sub DownloadDone(ByVal sender As Object, ByVal e As FileDownloader.DownloadDoneEventArgs)
        Dim fileDLer As FileDownloader = CType(sender, FileDownloader)

        RemoveHandler fileDLer.OnProgress, AddressOf DownloadProgress
        RemoveHandler fileDLer.OnDownloadDone, AddressOf DownloadDone

        If Not e.DownloadSuccessful Then
            If e.DownloadCanceled Then
                ' A user cancel is turned into ProcessStoppedByUserException, the same type the
                ' other runners use, so callers can treat every cancel alike; any other failure
                ' rethrows the downloader's own error.
                Throw New ProcessStoppedByUserException("Download canceled by user!")
            Else
                Throw e.DownloadError
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs one ffmpeg encode of SourceFile into MovieOutputDir and returns the output path.
    ''' ssettings is inserted as is between the quoted input and output, so it must bring its own
    ''' spacing and options.
    ''' </summary>
    Private Function ffmpegEncode(ByVal ssettings As String, ByVal SourceFile As String, ByVal DestFileName As String, ByVal IsWpdJob As Boolean, Optional ByVal OutFileType As String = "") As String
        'Check if we have a file to work with
        Dim OutputFileName As String = ""

        If File.Exists(SourceFile) = False Then
            Throw New FileNotFoundException("filename passed to ffmpeg does not exists!")
        End If

        Try
            Dim ffmpeg As New Process()

            With ffmpeg.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                ' The path is relative, so ffmpeg.exe is looked up in an Engines folder under the
                ' current working directory.
                .FileName = Path.Combine("Engines", "ffmpeg.exe")
                .RedirectStandardError = True
            End With

            AddHandler ffmpeg.Exited, AddressOf killProcess

            ' On a second pass the output folder already exists, so makeDir (which may delete or
            ' rename it) is skipped; SecondPass is reset below after a good run.
            If SecondPass = False Then
                Call makeDir(DestFileName, IsWpdJob)
            End If

            Select Case OutFileType
                Case ""
                    'Is not an ifo/vob operation so use name passed Else
                    OutputFileName = Path.Combine(MovieOutputDir, changeFileNameExt(DestFileName, ".mpg"))
                Case Else
                    ' For example OutFileType "mp4" gives ".mp4"; an empty value means ".mpg".
                    OutFileType = "." & OutFileType
                    'Is not an ifo/vob operation so use name passed Else
                    OutputFileName = Path.Combine(MovieOutputDir, changeFileNameExt(DestFileName, OutFileType))
            End Select

            ffmpeg.StartInfo.Arguments = " -i " & addQuotes(SourceFile) & ssettings _
                                        & addQuotes(OutputFileName)

            ' The UI switches to the encode stage before the cancel check, so a cancel here still
            ' leaves the stage's bar and timer set up.
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "E")
            frmConsole.Invoke(New UpdateConsoleTitle_Invoker(AddressOf UpdateConsoleTitle), ffmpeg.StartInfo, "")

            'Check if process was cancelled or paused 
            If processStoppedByUser = True Then
                ' Checked before Start so no ffmpeg process is launched after a cancel.
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If

            ffmpeg.Start()
            ConsoleData.Start(ffmpeg, "", "")

            If ffmpeg.HasExited = False Then
                ' The priority is the numeric ProcessPriorityClass value kept in the menu's Tag;
                ' it is skipped if ffmpeg has already quit, since setting it on an exited process
                ' throws.
                Process.GetProcessById(ffmpeg.Id).PriorityClass = CInt(tsMI_ProcessPriority.Tag.ToString)
            End If

            ' The id stays in processesRunning only while the process is being waited on.
            processesRunning.Add(ffmpeg.Id)
            ffmpeg.WaitForExit()
            processesRunning.Remove(ffmpeg.Id)

            ' An error left in MyConst.exceptionHolder while ffmpeg ran is raised here, before the
            ' output check.
            If IsNothing(MyConst.exceptionHolder) = False Then
                Throw MyConst.exceptionHolder
            End If

            ' An exit without an output file is reported as an options problem, since ffmpeg wrote
            ' nothing.
            If File.Exists(OutputFileName) = False Then
                Throw New ffmpegOptionsException("ffmpeg: file write error. Check options")
            End If

            'Check if process was cancelled or paused
            If processStoppedByUser = True Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If

            SecondPass = False
        Catch ex As Exception
            ' Cancels are rethrown as a fresh exception with a fixed message. Options errors clear
            ' exceptionHolder first, so the same stored error is not raised again by the next job.
            If TypeOf ex Is ProcessStoppedByUserException Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            ElseIf TypeOf ex Is ffmpegOptionsException Then
                MyConst.exceptionHolder = Nothing
                Throw New ffmpegOptionsException(ex.Message)
            Else
                Throw ex
            End If
        End Try

        Return OutputFileName
    End Function

    ''' <summary>
    ''' Exited handler: kills and releases the process only if it is still running, then always
    ''' unhooks itself.
    ''' </summary>
    Private Sub killProcess(ByVal sender As Object, ByVal e As EventArgs)
        Dim objProcess As Process
        objProcess = CType(sender, Process)
        If objProcess.HasExited = False Then
            objProcess.Kill()
            objProcess.Close()
            objProcess.Dispose()
        End If

        RemoveHandler objProcess.Exited, AddressOf killProcess
        Return
    End Sub

    ''' <summary>
    ''' Runs Comskip on a source file, then moves its .txt, .d2v and .cpf outputs into
    ''' MovieOutputDir and adjusts the cut list for the audio format in strFormat.
    ''' </summary>
    Private Sub runComSkip(ByVal SrcFullPath As String, ByVal strFormat As String)
        If File.Exists(SrcFullPath) = False Then
            Throw New FileNotFoundException("filename passed to comskip does not exists!")
        End If

        Try
            Dim ComSkip As New Process()
            With ComSkip.StartInfo
                ' Plain concatenation, so EngFolder must end with a path separator.
                .FileName = EngFolder & "Comskip.exe"
                .Arguments = addQuotes(SrcFullPath)
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
            End With

            AddHandler ComSkip.Exited, AddressOf killProcess

            'Comskip is only outputing folder\filename.txt
            Dim SourceDir As String = Path.GetDirectoryName(SrcFullPath)
            Dim fileName As String = Path.GetFileNameWithoutExtension(SrcFullPath)
            Dim pathFile As String
            ' For a file at a drive root, e.g. "C:\show.mpg", the directory "C:\" equals the root
            ' and already ends in a separator, so the name is appended directly to give "C:\show".
            If SourceDir = Path.GetPathRoot(SrcFullPath) Then
                pathFile = SourceDir & fileName
            Else
                pathFile = Path.Combine(SourceDir, fileName)
            End If

            ' Removes a log left by an earlier run; File.Delete does nothing if the file is
            ' absent.
            File.Delete(pathFile & ".log")
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "C")
            frmConsole.Invoke(New UpdateConsoleTitle_Invoker(AddressOf UpdateConsoleTitle), ComSkip.StartInfo, "")

            'Check if process was cancelled or paused
            If processStoppedByUser = True Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If

            ComSkip.Start()
            ' ConsoleData gets the log Comskip writes next to the source and the copy path in the
            ' output folder.
            ConsoleData.Start(ComSkip, pathFile & ".log", Path.Combine(MovieOutputDir, fileName & ".log"))

            processesRunning.Add(ComSkip.Id)
            ComSkip.WaitForExit()
            processesRunning.Remove(ComSkip.Id)

            'Check if process was cancelled or paused
            If processStoppedByUser = True Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If
            Dim extToMove() As String = {".txt", ".d2v", ".cpf"}

            ' File.Move throws if the destination already exists; the check skips moving a file
            ' onto itself when the source already sits in MovieOutputDir.
            For i As Byte = 0 To extToMove.GetUpperBound(0)
                Dim srcLogFile As String = pathFile & extToMove(i)
                If File.Exists(srcLogFile) Then
                    Dim dstLogFile As String = Path.Combine(MovieOutputDir, fileName & extToMove(i))
                    If srcLogFile <> dstLogFile Then
                        File.Move(srcLogFile, dstLogFile)
                    End If
                End If
            Next

            'Check if process was cancelled or paused
            If processStoppedByUser = True Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If

            ' Runs after the files are moved, because it searches MovieOutputDir for the .cpf cut
            ' list.
            FixCuttermaranFiles(SrcFullPath, strFormat)
        Catch ex As Exception
            If TypeOf ex Is ProcessStoppedByUserException Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            Else
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Splits an MPEG file into a raw .m2v video stream and an audio file in MovieOutputDir. It
    ''' sets the shared DemuxedVideoPath and DemuxedAudioPath fields for later steps. duration is
    ''' inserted as option text after the input.
    ''' </summary>
    Private Sub runDemux(ByVal dMpgFileIn As String, ByVal DemuxAudioFmt As String, Optional ByVal duration As String = "")
        If File.Exists(dMpgFileIn) = False Then
            Throw New FileNotFoundException("filename passed to ffmpeg-demux does not exists!")
        End If

        Try
            Dim Demux As New Process()

            With Demux.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                .FileName = Path.Combine("Engines", "ffmpeg.exe")
                .RedirectStandardError = True
            End With

            AddHandler Demux.Exited, AddressOf killProcess
            Dim fileName As String = Path.GetFileNameWithoutExtension(dMpgFileIn)
            Dim dummyAudioArgs As String = ""
            ' These shared fields are set before the run, so later steps see the paths even when
            ' ffmpeg writes nothing.
            DemuxedVideoPath = Path.Combine(MovieOutputDir, fileName & ".m2v")
            DemuxedAudioPath = Path.Combine(MovieOutputDir, fileName & "." & DemuxAudioFmt)
            Select Case DemuxAudioFmt.ToLower
                Case "wav"
                    'Done to make ffmpeg skip demuxing the audio wav file, making it 16 bit
                    dummyAudioArgs = String.Format("{0}-y {1}", aCodecString(DemuxAudioFmt), addQuotes(DemuxedAudioPath))
                Case ""
                    'Done to make ffmpeg skip creating the audio wav file, making it 16 bit
                    dummyAudioArgs = " -an "

                    ' With no audio format the audio is dropped (-an) and a small placeholder text
                    ' file is written under a fixed name, so later steps still find an audio path.
                    DemuxedAudioPath = Path.Combine(MovieOutputDir, "NoAudioStreamFound.mp2")
                    My.Computer.FileSystem.WriteAllText(DemuxedAudioPath, "No Audio Stream Found!", False)
                Case Else
                    ' Other formats are copied unchanged, with the format name also used as the -f
                    ' container, e.g. "ac3" gives "-acodec copy -f ac3".
                    dummyAudioArgs = String.Format("-acodec copy -f {0} -y {1}", DemuxAudioFmt, addQuotes(DemuxedAudioPath))
            End Select
            Demux.StartInfo.Arguments = String.Format(" -i {0} {1} -dts_delta_threshold 0 -vcodec copy -f mpeg2video -y {2} {3} ", addQuotes(dMpgFileIn), duration, addQuotes(DemuxedVideoPath), dummyAudioArgs)

            'Check if process was cancelled or paused 
            If processStoppedByUser = True Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If

            ' Unlike the encode, the process starts before the UI switches to the "D" stage.
            Demux.Start()
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "D")
            frmConsole.Invoke(New UpdateConsoleTitle_Invoker(AddressOf UpdateConsoleTitle), Demux.StartInfo, "ffmpeg-demux")

            ConsoleData.Start(Demux, "", "")


            If Demux.HasExited = False Then
                Process.GetProcessById(Demux.Id).PriorityClass = CInt(tsMI_ProcessPriority.Tag.ToString)
            End If

            processesRunning.Add(Demux.Id)
            Demux.WaitForExit()
            processesRunning.Remove(Demux.Id)

            'Check if process was cancelled or paused 
            If processStoppedByUser = True Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            End If

            ' Clears the user's chosen leftover files from the output folder once demuxing is
            ' done.
            DeleteLogFiles(MovieOutputDir)

            ' With no PassVideoInfo the authoring step is skipped and the demuxed files are simply
            ' left in place.
            If IsNothing(PassVideoInfo) Then
                Exit Sub
            End If
            PassVideoInfo.PassFileNames(DemuxedVideoPath, DemuxedAudioPath)
            PassVideoInfo.WriteDvdAuthorGFD()
        Catch ex As Exception
            If TypeOf ex Is ProcessStoppedByUserException Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            ElseIf TypeOf ex Is FileNotFoundException Then
                ' A missing file found inside the try is only shown to the user and not rethrown,
                ' so the caller carries on. The check before the try still throws to the caller.
                MsgBox(ex.Message & vbCrLf & "or bad source file.", , "File Error")
            Else
                Throw ex
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the Comskip .cpf cut list in MovieOutputDir so it names the audio file with the
    ''' extension the demux produced and declares one audio file reference.
    ''' </summary>
    Private Sub FixCuttermaranFiles(ByVal fileName As String, ByVal strFormat As String)
        Try
            fileName = Path.GetFileNameWithoutExtension(fileName)
            ' Takes the first .cpf whose name starts with the source's base name; if none exists,
            ' txtCutlist(0) throws and the catch below only shows a message.
            Dim txtCutlist() As String = Directory.GetFiles(MovieOutputDir, fileName & "*" & ".cpf", SearchOption.TopDirectoryOnly)

            Dim txtFileLoad As New FileInfo(txtCutlist(0))

            Dim txtFileSave As New FileInfo(Path.GetTempFileName())
            Dim txtCorrectVideoExtension As String = ""
            Dim oCurrentFiles As String = "<CurrentFiles refVideoFiles=""0"" />"
            Dim nCurrentFiles As String = "<CurrentFiles refVideoFiles=""0"">" & vbCrLf _
                                        & "<currentAudioFiles refAudioFiles=""1"" />" & vbCrLf _
                                        & "</CurrentFiles>"

            Select Case LCase(strFormat)
                Case "ac3"

                    Dim Sr As StreamReader = txtFileLoad.OpenText
                    ' Swaps the audio file name appendStr & ".mp2" for appendStr & ".ac3".
                    txtCorrectVideoExtension = Sr.ReadToEnd.Replace(appendStr & LCase(".mp2"), appendStr & ".ac3")
                    ' The self-closing CurrentFiles element is replaced, ignoring case, by one
                    ' holding a currentAudioFiles entry with refAudioFiles="1".
                    txtCorrectVideoExtension = Replace(txtCorrectVideoExtension, oCurrentFiles, nCurrentFiles, 1, -1, CompareMethod.Text)
                    Sr.Close()
                Case "mp2"

                    Dim Sr As StreamReader = txtFileLoad.OpenText
                    ' For mp2 the audio reference becomes appendStr & ".mpa".
                    txtCorrectVideoExtension = Sr.ReadToEnd.Replace(appendStr & LCase(".mp2"), appendStr & ".mpa")
                    txtCorrectVideoExtension = Replace(txtCorrectVideoExtension, oCurrentFiles, nCurrentFiles, 1, -1, CompareMethod.Text)
                    Sr.Close()
                Case Else
                    ' Any other format (wav, or none) keeps the cut list's text as it is.
                    txtCorrectVideoExtension = File.ReadAllText(txtFileLoad.FullName)
            End Select


            ' The new text goes to a temp file first, which is then copied over the original path
            ' after the original is deleted.
            Dim Sw As StreamWriter = txtFileSave.CreateText
            Sw.Write(txtCorrectVideoExtension)
            Sw.Close()

            txtFileLoad.Delete()
            txtFileSave.CopyTo(txtFileLoad.FullName, True)
            txtFileSave.Delete()

        Catch err As Exception
            ' Errors are shown but not rethrown, so runComSkip finishes normally even when the cut
            ' list was not fixed.
            MsgBox(err.Message, MsgBoxStyle.Information, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes, from the top level of dirName, the files matching each enabled pattern. Nothing
    ''' happens unless chkDeleteLgs is checked.
    ''' </summary>
    Private Sub DeleteLogFiles(ByVal dirName As String)
        If chkDeleteLgs.Checked = False Then Return

        ' postDeleteFiles and postDeleteFilesChecked are paired by index, so both must have the
        ' same order and length.
        For i As Integer = 0 To postDeleteFiles.Count - 1
            If postDeleteFilesChecked(i) = True Then
                ' Patterns match only the top level of dirName. Matching files are deleted
                ' permanently, not sent to the recycle bin. FileIO.FileSystem is called itself, as
                ' Mono's My.Computer.FileSystem.DeleteFile with these options seeks a folder.
                Dim filesToDelete() As String = Directory.GetFiles(dirName, postDeleteFiles(i), SearchOption.TopDirectoryOnly)
                For j As Integer = 0 To filesToDelete.GetUpperBound(0)
                    FileIO.FileSystem.DeleteFile(filesToDelete(j), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns a job's step flags (bit 0 demux, bit 1 ad scan, bit 2 encode). DVD, MPEG2, demux and
    ''' ad-scan jobs read them from the row's check boxes; every other job type gives 4, encode
    ''' only.
    ''' </summary>
    Private Function GetJobType(ByVal dgRow As DataGridViewRow, Optional ByVal JobTypeShortCut As frameJobType = frameJobType.S_None) As SByte
        Dim returnFlag As SByte

        Select Case JobTypeShortCut
            Case Is = frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full _
                    , frameJobType.E_MPEG2, frameJobType.Q_Demutiplex, frameJobType.R_AdScan
                returnFlag = BinaryToByte(dgRow.Cells("Demux").Value, dgRow.Cells("- Ad(s)").Value, dgRow.Cells("Encode").Value)
            Case Is = frameJobType.F_MPEG4, frameJobType.H_iPod, frameJobType.I_PSP, frameJobType.J_FLV, _
                     frameJobType.K_YouTubeSD_Up, frameJobType.L_YouTubeHD_Up, frameJobType.M_YouTubeRaw_Up, frameJobType.N_GIF _
                     , frameJobType.O_MP3, frameJobType.P_AAC
                returnFlag = 4
            Case Else
                returnFlag = 4
        End Select

        Return returnFlag
    End Function

    ''' <summary>
    ''' Packs three booleans into a number from 0 to 7. CInt(True) is -1 in VB, so each value is
    ''' squared to get 1 or 0 before being written as a digit.
    ''' </summary>
    Private Function BinaryToByte(ByVal demuxBit0 As Boolean, ByVal adsBit1 As Boolean, ByVal EncodeBit2 As Boolean) As Byte
        Dim strVal As String
        Dim byteVal As Byte

        ' Digits run from encode to demux, e.g. encode True, ads False, demux True gives "101".
        strVal = CStr((CInt(EncodeBit2) ^ 2)) & CStr((CInt(adsBit1) ^ 2)) & CStr((CInt(demuxBit0) ^ 2))

        For i As Byte = 1 To Len(strVal)
            ' Reads the digits from the right with rising powers of two: for "101", 1·1 + 0·2 +
            ' 1·4 = 5.
            byteVal = byteVal + (Mid(strVal, Len(strVal) - i + 1, 1)) * 2 ^ (i - 1)
        Next

        Return CByte(Math.Abs(CShort(byteVal)))
    End Function

    'Create the folder where the vob files will be located
    Private Sub makeDir(ByVal dirName As String, Optional ByVal IsWpdJob As Boolean = False)
        ' Creates MovieOutputDir for a job. The total-time stopwatch is paused while the user may
        ' be answering a dialog and restarted at the end; a cancel or a thrown error skips the
        ' restart.
        Try
            TotalTimeSw.Stop()
            ' dirName appears only in the prompt; the folder actually checked, deleted and created
            ' is MovieOutputDir.
            Dim msgboxText As String = "Directory " & addQuotes(dirName) & "already exists. Delete it?"

            'This will happen only if the user wants to overwrite files
            If chkOverWriteOn.Checked = True OrElse IsWpdJob Then
                If Directory.Exists(MovieOutputDir) Then
                    My.Computer.FileSystem.DeleteDirectory(MovieOutputDir, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                End If

                Directory.CreateDirectory(MovieOutputDir)

                'This will happen if the user wants to always be warned about existing dirs
            Else
                Select Case Directory.Exists(MovieOutputDir)
                    Case Is = False
                        'If directory doesn't exist just create it
                        Directory.CreateDirectory(MovieOutputDir)
                    Case Is = True
                        ' The question is shown through Invoke so the message box belongs to the
                        ' form's thread; the result comes back as Object and is cast.
                        Select Case CType(Me.Invoke(New DeleteMessageBox_Invoker(AddressOf DeleteMessageBox), msgboxText), Windows.Forms.DialogResult)
                            Case Is = Windows.Forms.DialogResult.Yes
                                My.Computer.FileSystem.DeleteDirectory(MovieOutputDir, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                                Directory.CreateDirectory(MovieOutputDir)
                            Case Is = Windows.Forms.DialogResult.No
                                ' "No" keeps the old folder and switches MovieOutputDir to a new
                                ' numbered folder.
                                Call AddNewfolder()
                            Case Is = Windows.Forms.DialogResult.Cancel
                                ' "Cancel" sets the shared stop flag, so later stages and
                                ' process_Change also stop.
                                processStoppedByUser = True
                                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
                        End Select
                End Select
            End If
            TotalTimeSw.Start()

        Catch ex As UnauthorizedAccessException
            ' Both access and I/O errors are wrapped as ffmpegOptionsException, which ffmpegEncode
            ' passes on as an options error.
            Throw New ffmpegOptionsException("mkDir error: " & ex.Message, ex)
        Catch ex As IO.IOException
            Throw New ffmpegOptionsException("mkDir error: " & ex.Message, ex)
        End Try
    End Sub

    'This function is called only here, it is used just to overcome the 
    'restrictuons of Invoke.  You can`t Call a Messagebox in an Invoke
    Private Function DeleteMessageBox(ByVal userMsg As String) As Windows.Forms.DialogResult
        Const msgboxButtons As MessageBoxButtons = MessageBoxButtons.YesNoCancel
        Const msgboxIcon As MessageBoxIcon = MessageBoxIcon.Question
        Const msgboxDefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1

        ' Button1 is Yes, so pressing Enter deletes the existing folder.
        Return MessageBox.Show(userMsg, "Folder already exist", msgboxButtons, msgboxIcon, msgboxDefaultButton)
    End Function

    ''' <summary>
    ''' Finds the first free numbered folder name and makes it the output folder, e.g. with "Out_1"
    ''' and "Out_2" present, MovieOutputDir becomes "Out_3". Every later path built from
    ''' MovieOutputDir then points there.
    ''' </summary>
    Private Sub AddNewfolder()
        Dim intNewName As Integer = 1
        Do While Directory.Exists(MovieOutputDir & "_" & intNewName)
            intNewName += 1
        Loop

        MovieOutputDir &= "_" & intNewName
        Directory.CreateDirectory(MovieOutputDir)
    End Sub

#End Region

End Class
