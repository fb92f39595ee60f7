' Collects URL strings into a checked list, typed in or pasted from the clipboard, then verifies
' them on a background thread. Verification passes each item to GetDisplayNameAndUri. Items that
' return a non-empty display name are checked, and their name and path pairs are published through
' Me.Tag. All UI changes from the worker go through Me.Invoke into chkListUpdate, which picks its
' task from the Job enum. The user can't toggle checkboxes; only code that raises CheckedChangeOk
' can.
Imports System.Threading
Public Class UrlList
#Region " Class Level variables "
    ''' <summary>
    ''' Tasks chkListUpdate can run on the UI thread; numbering starts at 1.
    ''' </summary>
    Private Enum Job
        A_SetSelected = 1
        B_SetItemChecked
        C_EnableAllbuttons
        D_DisableAllbuttons
        E_UpdateWaitLabel
        F_EndWait
        G_ClearCheckedItems
    End Enum

    ''' <summary>
    ''' Holds {display name, absolute path} pairs gathered by VerifyURLs.
    ''' </summary>
    Private iItems As New Generic.List(Of String())()
    Private iCheckedChangeOk As Boolean = False
    Dim ThreadVerify As Thread
#End Region

    ''' <summary>
    ''' Reverts every check change by copying CurrentValue into NewValue, unless CheckedChangeOk is
    ''' True, so checkmarks only show verification results.
    ''' </summary>
    Private Sub chkLstURLs_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLstURLs.ItemCheck
        If CheckedChangeOk Then Exit Sub
        e.NewValue = e.CurrentValue
    End Sub

    Private Sub UrlList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Nothing to stop if Verify was never clicked.
        If ThreadVerify Is Nothing Then
            Exit Sub
        End If
        If ThreadVerify.IsAlive Then
            ThreadVerify.Abort()
        End If
    End Sub

    Private Sub UrlList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hides the wait control through the same F_EndWait path used after verification.
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.F_EndWait)
        ' Clearing the tracker makes network error prompts that were suppressed earlier appear
        ' again.
        UrlStackTracker.Clear()
    End Sub

#Region " Add to ListBox logic "
    Private Sub btnAdd2List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd2List.Click
        ' Empty text is ignored, but duplicate entries are accepted.
        If txtAddBox.Text = "" Then Exit Sub
        chkLstURLs.Items.Add(txtAddBox.Text)
        txtAddBox.Clear()
    End Sub

    Private Sub btnClipText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipText.Click
        Dim clipText As String = My.Computer.Clipboard.GetText
        ' Clipboard text is added as one item, even if it spans several lines.
        If clipText = "" Then Exit Sub
        chkLstURLs.Items.Add(clipText)
    End Sub
#End Region

#Region " Verify Before adding to grid "
    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        ' An empty list starts no thread.
        If chkLstURLs.Items.Count < 1 Then Exit Sub
        WaitCtrl1.Visible = True
        ThreadVerify = New Thread(AddressOf VerifyURLs)
        ' Disables the buttons and clears old checks before starting, so the checkmarks reflect
        ' only this run.
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.D_DisableAllbuttons)
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.G_ClearCheckedItems)
        ThreadVerify.Start()
    End Sub
    ''' <summary>
    ''' Example: with three items where only the second returns an empty display name, items 0 and 2
    ''' get checked, the label reads "2 item(s) found." and Tag holds two pairs.
    ''' </summary>
    Private Sub VerifyURLs()
        iItems.Clear()
        Dim info() As String
        Dim CurrentItem As String
        For i As Integer = 0 To chkLstURLs.Items.Count - 1
            CurrentItem = chkLstURLs.Items(i).ToString
            info = GetDisplayNameAndUri(CurrentItem)
            ' Selecting each item in turn shows progress, even for items that fail.
            Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), i, Job.A_SetSelected)
            If Not info(0) = "" Then
                Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), i, Job.B_SetItemChecked)
                Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.E_UpdateWaitLabel)
                iItems.Add(New String() {info(0), info(1)})
            End If
        Next
        ' The caller reads results from Tag; it is the same list object that the next run clears.
        Me.Tag = iItems
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.C_EnableAllbuttons)
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.F_EndWait)
    End Sub
