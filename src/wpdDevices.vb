''' <summary>
''' Drives the WMDMCMD.exe tool in the Engines folder to list portable devices, read their details
''' and folders, and create folders on them. Each request clears one shared list, runs the tool to
''' completion and fills the list from its output lines. The callers then cut fixed numbers of
''' header and footer lines from that list. Because the list is shared, a request's lines must be
''' taken before the next request, and two requests at once would mix into one list.
''' </summary>
Public Module wpdDevices

    Dim wpdDataList As New List(Of String)

    ''' <summary>
    ''' Ends every line with vbNewLine, the last line included. For example, a and b give "a" &amp;
    ''' vbNewLine &amp; "b" &amp; vbNewLine.
    ''' </summary>
    Private Function ListToString(ByVal strList As List(Of String)) As String
        Dim text As String = ""
        For Each strItem As String In strList
            text += strItem + vbNewLine
        Next
        Return text
    End Function

    ''' <summary>
    ''' Cuts the first 39 characters from each line, counted after DataOut has added spaces after
    ''' colons. A shorter line throws, and an empty list gives an empty array.
    ''' </summary>
    Private Function EditList() As String()
        Dim lines(wpdDataList.Count - 1) As String
        For i As Integer = 0 To wpdDataList.Count - 1
            lines(i) = wpdDataList(i).Remove(0, 39)

        Next
        Return lines
    End Function

    Public Sub wpdRequest(ByVal arguments As String)
        wpdDataList.Clear()
        Dim proc As New Process
        Try
            With proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                .FileName = IO.Path.Combine("Engines", "WMDMCMD.exe")
                .RedirectStandardOutput = True
                .RedirectStandardError = True
            End With
            AddHandler proc.Exited, AddressOf ProcessCleanup
            AddHandler proc.OutputDataReceived, AddressOf DataOut
            proc.StartInfo.Arguments = arguments
            proc.Start()
            proc.BeginOutputReadLine()
            ' When output is read asynchronously, WaitForExit without a timeout also waits for the
            ' output to finish, so the list is complete when the callers read it.
            proc.WaitForExit()
            proc.EnableRaisingEvents = True
        Catch ex As Exception
            ' The output is read asynchronously into the list, so the lines read so far are logged.
            ErrorLogger(ex, ListToString(wpdDataList))
        End Try
    End Sub

    Private Sub DataOut(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        ' A Nothing line at the end of output equals "" in Visual Basic, so it is skipped along
        ' with blank lines. Each colon gains a space, e.g. "Name:MP3" becomes "Name: MP3".
        If Not e.Data = "" Then
            wpdDataList.Add(e.Data.Replace(":", ": "))
        End If
    End Sub

    'releases unsused resources from the WMDMCMD process
    Private Sub ProcessCleanup(ByVal sender As Object, ByVal e As EventArgs)
        Dim proc As Process = DirectCast(sender, Process)
        RemoveHandler proc.Exited, AddressOf ProcessCleanup
        RemoveHandler proc.OutputDataReceived, AddressOf DataOut
        proc.EnableRaisingEvents = False
        proc.Close()
    End Sub

    ''' <summary>
    ''' Needs at least seven lines: three are dropped and the next four are kept. For example, ten
    ''' lines leave lines four to seven.
    ''' </summary>
    Public ReadOnly Property devInfo(ByVal devID As Integer) As String
        Get
            wpdRequest("devinfo " & devID)
            With wpdDataList
                .RemoveRange(0, 3)
                .RemoveRange(4, .Count - 4)
            End With
            Return ListToString(wpdDataList)
        End Get
    End Property

    'looks for attached wpd devices
    Public ReadOnly Property GetDevices() As String()
        Get
            wpdRequest("list")
            ' The first two lines are skipped. Each remaining line becomes one device entry. A tool
            ' that did not start leaves no lines, and so no device.
            wpdDataList.RemoveRange(0, Math.Min(2, wpdDataList.Count))
            Return wpdDataList.ToArray
        End Get
    End Property

    Private ReadOnly Property DeviceFound(ByVal cmbDeviceList As ComboBox) As Boolean
        Get
            ' Item 0 is the "<Select Device>" placeholder, so a device makes at least two.
            If cmbDeviceList.Items.Count >= 2 Then Return True
            Return False
        End Get
    End Property

    'retrieves list of files & folders from wpd device
    Public ReadOnly Property GetDirListing(ByVal devID As Integer) As String()
        Get
            ' Drops three leading and two trailing lines, so eight lines give three entries. Fewer
            ' than five lines throws.
            wpdRequest("dir " & devID)
            With wpdDataList
                .RemoveRange(0, 3)
                .RemoveRange(.Count - 2, 2)
            End With
            Return EditList()
        End Get
    End Property

    Public Sub FillDevComboBox(ByVal cmbDeviceList As ComboBox)
        cmbDeviceList.Items.Clear()
        cmbDeviceList.Items.Add("<Select Device>")
        cmbDeviceList.Items.AddRange(GetDevices)
        ' When devices exist, the placeholder stays selected. Otherwise only the placeholder
        ' remains and an error box is shown.
        If DeviceFound(cmbDeviceList) Then
            cmbDeviceList.SelectedIndex = 0
        Else
            MessageBox.Show("No wpd devices detected!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    Public Function makeWpdDir(ByVal devId As Integer, ByVal dirName As String) As String
        ' devId 2 and dirName Music send "md 2\Music". The tool's output is not checked, and
        ' dirName comes back unchanged.
        wpdRequest(String.Format("md {0}\{1}", devId, dirName))

        Return dirName
    End Function

    Public Sub FillMscSearchPath(ByVal txtMscPath As TextBox)
        Dim oFolderDialog As New FolderBrowserDialog
        With oFolderDialog
            .Description = "Browse to desired ouput directory."
            .RootFolder = Environment.SpecialFolder.MyComputer
            .ShowDialog()
            ' The dialog result is not checked. The box changes only when a path was chosen, since
            ' a new dialog starts with an empty path.
            If Not .SelectedPath = "" Then
                txtMscPath.Text = .SelectedPath
            End If
        End With

    End Sub

    Public Sub ShowDeviceInfo(ByVal DeviceID As Integer)
        MessageBox.Show(devInfo(DeviceID), "WPD Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Module
