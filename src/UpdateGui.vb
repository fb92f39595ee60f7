Imports Microsoft.VisualBasic.FileIO
Imports KissDejaVu.Data
Imports KissDejaVu.Versioning

''' <summary>
''' Checks for a newer version and downloads it, driven by the buttons in order: Check, then Save
''' As, then Download. Only Check is enabled after load, since Save As and Download read Reader,
''' which the check creates.
''' </summary>
Public Class UpdateGui
    ''' <summary>
    ''' Set by btnDownload_Click; while it is still Nothing, btnCancel_Click does nothing.
    ''' </summary>
    Dim download As FileDownloader
    ''' <summary>
    ''' Assigned only when the chosen folder exists; DownloadDone moves the finished temp file to
    ''' this path.
    ''' </summary>
    Dim SaveAs As String
    ''' <summary>
    ''' The file the downloader writes into; DownloadDone moves it to SaveAs on success and deletes
    ''' it on failure.
    ''' </summary>
    Dim FileInfoTemp As System.IO.FileInfo
    ''' <summary>
    ''' Built inside GetOnlineVersion on a worker thread; later clicks reuse it for the download URI
    ''' and change log.
    ''' </summary>
    Dim Reader As DataReader

#Region " Download Methods "
    ''' <summary>
    ''' While the transfer runs, Cancel is the only enabled button and the progress labels are
    ''' enabled.
    ''' </summary>
    Private Sub DownloadStarted()

        EnableButtons(False, False, False, True)
        EnableControls = True

    End Sub
    Private Function ftpAddress() As String
        Return My.Settings.sUpdateFtpFolder
    End Function
    ''' <summary>
    ''' Detaches the three handlers that btnDownload_Click attached, so the next download's new
    ''' FileDownloader starts with a fresh set.
    ''' </summary>
    Private Sub DownloadDone(ByVal sender As Object, ByVal e As FileDownloader.DownloadDoneEventArgs)
        Dim fd As FileDownloader = DirectCast(sender, FileDownloader)

        'Always remove from memory
        RemoveHandler fd.OnProgress, AddressOf DataReceived
        RemoveHandler fd.OnDownloadDone, AddressOf DownloadDone
        RemoveHandler fd.DownloadStarted, AddressOf DownloadStarted

        ' Returns the buttons to the after-load state, so another download needs a new Check
        ' before Save As is enabled again.
        EnableButtons(True, False, False, False)
        EnableControls = False

        If e.DownloadSuccessful Then

            Dim strMsg As String = String.Format("Close {0} and begin the installation process", My.Application.Info.ProductName)
            Dim rsltBox As DialogResult = MessageBox.Show(strMsg, "Install", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' The move runs whatever the answer is, and the True argument overwrites any existing
            ' file at SaveAs.
            My.Computer.FileSystem.MoveFile(FileInfoTemp.FullName, SaveAs, True)

            Select Case rsltBox
                Case Windows.Forms.DialogResult.Yes
                    ProcessStarter(SaveAs)
                    End
                Case Windows.Forms.DialogResult.No
                    Me.Close()
                ' A Yes/No box returns only Yes or No, so this branch is not reached.
                Case Else

            End Select


        Else
            ' Only the temp file is removed; SaveAs keeps whatever was there before.
            FileInfoTemp.Delete()
        End If

    End Sub

    Private Sub DataReceived(ByVal e As FileDownloader.DownloadEventsArgs)

        ' PercentDone goes straight into the bar, so it must stay within the bar's Minimum to
        ' Maximum range, or the assignment throws.
        ProgressBar1.Value = e.PercentDone

        lblName.Text = String.Format("Downloading: {0}", e.Filename)
        ' Dividing by 1000 with / gives a Double, so 2,501,500 bytes show as 2501.5 KBs.
        lblStats.Text = String.Format("Stats: {0} KBs of {1} KBs @ {2} KB/s", (e.TotalBytesReceived / 1000), _
                                                                              (e.TotalBytesToReceive / 1000), _
                                                                              e.TransRate)

        ' A SecsRemaining of 125 shows as 00:02:05.
        lblTimeLeft.Text = String.Format("Time Remaining: {0}", TimeSpan.FromSeconds(e.SecsRemaining).ToString)

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        If download Is Nothing Then Exit Sub

        Dim strMsg As String = "Are you sure"
        Dim rsltBox As DialogResult = MessageBox.Show(strMsg, "Cancel Download", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If rsltBox = Windows.Forms.DialogResult.Yes Then
            download.Abort()
            MessageBox.Show("Download was canceled by user", "Cancel", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.Close()
        Else
            Exit Sub
        End If

    End Sub
    Private Sub btnSaveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        Dim SaveToDialog As New SaveFileDialog()
        Dim httpFileName As String

        ' Suggests the file name taken from the download URI as the default name.
        Dim dataITem As KissDejaVu.Data.DataItem = Reader.GetDataItem(Data.DataItem.ItemIDs.ProductDownloadUri)
        httpFileName = GetHttpFileName(dataITem.Value)

        With SaveToDialog
            .Title = "Select Download Location for Update"
            .Filter = "Update (*.msi)|*.msi"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .RestoreDirectory = True
            .FileName = httpFileName
            ' The dialog result is not checked; the decision below rests only on whether the
            ' folder of .FileName exists.
            .ShowDialog(Me)

            Try

                ' An invalid path makes GetDirectoryName throw, and the Catch then leaves Download
                ' disabled.
                If IO.Directory.Exists(IO.Path.GetDirectoryName(.FileName)) Then
                    EnableButtons(True, True, True, False)
                    SaveAs = .FileName
                Else
                    EnableButtons(True, False, False, False)
                End If

            Catch ex As Exception
                EnableButtons(True, False, False, False)

            End Try
        End With
    End Sub
    ''' <summary>
    ''' The arguments follow the button order Check, Save As, Download, Cancel; here the SaveAs
    ''' parameter hides the SaveAs field.
    ''' </summary>
    Private Sub EnableButtons(ByVal Check As Boolean, ByVal SaveAs As Boolean, ByVal DownloadEnabled As Boolean, ByVal Cancel As Boolean)

        btnCheck.Enabled = Check
        btnSaveAs.Enabled = SaveAs
        btnDownload.Enabled = DownloadEnabled
        btnCancel.Enabled = Cancel

    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        Dim dataITem As KissDejaVu.Data.DataItem = Reader.GetDataItem(Data.DataItem.ItemIDs.ProductDownloadUri)

        ' GetTempFileName creates an empty file on disk and returns its path.
        FileInfoTemp = New System.IO.FileInfo(My.Computer.FileSystem.GetTempFileName())

        download = New FileDownloader(dataITem.Value, FileInfoTemp.FullName, New System.Net.NetworkCredential("USERNAME", "PASSWORD"))

        download.CacheType = Net.Cache.RequestCacheLevel.Revalidate
        ' The handlers are attached before StartAsync, so the first events of the transfer are
        ' caught.
        AddHandler download.OnProgress, AddressOf DataReceived
        AddHandler download.OnDownloadDone, AddressOf DownloadDone
        AddHandler download.DownloadStarted, AddressOf DownloadStarted
        download.StartAsync(Me)

    End Sub
#End Region

#Region " GUI Element Manipulation"
    Private WriteOnly Property EnableControls() As Boolean
        Set(ByVal value As Boolean)
            Dim lbls() As Control = {lblName, lblStats, lblTimeLeft}

            For Each ctrl As Control In lbls
                ctrl.Enabled = value
            Next
        End Set
    End Property
    ''' <summary>
    ''' The value is inverted: True hides the labels, so StartWait can show WaitCtrl1 in their
    ''' place.
    ''' </summary>
    Private WriteOnly Property HideControls As Boolean
        Set(value As Boolean)
            Dim lbls() As Control = {lblName, lblStats, lblTimeLeft}

            For Each ctrl As Control In lbls
                ctrl.Visible = Not value
            Next
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Lets btnCheck_Click run GetOnlineVersion through BeginInvoke, off the UI thread.
    ''' </summary>
    Public Delegate Function GetOnlineVersion_Invoker() As Version
    Public Function GetOnlineVersion() As Version

        ' Each check replaces Reader, so the download URI and change log always come from the
        ' latest Update.xml read.
        Reader = New KissDejaVu.Data.DataReader(New KissDejaVu.Data.ftpServer(ftpAddress, "Update.xml", "USERNAME", "PASSWORD"))
        ' A malformed version string throws here, and the exception surfaces at EndInvoke in
        ' btnCheck_Click.
        Return New Version(Reader.GetDataItem(DataItem.ItemIDs.ProductVersion).Value)

    End Function

    Private Sub UpdateGui_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EnableButtons(True, False, False, False)
        lblCurrentVersion.Text = "Current Version: " & Versioning.Info.GetVersionStr(KissDejaVu.AppInfo.version)
    End Sub
    Private Sub btnCheck_Click(sender As System.Object, e As System.EventArgs) Handles btnCheck.Click
        Dim getVerInvoker As New GetOnlineVersion_Invoker(AddressOf GetOnlineVersion)
        Dim online, current As Version
        Dim rslt As IAsyncResult

        ' No callback is passed; the loop below polls for completion instead.
        rslt = getVerInvoker.BeginInvoke(Nothing, Nothing)

        StartWait(String.Format("Searching for the latest {0} update....", AppInfo.Name))
        ' Pumps messages on the UI thread so the form and wait control keep repainting; the 5 ms
        ' sleep keeps the loop from spinning the CPU.
        Do While Not rslt.IsCompleted
            My.Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        EndWait()

        Try
            ' EndInvoke rethrows any exception raised inside GetOnlineVersion on the worker
            ' thread.
            online = getVerInvoker.EndInvoke(rslt)
        Catch ex As Exception
            ' An unreachable server or a malformed Update.xml; nothing above this click handles it.
            MessageBox.Show(ex.Message, "Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
        current = AppInfo.version

        ' Only a strictly newer online version shows the change log and enables Save As; an equal
        ' or older one just shows a message.
        If Versioning.Info.CompareAtoB(online, current) = Versioning.Info.VersionCompare.A_NewerThan_B Then
            lblCurrentVersion.Text = "Current Version: " & Versioning.Info.GetVersionStr(current)
            lblOnlineVersion.Text = "Online Version: " & Versioning.Info.GetVersionStr(online)
            txtChangeLog.Text = Reader.GetDataItem(Data.DataItem.ItemIDs.ProductChangeLog).Value
            EnableButtons(True, True, False, False)
        Else
            Dim OnlineMsg As String = "You are already running the latest version of " & AppInfo.Name
            MessageBox.Show(OnlineMsg, "Update", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

#Region " Wait Messages "

    ''' <summary>
    ''' Paired with EndWait around the blocking version check; the labels are hidden while WaitCtrl1
    ''' shows the message.
    ''' </summary>
    Private Sub StartWait(onMsg As String)
        Cursor.Current = Cursors.WaitCursor
        HideControls = True


        With WaitCtrl1
            .Text = onMsg
            .Visible = True
        End With
    End Sub
    Private Sub EndWait()
        Cursor.Current = Cursors.Default
        HideControls = False

        With WaitCtrl1
            .Visible = False
            ' Clears the message so that the next StartWait sets its own text.
            .Text = ""
        End With

    End Sub

#End Region

End Class