#End Region

#Region " Listbox Update "
    Private Delegate Sub chkListUpdate_Invoker(ByVal i As Integer, ByVal TaskID As Job)
    ''' <summary>
    ''' Runs on the UI thread through Invoke; i is used only by the SetSelected and SetItemChecked
    ''' tasks.
    ''' </summary>
    Private Sub chkListUpdate(ByVal i As Integer, ByVal TaskID As Job)
        Select Case TaskID
            Case Job.A_SetSelected
                ' The flag is raised around each programmatic change so the ItemCheck handler
                ' doesn't revert it.
                CheckedChangeOk = True
                chkLstURLs.SetSelected(i, True)
                CheckedChangeOk = False
            Case Job.B_SetItemChecked
                CheckedChangeOk = True
                chkLstURLs.SetItemChecked(i, True)
                CheckedChangeOk = False

            Case Job.C_EnableAllbuttons
                For Each ctrl As Control In Me.Controls
                    ' The close button stays enabled so the form can be closed during
                    ' verification.
                    If TypeOf ctrl Is Button AndAlso Not ctrl.Equals(btnClose) Then ctrl.Enabled = True
                Next

            Case Job.D_DisableAllbuttons
                For Each ctrl As Control In Me.Controls
                    If TypeOf ctrl Is Button AndAlso Not ctrl.Equals(btnClose) Then ctrl.Enabled = False
                Next

            Case Job.E_UpdateWaitLabel
                WaitCtrl1.Text = chkLstURLs.CheckedItems.Count & " item(s) found."

            Case Job.F_EndWait
                WaitCtrl1.Visible = False
                WaitCtrl1.Text = ""

            Case Job.G_ClearCheckedItems
                CheckedChangeOk = True
                For Each n As Integer In chkLstURLs.CheckedIndices
                    chkLstURLs.SetItemChecked(n, False)
                Next
                CheckedChangeOk = False
        End Select
    End Sub
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Property CheckedChangeOk() As Boolean
        Get
            Return iCheckedChangeOk
        End Get
        Set(ByVal value As Boolean)
            iCheckedChangeOk = value
        End Set
    End Property

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        chkLstURLs.Items.Clear()
    End Sub

    Private ReadOnly Property itemsChecked() As Integer
        Get
            Return chkLstURLs.CheckedItems.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns {DisplayName, AbsolutePath} when DisplayName is non-empty; any other outcome returns
    ''' {"", ""}, which VerifyURLs treats as a failure.
    ''' </summary>
    Private Function GetDisplayNameAndUri(ByVal url As String) As String()
        Try
            ' Instantiate DownloadInfo from URL.
            Dim downloadInfo As DownloadInfo = _
                New DownloadInfo(url, WhereIsThisFile(url))
            ' Check if URL actually exists.
            If downloadInfo.DisplayName <> "" Then
                Return New String() {downloadInfo.DisplayName, _
                                     downloadInfo.AbsolutePath}
            End If
        Catch webEx As Net.WebException
            ' Errors with a stack trace the user already chose to silence fail without a prompt.
            If UrlStackTracker.Contains(webEx.StackTrace) Then Return New String() {"", ""}
            Dim err As String = webEx.Message & "  " & "Continue showing this message?"
            Dim dlres As DialogResult = MessageBox.Show(err, _
                                            "Network Error", _
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            ' Answering No records the trace so matching errors stay silent until the form loads
            ' again; Yes keeps prompting.
            If dlres = Windows.Forms.DialogResult.No Then
                UrlStackTracker.Add(webEx.StackTrace)
            End If
        End Try
        Return New String() {"", ""}
    End Function

End Class 'UrlList
