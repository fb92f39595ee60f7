' Processes every row of the DG1 job grid in turn. Each row's cells and its Options string are
' turned into ffmpeg argument fragments, and the number from GetJobType then picks the work: a
' demux, a comskip, an encode (possibly two passes), a move to a mass-storage or MTP device, or a
' YouTube upload. Per-row results are kept in form-level state (ActiveClipNum, ActiveJobType,
' MovieOutputDir, PassVideoInfo, SrcLengthInSecs, SecondPass, appendStr, flist) that other members
' read. Grid and label updates go through Invoke. The upload handlers are attached just before
' StartUpload, and CleanHouse removes them again.
Imports System.IO

Partial Friend Class MainFrm
    Inherits Form

    ''' <summary>
    ''' Takes the base output folder and runs each grid row to completion before moving to the next.
    ''' Errors are recorded on their own row, so a failing job does not stop the rows after it.
    ''' </summary>
    Private Sub RunJob(ByVal outputDir As String)

        For Each Job As DataGridViewRow In DG1.Rows

            ' The stop flag is checked only at the top of each row, so a stop request takes effect
            ' between jobs and the current job always finishes first.
            If processStoppedByUser Then
                BGW1_IsWorking = False
                Exit Sub
            End If

            'intialize
            Dim fullpath, Filename, strOption As String

            ' These cell reads and the path building below sit outside the Try, so an exception
            ' here leaves RunJob instead of being shown on the row.
            fullpath = Job.Cells("FullPath").Value.ToString
            Filename = Job.Cells("Filename").Value.ToString
            strOption = Job.Cells("Options").Value.ToString

            ActiveClipNum = CInt(Job.Cells("Clip").Value)
            ActiveClipName = Filename
            ' The cell text is converted through CType to the enum, which treats the string as a
            ' number, so the cell is expected to hold the numeric enum value.
            ActiveJobType = CType(Job.Cells("JobType").Value.ToString, frameJobType)
            ' Cleared for every row so that a DvdAuthorFw made for an earlier DVD job is not
            ' carried into this one; only the DVD cases below set it again.
            PassVideoInfo = Nothing

            ' The output folder is <outputDir>\<project>\<Filename>. For example, "D:\Out", "Proj"
            ' and "clip1" give D:\Out\Proj\clip1.
            MovieOutputDir = Path.GetFullPath(Path.Combine(outputDir, ActiveProjectName, Filename))

            Try

                ' Local files keep their path. YouTube and web links are first downloaded into the
                ' temp folder, and fullpath is replaced by the local copy, so every later step
                ' works on a file on disk.
                Select Case WhereIsThisFile(fullpath)
                    Case LinkType.D_LocalFile
                    Case LinkType.A_YouTube
                        'Need to download it
                        Dim appTempDir As String = GetAppTempDir(tempDirType.SavedToMySettings) 'Start with the temp dir
                        DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, "uploading to youtube "})
                        ' The downloaded copy is saved as the row's Filename with an .flv
                        ' extension.
                        fullpath = fileDownload(fullpath, Path.Combine(appTempDir, Filename & ".flv"))
                    Case LinkType.C_RemoteFile
                        'its a web file, download it.
                        Dim appTempDir As String = GetAppTempDir(tempDirType.SavedToMySettings) 'Start with the temp dir
                        DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, "Downloading Web File"})
                        ' Web files keep the file name taken from the URL by GetHttpFileName.
                        fullpath = fileDownload(fullpath, Path.Combine(appTempDir, GetHttpFileName(fullpath)))
                End Select

                Dim RunMsc As Boolean = False
                Dim RunMtp As Boolean = False
                Dim RunUtube As Boolean = False

                ''''''''''''''''''''''''''''''''''''''''''''''''
                'Get Options from Profile
                ''''''''''''''''''''''''''''''''''''''''''''''''

                Dim jobVformat As String = getInfoS(strOption, "vFormat:=", "±")
                Dim strVcodec As String = vCodecString(getInfoS(strOption, "vCodec:=", "±"))

                Dim CopyTimeStamps As String = getInfoS(strOption, "-copyts:=", "±")

                ' The device settings are read from the same Options string; an empty value means
                ' that key is not set in the profile.
                Dim mscPath As String = getInfoS(strOption, "MscDestPath:=", "±")
                Dim MtpID As String = getInfoS(strOption, "MtpDeviceID:=", "±")
                Dim MtpDestPath As String = getInfoS(strOption, "MtpDestPath:=", "±")
                Dim MtpFriendlyName As String = getInfoS(strOption, "MtpDeviceName:=", "±")

                ' Mass storage wins when a path is set and its root drive exists. Both flags are
                ' still False here, so this branch sets RunMsc to True and RunMtp stays False. MTP
                ' is used only when the device ID is numeric and a destination path is set.
                If mscPath <> "" AndAlso IO.Directory.Exists(IO.Directory.GetDirectoryRoot(mscPath)) Then
                    RunMsc = Not RunMtp
                ElseIf MtpID <> "" AndAlso IsNumeric(MtpID) AndAlso MtpDestPath <> "" Then
                    RunMtp = Not RunMsc
                End If

                ' The YouTube fields are read with a different terminator from the other keys.
                Dim utubeTitle As String = getInfoS(strOption, "uTubeTitle:=", "~±Ç")
                Dim utubeDescription As String = getInfoS(strOption, "uTubeDescription:=", "~±Ç")
                Dim utubeCategory As String = getInfoS(strOption, "uTubeCategory:=", "~±Ç")
                Dim utubeKeywords As String = getInfoS(strOption, "uTubeKeywords:=", "~±Ç")
                Dim utubeUsername As String = getInfoS(strOption, "uTubeUsername:=", "~±Ç")

                ' An upload is planned only when both a title and a description are present; the
                ' category, keywords and user name may be empty.
                If utubeTitle <> "" Then
                    If utubeDescription <> "" Then
                        RunUtube = True
                    End If
                End If

                ' RunAnyExtension is passed to ffmpegEncode for case 4. Runffmpeg equals RunMtp
                ' and only picks the flist message below.
                Dim RunAnyExtension As Boolean = RunMtp OrElse RunMsc OrElse RunUtube

                Dim Runffmpeg As Boolean = RunMtp

                ' A numeric -async value becomes an ffmpeg switch, for example "1" gives "-async
                ' 1"; anything else is dropped. strOption is then rebuilt from the -copyts value
                ' and this switch, for example "-copyts -async 1". From then on it no longer holds
                ' the profile text.
                Dim timeStmpStartSecs As String = getInfoS(strOption, "-async:=", "±")
                If Not IsNumeric(timeStmpStartSecs) Then
                    timeStmpStartSecs = ""
                Else
                    timeStmpStartSecs = "-async " & timeStmpStartSecs
                End If

                'customize command by profiles
                strOption = Trim(CopyTimeStamps & " " & timeStmpStartSecs)

                Dim Dest As String
                Dim jobDir As DirectoryInfo
                Dim ProjectDir As DirectoryInfo

                ''''''''''''''''''''''''''''''''''''''''''''''''
                'Start Processing
                ''''''''''''''''''''''''''''''''''''''''''''''''

                If ActiveJobType <> frameJobType.M_YouTubeRaw_Up Then
                    ' flist records where each non-upload result ends up: a device message for
                    ' MTP, or the output folder. Upload jobs add nothing here, because UploadDone
                    ' adds the video URL instead.
                    If Runffmpeg Then
                        flist.Add(String.Format("File '{0}' transferred to device: {1} - {2}", Filename, MtpID, MtpFriendlyName))
                    ElseIf Not RunUtube Then
                        'use default sending to final output destination 
                        flist.Add(MovieOutputDir)
                    End If

                    Dim strVBitRate As String
                    Dim strBitRate As String = ""
                    Dim strResolution As String
                    Dim strCropPad As String
                    Dim strHiQ As String
                    Dim strDIL As String

                    ' All encoder settings come from named grid columns; every cell must hold a
                    ' value, since .Value.ToString is called on each.
                    strVBitRate = Job.Cells("BR(v)").Value.ToString
                    strResolution = Job.Cells("Resolution").Value.ToString
                    strCropPad = Job.Cells("CropPadSize").Value.ToString
                    strHiQ = Job.Cells("Hi-Q").Value.ToString
                    strDIL = Job.Cells("DIL").Value.ToString

                    'get remaining settimgs needed per profile
                    Dim strDoublePass As String = Job.Cells("2-Pass").Value.ToString

                    Dim str_AR As String 'Aspect Ratio
                    str_AR = Job.Cells("AR").Value.ToString
                    ' A ratio written as a decimal loses its ":1" suffix, so "1.78:1" becomes
                    ' "1.78". "16:9" fails the numeric test on its first four characters and is
                    ' passed through unchanged.
                    If str_AR.Length >= 4 Then
                        If IsNumeric(str_AR.Substring(0, 4)) Then
                            str_AR = str_AR.Replace(":1", "")
                        End If
                    End If

                    Dim strAspect As String = " -aspect " & str_AR & Space(1)

                    Dim strFPS As String = Job.Cells("FPS").Value.ToString
                    Dim strFPS_part As String = String.Format("-r {0}", strFPS)
                    Dim strSDtype As frameJobType = ActiveJobType
                    Dim strDur As String = Job.Cells("DUR").Value.ToString
                    ' The clip length is rounded to one decimal, for example 12.34 gives 12.3, and
                    ' is passed to pDurationInSec below.
                    Dim strDurInSecs As Double = CDbl(Math.Round(CDec(Job.Cells("ClipDurInSecs").Value), 1))
                    ' "-" means the whole clip, so no -t switch is added. Any other value is
                    ' passed as the -t length, padded with spaces on both sides.
                    If strDur = "-" Then
                        strDur = ""
                    Else
                        strDur = " -t " & strDur & Space(1)
                    End If
                    Dim strGOP As String = " -g " & Job.Cells("GOP").Value.ToString & Space(1)
                    Dim strCh As String = " -ac " & Job.Cells("CHs").Value.ToString & Space(1)
                    Dim strABitrate As String = " -ab " & Job.Cells("BR(a)").Value.ToString & "k" & Space(1)

                    Dim strAcodec As String = aCodecString(LCase(Job.Cells("Codec").Value.ToString))
                    Dim strACodecNotLong As String = Job.Cells("Codec").Value.ToString.ToLower
                    Dim strHz As String = " -ar " & Job.Cells("KHz").Value.ToString & Space(1)

                    ' Only the exact text "True" enables "-mbd 2"; any other value turns it off.
                    If strHiQ = "True" Then
                        strHiQ = "-mbd 2"
                    Else : strHiQ = ""
                    End If
                    ' The three known deinterlace settings map to ffmpeg flags. Any other text
                    ' stays in strDIL unchanged and goes into the command as it is.
                    If strDIL = "Off" Then strDIL = ""
                    If strDIL = "On TFF" Then strDIL = " -flags +ilme+ildct -deinterlace -top 1 "
                    If strDIL = "On BFF" Then strDIL = " -flags +ilme+ildct -deinterlace -top 0 "


                    ''''''''''''''''''''''''''''''''''''''''''
                    ' Determine variables and code strings.
                    '''''''''''''''''''''''''''''''''''''''''
                    Dim strPass As String = ""
                    ' The quoted output path also serves as the pass log file name, so both passes
                    ' of a two-pass encode share one log.
                    Dim strOut As String = AddQuotes(IO.Path.Combine(MovieOutputDir, Filename))

                    ' "True" starts pass one and sets strPass to "P1"; the encode cases later
                    ' compare strDoublePass against this exact string to decide whether a second
                    ' pass is due.
                    If strDoublePass = "False" Then strDoublePass = ""
                    If strDoublePass = "True" Then
                        strDoublePass = " -pass 1 -passlogfile " & strOut & Space(1)
                        strPass = "P1"
                    End If

                    ' Bitrate text maps as follows: "Same Quality" gives -sameq, and "1:1 Copy" is
                    ' kept as it is so that the checks after the Select can switch to stream copy.
                    ' Non-numeric text gives nothing. Values from 2 to 31 are a quantizer, so "5"
                    ' gives "-qscale 5"; larger values are kbit/s, so "1500" gives "-b 1500k".
                    If strVBitRate.Contains("Same Quality") Then
                        strBitRate = "-sameq"
                        GoTo ItIsDone
                    End If

                    If strVBitRate.Contains("1:1 Copy") Then 'copy input bitrate.
                        strBitRate = strVBitRate
                        GoTo ItIsDone
                    End If

                    If IsNumeric(strVBitRate) = False Then GoTo ItIsDone

                    If CDbl(strVBitRate) >= 2 And CDbl(strVBitRate) <= 31 Then
                        strBitRate = String.Format("-qscale {0}", strVBitRate)
                    Else
                        strBitRate = String.Format("-b {0}k", strVBitRate)
                    End If
                    GoTo ItIsDone

' Reached only by GoTo after a first pass, and then falls through into ItIsDone to rebuild the
' whole command with the pass-2 switches. Numeric quantizers gain a 1000k value here, so "5" gives
' "-qscale 5 -b 1000k". "1:1 Copy" and non-numeric text leave strBitRate as it was in the first
' pass.
ItIsNotDone:

                    Dim strBitRateCeil As String = "-b 9000k"
                    Dim strBufferSize As String = "-b 1000k"

                    If strVBitRate.Contains("Same Quality") Then
                        strBitRate = String.Format("-sameq {0}", strBitRateCeil)
                    ElseIf IsNumeric(strVBitRate) Then
                        If CDbl(strVBitRate) >= 2 And CDbl(strVBitRate) <= 31 Then
                            strBitRate = String.Format("-qscale {0} {1}", strVBitRate, strBufferSize)
                        Else
                            strBitRate = String.Format("-b {0}k", strVBitRate)
                        End If
                    End If

' Everything from here down to the GetJobType Select is rebuilt on every pass.
ItIsDone:

                    Dim strAudio As String = ""
                    Dim strVideo As String = ""
                    Dim strTargetStandard As String = ""

                    ' Only the DVD and MPEG-2 job types get a -target preset; the other types
                    ' leave this empty.
                    Select Case strSDtype
                        Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full
                            strTargetStandard = "-target ntsc-dvd"
                        Case frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                            strTargetStandard = "-target pal-dvd"
                        Case frameJobType.E_MPEG2
                            strTargetStandard = "-target dvd"
                    End Select

                    'set up new movie info object 'rr'
                    Dim rr As New ffmpegInfo(fullpath)


                    'fix len problem caused by ffmpeg
                    SrcLengthInSecs = rr.pDurationInSec(strDurInSecs)

                    ' For demux the audio stream is named by the row's Codec cell when the source
                    ' has audio. The Demultiplex case below replaces it with the format detected
                    ' in the file.
                    Dim streamToDemux As String
                    If rr.HasAudio Then
                        streamToDemux = strACodecNotLong
                    Else
                        streamToDemux = ""
                    End If

                    'Selects case for desired video output
                    Select Case strSDtype
                        ' The NTSC/PAL label depends on enum order: every type below C_PAL_Wide
                        ' counts as NTSC. The DVD author data is created only for a single-pass
                        ' job or during pass two.
                        Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full 'NTSC-/PAL-(Wide)(Full)
                            strVideo = VideoString(strTargetStandard, strFPS_part, strAspect, strGOP, strDIL, strHiQ, strDoublePass, strBitRate, strCropPad, strDur, "")
                            strAudio = strAcodec & strABitrate & strHz & strCh & strOption & " -y "
                            If strPass = "" OrElse strPass = "P2" Then
                                PassVideoInfo = New DvdAuthorFw(Filename, strResolution, str_AR, If(strSDtype < frameJobType.C_PAL_Wide, "NTSC", "PAL"))
                            End If
                        Case frameJobType.E_MPEG2
' Also reached from Case Else when the video codec string names mpeg2video or mpeg1video.
case4:
                            strVideo = VideoString(strTargetStandard, strFPS_part, strAspect, strGOP, strDIL, strHiQ, strDoublePass, strBitRate, strCropPad, strDur, "")
                            strAudio = strAcodec & strABitrate & strHz & strCh & strOption & " -y "
                        Case frameJobType.J_FLV, frameJobType.K_YouTubeSD_Up
                            ' FLV and YouTube SD leave out the aspect, GOP, deinterlace and
                            ' high-quality options.
                            strVideo = VideoString("-f flv", strFPS_part, "", "", "", "", strDoublePass, strBitRate, strCropPad, strDur, "")
                            strAudio = strAcodec & strABitrate & strHz & strCh & strOption & " -y "
                        Case frameJobType.N_GIF 'animated gif
                            ' GIF output drops audio and never runs two passes, since
                            ' strDoublePass is not passed.
                            strVideo = VideoString("-pix_fmt rgb24 -loop_output 0 -f gif", strFPS_part, "", "", "", "", "", strBitRate, strCropPad, strDur, "")
                            strAudio = " -an -y "
                        Case frameJobType.O_MP3
                            strVideo = " -vn "
                            ' Audio-only output carries the duration in the audio part, because
                            ' there is no video part, and it leaves out the -copyts/-async
                            ' options.
                            strAudio = String.Format(" -f mp3 -title {0} ", Mods.addQuotes(Filename)) & strAcodec & strABitrate & strHz & strCh & strDur & " -y "
                        Case frameJobType.P_AAC
                            strVideo = " -vn "
                            strAudio = String.Format(" -f aac -title {0} ", Mods.addQuotes(Filename)) & strAcodec & strABitrate & strHz & strCh & strDur & " -y "
                        Case frameJobType.G_SamsungSVI 'avi samsung
                            strVideo = VideoString(avFormatString(jobVformat), strFPS_part, "", "", "", strHiQ, strDoublePass, strBitRate, strCropPad, strDur, strVcodec)
                            strAudio = strAcodec & strABitrate & strHz & strCh & strOption & " -y "
                        Case frameJobType.F_MPEG4, frameJobType.L_YouTubeHD_Up ' generic mpeg4 .avi or .m4v  or youtubeHD.mp4
' Also reached from Case Else when the video codec string contains mpeg4.
case5:
                            strVideo = VideoString(avFormatString(jobVformat), strFPS_part, "", "", "", strHiQ, strDoublePass, strBitRate, strCropPad, strDur, strVcodec)
                            strAudio = strAcodec & strABitrate & strHz & strCh & strOption & " -y "
                        Case frameJobType.Q_Demutiplex 'demultiplex
                            ' Demultiplex builds no encoder strings, so strAVOptions stays empty
                            ' for it.
                            streamToDemux = rr.GetAudioFormat(True).ToLower
                        Case Else
                            ' The order of these tests matters only for codec strings that match
                            ' more than one name. A codec matching none leaves both strings empty.
                            If strVcodec.Contains("mpeg2video") Then
                                GoTo case4
                            ElseIf strVcodec.Contains("mpeg1video") Then
                                GoTo case4
                            ElseIf strVcodec.Contains("mpeg4") Then
                                GoTo case5
                            End If
                    End Select

                    ' When the copy marker reached these strings through strBitRate or the audio
                    ' codec, the whole part is replaced by a stream copy, with the video side
                    ' forced to the DVD target.
                    If strVideo.Contains("1:1 Copy") Then
                        strVideo = String.Format(" {0} -vcodec copy ", "-target dvd")
                    End If
                    If strAudio.Contains("1:1 Copy") Then
                        strAudio = " -acodec copy -y "
                    End If

                    Dim strAVOptions As String = ""
                    ' Options are combined by the streams the source actually has. A source with
                    ' neither audio nor video gives an empty option string.
                    If rr.HasAudioAndVideo Then
                        strAVOptions = strVideo & strAudio
                    ElseIf rr.HasVideo Then
                        strAVOptions = strVideo & " -an "
                    ElseIf rr.HasAudio Then
                        strAVOptions = " -vn " & strAudio
                    End If

                    ' The row status shows the current pass label: empty, "P1" or "P2".
                    Me.DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, strPass})

                    If Not File.Exists(fullpath) Then
                        Throw New System.IO.FileNotFoundException
                    End If

                    ' GetJobType's number picks the work: 0 skips the row, 1 demuxes, 2 and 3 run
                    ' comskip then demux, and 4 encodes and delivers. 5 encodes then demuxes, 6
                    ' and 7 encode, run comskip, then demux, and any other value skips the row.
                    ' Every case except 4 leaves through Continue For and reports its own result,
                    ' so the OK marking at the bottom applies only to case 4 and uploads.
                    Select Case GetJobType(Job, strSDtype)

                        Case 0
                            Continue For
                        Case 1
                            ' The job folder is created before the demux writes into it.
                            If FileTypeOk(fullpath, DemuxFileTypes) Then
                                makeDir(Filename, False)
                                runDemux(fullpath, streamToDemux, RTrim(strDur))
                                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), New Object() {"Demux", Job})
                            Else
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), New Object() {"Demux", Job})
                            End If
                            Continue For

                        Case 2, 3
                            ' appendStr is blanked while comskip runs and restored before the
                            ' demux, so only the demux sees it; a refused or failed row restores
                            ' it too. The cut list names the audio format that the demux writes.
                            Dim s_appendStr As String = appendStr
                            appendStr = ""

                            If FileTypeOk(fullpath, ComskipFileTypes) Then
                                Try
                                    makeDir(Filename, False)
                                    runComSkip(fullpath, streamToDemux)
                                Finally
                                    appendStr = s_appendStr
                                End Try
                                runDemux(fullpath, streamToDemux, "")
                                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), New Object() {"Comskip", Job})
                            Else
                                appendStr = s_appendStr
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), New Object() {"Comskip", Job})
                            End If
                            Continue For

                        Case 4  ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            'Encoding/Re-encoding/Demuxing
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                            If FileTypeOk(fullpath, srcFileTypes) = False Then
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), New Object() {"Re-encode", Job})
                                Continue For

                            Else
                                ' After pass one, strDoublePass is switched to pass two and
                                ' SecondPass is set, and control jumps back to rebuild the command
                                ' and run this same case again. On the second run the comparison
                                ' fails, so delivery follows. For example, 2-Pass "True" gives a
                                ' P1 encode, a P2 encode, then the move.
                                Dest = ffmpegEncode(strAVOptions, fullpath, Filename, RunAnyExtension, jobVformat)
                                If strDoublePass = " -pass 1 -passlogfile " & strOut & Space(1) Then
                                    strDoublePass = " -pass 2 -passlogfile " & strOut & Space(1)
                                    SecondPass = True
                                    strPass = "P2"

                                    GoTo ItIsNotDone

                                Else
                                    ' The job folder is MovieOutputDir and the project folder is
                                    ' its parent. After a device move both are tidied by
                                    ' JobDirCleanUp.
                                    jobDir = New DirectoryInfo(MovieOutputDir)
                                    ProjectDir = jobDir.Parent

                                    If RunMsc Then
                                        ' The encoded file keeps its name in the mass-storage
                                        ' destination folder.
                                        WpdMscMove(Dest, IO.Path.Combine(mscPath, IO.Path.GetFileName(Dest)))
                                        JobDirCleanUp(jobDir, ProjectDir)
                                    ElseIf RunMtp Then
                                        WpdMtpMove(AddQuotes(Dest), CInt(MtpID), MtpDestPath)
                                        JobDirCleanUp(jobDir, ProjectDir)
                                    ElseIf RunUtube Then
                                        ' Jumps into the upload block with Dest and the folders
                                        ' already set, skipping the raw-upload assignments, so the
                                        ' encoded file is uploaded and its folders are cleaned
                                        ' afterwards.
                                        GoTo RunYouTube
                                    End If

                                End If
                            End If

                        Case 5

                            If FileTypeOk(fullpath, srcFileTypes) = False Then
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), New Object() {"Re-encode/Demux", Job})
                                Continue For
                            Else
                                ffmpegEncode(strAVOptions, fullpath, Filename, False, "")

                                If strDoublePass = " -pass 1 -passlogfile " & strOut & Space(1) Then
                                    strDoublePass = " -pass 2 -passlogfile " & strOut & Space(1)
                                    SecondPass = True
                                    strPass = "P2"

                                    GoTo ItIsNotDone
                                End If

                                DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, ""})

                                ' The demux reads the encoded result at a path built from Filename
                                ' with an .mpg extension in the job folder, not from any value
                                ' returned by ffmpegEncode.
                                Dim Src As String = IO.Path.Combine(MovieOutputDir, changeFileNameExt(Filename, ".mpg"))

                                runDemux(Src, streamToDemux, "")

                                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), New Object() {"Re-encode/Demux", Job})
                                Continue For
                            End If

                        Case 6, 7

                            If FileTypeOk(fullpath, srcFileTypes) = False Then
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), New Object() {"Re-encode/Comskip", Job})
                                Continue For
                            Else
                                ffmpegEncode(strAVOptions, fullpath, Filename, False, "")

                                If strDoublePass = " -pass 1 -passlogfile " & strOut & Space(1) Then
                                    strDoublePass = " -pass 2 -passlogfile " & strOut & Space(1)
                                    SecondPass = True
                                    strPass = "P2"

                                    GoTo ItIsNotDone
                                End If

                                Dim Src As String = IO.Path.Combine(MovieOutputDir, changeFileNameExt(Filename, ".mpg"))
                                DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, ""})

                                ' Comskip on the encoded file is given the Codec cell's name,
                                ' while the demux uses streamToDemux.
                                runComSkip(Src, strACodecNotLong)
                                runDemux(Src, streamToDemux, "")
                                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), New Object() {"Re-encode/Comskip", Job})
                                Continue For
                            End If

                        Case Else
                            Continue For

                    End Select

                Else
                    ' A raw upload sends the source file as it is. Both folders are Nothing, so no
                    ' cleanup follows the upload.
                    Dest = fullpath
                    jobDir = Nothing
                    ProjectDir = Nothing
RunYouTube:

                    Dim uTube As New YouTube.Uploader(utubeTitle, utubeDescription, utubeCategory, utubeKeywords, Dest, utubeUsername, Me)

                    ' When not authorized (e.g. the sign-in server cannot be reached), nothing is
                    ' uploaded and the row is marked with the error.
                    If uTube.IsAuthorized() Then
                        ' Handlers are attached only after authorization succeeds, and CleanHouse
                        ' detaches them once the uploader raises OnCleanup.
                        AddHandler uTube.OnProgress, AddressOf UploadProgress
                        AddHandler uTube.OnUploadDone, AddressOf UploadDone
                        AddHandler uTube.OnRetrieveURl, AddressOf GetUrl
                        AddHandler uTube.OnCleanup, AddressOf CleanHouse

                        DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, ""})
                        lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), New Object() {"U"})
                        uTube.StartUpload(YouTube.Uploader.StartMode.Synchronous)
                        ' Uses And, not AndAlso, but the outcome is the same: cleanup runs unless
                        ' both folders are Nothing, which holds only for a raw upload.
                        Dim isAnythingThere As Boolean = Not (IsNothing(jobDir) And IsNothing(ProjectDir))
                        If isAnythingThere Then JobDirCleanUp(jobDir, ProjectDir)
                    Else
                        ' A failed authorization becomes an UploadException, which the first Catch
                        ' writes onto the row.
                        Throw New YouTube.Uploader.UploadException(YouTube.Uploader.msgNG)
                    End If

                End If
                ' Reached only by case 4 and by uploads, both of which are reported here as a
                ' successful "Re-encode".
                DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), New Object() {Job, ""})
                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), New Object() {"Re-encode", Job})

            Catch ex As Exception When TypeOf (ex) Is UnauthorizedAccessException OrElse _
                                       TypeOf (ex) Is FileNotFoundException OrElse _
                                       TypeOf (ex) Is ffmpegOptionsException OrElse _
                                       TypeOf (ex) Is IO.IOException OrElse _
                                       TypeOf (ex) Is InvalidOperationException OrElse _
                                       TypeOf (ex) Is ArgumentException OrElse _
                                       TypeOf (ex) Is YouTube.Uploader.UploadException OrElse _
                                       TypeOf (ex) Is Net.WebException
                ' The listed exception types show their own message on the row. Invoke needs a
                ' created handle, so the grid is checked before the error is written. In both
                ' Catch blocks the loop then goes on to the next row.
                If DG1 IsNot Nothing Then
                    If DG1.IsHandleCreated Then DG1.Invoke(New DG_ErrorInvoker(AddressOf DG_Error), New Object() {ex.Message, Job})
                End If
            Catch ex As Exception
                Dim errMsg As String
                ' Unexpected errors show a generic text unless the user stopped the run, in which
                ' case the exception message is shown.
                If processStoppedByUser Then
                    errMsg = ex.Message
                Else

                    errMsg = "Job Error Occurred"
                End If
                If DG1 IsNot Nothing Then
                    If DG1.IsHandleCreated Then DG1.Invoke(New DG_ErrorInvoker(AddressOf DG_Error), New Object() {errMsg, Job})
                End If
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Deletes the job folder with all its contents, then deletes the project folder only when it
    ''' has no subfolders left; files directly inside it do not count. Both arguments must be
    ''' non-Nothing.
    ''' </summary>
    Private Sub JobDirCleanUp(ByVal JobDir As DirectoryInfo, ByVal ProjectDir As DirectoryInfo)
        JobDir.Delete(True)
        If ProjectDir.GetDirectories.Length <= 0 Then ProjectDir.Delete(True)
    End Sub

    Private Sub GetUrl()
        ' Shows the wait message while the uploader retrieves the video URL; the matching EndWait
        ' is in CleanHouse.
        StartWait("Please wait...Retrieving video URL")
    End Sub

    ''' <summary>
    ''' The percentage is applied only while it fits the progress bar's Maximum. Byte counts are
    ''' shown in units of 1000, so 2,500,000 bytes shows as 2500. After a stop request the next
    ''' progress event cancels the uploader instead of updating the display.
    ''' </summary>
    Private Sub UploadProgress(ByVal sender As Object, ByVal e As YouTube.Uploader.YouTubeUploadEventsArgs)
        If Not processStoppedByUser Then
            If e.PercentDone <= PGB1.Maximum Then
                PGB1.Value = CInt(e.PercentDone)
                Me.lblProgramData.Text = String.Format("Uploading file:  {0} KBs of {1} KBs", e.TotalBytesSent / 1000, e.TotalBytesToSend / 1000)
                Me.lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(e.SecsRemaining).ToString
            End If
        Else
            Dim s As YouTube.Uploader = CType(sender, YouTube.Uploader)
            s.Cancel()
        End If
    End Sub

    ''' <summary>
    ''' The URL that goes into flist depends on the row's job type. YouTube HD gets the
    ''' "&amp;&amp;fmt=18" suffix appended, and any other type adds nothing.
    ''' </summary>
    Private Sub UploadDone(ByVal sender As Object, ByVal e As YouTube.Uploader.YouTubeUploadDoneEventArgs)
        Select Case ActiveJobType
            Case frameJobType.M_YouTubeRaw_Up, frameJobType.K_YouTubeSD_Up
                flist.Add(e.VideoUrl)
            Case frameJobType.L_YouTubeHD_Up
                flist.Add(e.VideoUrl & "&&fmt=18")
        End Select
    End Sub

    ''' <summary>
    ''' Ends the wait display, then removes each handler that RunJob attached to this uploader.
    ''' </summary>
    Private Sub CleanHouse(ByVal sender As Object)
        EndWait()
        Dim uTube As YouTube.Uploader = CType(sender, YouTube.Uploader)
        RemoveHandler uTube.OnProgress, AddressOf UploadProgress
        RemoveHandler uTube.OnUploadDone, AddressOf UploadDone
        RemoveHandler uTube.OnRetrieveURl, AddressOf GetUrl
        RemoveHandler uTube.OnRetrieveURl, AddressOf GetUrl
        RemoveHandler uTube.OnCleanup, AddressOf CleanHouse
    End Sub


End Class
