' Shows a KissData.AppUsers store as a ListView of users and lets the user add, delete and verify
' entries. On Load the form builds four columns, fills them from GetAllUsers and subscribes
' AddUser and Deleteuser to the store's UserAdded and UserDeleted events; FormClosed removes those
' handlers before closing the store. Add and delete calls go to the store, and list rows are added
' or removed by those handlers, keyed by username. Verify calls GetAuthToken on a delegate per row
' and waits while pumping messages, then sets the row's check box with LockChecks briefly cleared.
Imports KissDejaVu.Data
Public Class UserManager

#Region "1st Dynamic List build (List_Columns.vb)"
    ''' <summary>
    ''' Name keeps the raw enum text so columns can be looked up by it, while Text shows underscores
    ''' as spaces, so "Authorization_Life" displays as "Authorization Life".
    ''' </summary>
    Protected Class MyColumnHeader

        Inherits ColumnHeader

        Public Sub New(ByVal ColumnText As String)

            MyBase.New()
            Me.Text = ColumnText.Replace("_", " ")
            Me.Name = ColumnText

        End Sub

    End Class
#End Region


    ''' <summary>
    ''' Shown in the password column in place of the real password.
    ''' </summary>
    Protected Const passStr As String = "******"
    Protected Const NotAuthStr As String = "Not Authorized"

    Private users As New KissData.AppUsers
    Protected LockChecks As Boolean = True

    Private Delegate Sub ShowTime_Invoker()

    Private Sub btnAdd2List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd2List.Click
        ' AndAlso stops at the first failure: empty username, then empty password, then duplicate.
        ' ClearAll runs even when input is rejected. This method adds no list row itself.
        If fieldOk(txtUserName) AndAlso fieldOk(txtPassword) AndAlso Not UserExists() Then
            users.Add(txtUserName.Text).Password = txtPassword.Text
        End If
        ClearAll()
    End Sub

    Private Function fieldOk(ByVal field As TextBox) As Boolean
        If field.Text = "" Then
            ' Tag gives the field's display name, so each TextBox passed here needs a non-null
            ' Tag.
            MessageBox.Show(String.Format("Enter a valid {0}", field.Tag.ToString), "Add User", MessageBoxButtons.OK, MessageBoxIcon.Information)
            field.Focus()
            Return False
        End If

        Return True
    End Function

    Private Function UserExists() As Boolean
        For Each lstItem As ListViewItem In lstUser.Items
            ' SubItems(1) is the Username column, and the match is exact and case-sensitive.
            If lstItem.SubItems(1).Text = txtUserName.Text Then
                MessageBox.Show(String.Format("User '{0}' already exists!", txtUserName.Text), "Add User", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub ClearAll()
        txtPassword.Clear()
        txtUserName.Clear()
        txtUserName.Focus()
    End Sub

    Private Sub fillLst()
        For Each row As KissData.AppUsers.User In users.GetAllUsers
            AddUser(row.Username, TickToTimeStr(row.Tick))
        Next
    End Sub

    ''' <summary>
    ''' tick holds DateTime ticks as text. Values below 1, such as "0", mean the user was never
    ''' authorized. A tick from 36 hours ago gives "1 day(s) 12 hr(s) 0 min(s)". Text that is not
    ''' numeric makes CLng throw.
    ''' </summary>
    Private Function TickToTimeStr(ByVal tick As String) As String
        If CLng(tick) >= 1 Then
            Dim elapsed As System.TimeSpan
            elapsed = System.TimeSpan.FromTicks(Now.Ticks - CLng(tick))
            Return String.Format("{0} day(s) {1} hr(s) {2} min(s)", elapsed.Days, elapsed.Hours, elapsed.Minutes)
        End If

        Return NotAuthStr
    End Function


    Private Sub AddUser(ByVal username As String)
        ' The four entries follow column order: an empty OK cell that carries the check box,
        ' username, masked password and authorization life. Name = username lets Deleteuser find
        ' the row by key.
        Dim ll As ListViewItem = New ListViewItem(New String() {Nothing, username, passStr, NotAuthStr})
        ll.Name = username
        lstUser.Items.Add(ll)
    End Sub

    Private Sub AddUser(ByVal username As String, ByVal ticks As String)
        Dim ll As ListViewItem = New ListViewItem(New String() {Nothing, username, passStr, ticks})
        ll.Name = username
        lstUser.Items.Add(ll)
    End Sub

    Private Sub Deleteuser(ByVal username As String)
        ' Items(username) looks the row up by the Name set in AddUser.
        lstUser.Items.Remove(lstUser.Items(username))
    End Sub

    Private Sub UserManager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Unhooks the handlers before the store is closed.
        RemoveHandler users.UserAdded, AddressOf AddUser
        RemoveHandler users.UserDeleted, AddressOf Deleteuser
        users.Close()
    End Sub

    Private Sub UserManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddHandler users.UserAdded, AddressOf AddUser
        AddHandler users.UserDeleted, AddressOf Deleteuser

        lstUser.Columns.AddRange(New MyColumnHeader() {New MyColumnHeader(KissData.UserItems.OK.ToString), _
                                                       New MyColumnHeader(KissData.UserItems.Username.ToString), _
                                                       New MyColumnHeader(KissData.UserItems.Password.ToString), _
                                                       New MyColumnHeader(KissData.UserItems.Authorization_Life.ToString)})

        ' The shares add up to 8+36+20+36 = 100% of the list width. For example, a 500 px list
        ' gives columns of 40, 180, 100 and 180 px.
        lstUser.Columns(KissData.UserItems.OK.ToString).Width = CInt(lstUser.Width * 0.08)
        lstUser.Columns(KissData.UserItems.Username.ToString).Width = CInt(lstUser.Width * 0.36)
        lstUser.Columns(KissData.UserItems.Password.ToString).Width = CInt(lstUser.Width * 0.2)
        lstUser.Columns(KissData.UserItems.Authorization_Life.ToString).Width = CInt(lstUser.Width * 0.36)
        lstUser.Columns(KissData.UserItems.Password.ToString).TextAlign = HorizontalAlignment.Center

        fillLst()
    End Sub

    Private Sub lstUser_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstUser.ColumnClick
        ' Only the Username column toggles sorting. An unsorted list goes to Descending first.
        If lstUser.Columns(KissData.UserItems.Username.ToString).Index = e.Column Then
            Select Case lstUser.Sorting
                Case SortOrder.None, SortOrder.Ascending
                    lstUser.Sorting = SortOrder.Descending
                Case SortOrder.Descending
                    lstUser.Sorting = SortOrder.Ascending
            End Select
        End If
    End Sub

    ''' <summary>
    ''' While LockChecks is True, clicks cannot change a check box; only CheckItems, which clears the
    ''' flag, sets the check state.
    ''' </summary>
    Private Sub lstUser_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstUser.ItemCheck
        If LockChecks Then
            e.NewValue = e.CurrentValue
        End If
    End Sub

    Private Sub ShowTime()
        Label1.Text = Now.TimeOfDay.ToString()
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        For Each row As ListViewItem In lstUser.SelectedItems
            ' Passes the username from the Username column to the store. The row is removed
            ' through the Deleteuser handler.
            users.DeleteUser(row.SubItems.Item(lstUser.Columns(KissData.UserItems.Username.ToString).Index).Text)
        Next
    End Sub

    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        btnVerify.Enabled = False
        ' With nothing selected, every row is verified.
        If lstUser.SelectedItems.Count <= 0 Then
            For Each row As ListViewItem In lstUser.Items
                CheckItems(row)
            Next
        Else
            For Each row As ListViewItem In lstUser.SelectedItems
                CheckItems(row)
            Next
        End If
        btnVerify.Enabled = True
    End Sub

    Private Sub CheckItems(ByVal item As ListViewItem)
        ' The store is indexed by the row's username text.
        Dim u As KissData.AppUsers.User = users(item.SubItems(1).Text)
        Dim username As String = u.Username
        Dim pwd As String = u.Password

        StartWait(username, item)

        Dim asyncTask As New YouTube.Uploader.GetAuthTokenAsync(AddressOf YouTube.Uploader.GetAuthToken)
        Dim asyncResult As IAsyncResult

        ' BeginInvoke runs GetAuthToken on another thread. The loop polls every 5 ms and calls
        ' DoEvents so the form keeps repainting and handling input while it waits.
        asyncResult = asyncTask.BeginInvoke(username, Nothing, Nothing)
        Do While Not asyncResult.IsCompleted
            My.Application.DoEvents()
            System.Threading.Thread.Sleep(5)
        Loop

        ' Only the first element of the returned array is checked. Any value other than msgOK or
        ' msgNG leaves the check state as it was.
        Dim _status() As String = asyncTask.EndInvoke(asyncResult)

        EndWait()
        ' Without clearing LockChecks, the ItemCheck handler would undo this change.
        LockChecks = False
        Select Case _status(0)
            Case YouTube.Uploader.msgOK
                item.Checked = True
            Case YouTube.Uploader.msgNG
                item.Checked = False
        End Select

        ' Recomputes the Authorization_Life column from the user's stored Tick.
        item.SubItems(3).Text = TickToTimeStr(u.Tick)
        LockChecks = True
    End Sub

    Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles both text boxes, so focusing either one selects its contents.
    ''' </summary>
    Private Sub txtUserName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus, txtPassword.GotFocus
        Dim tb As TextBox = CType(sender, TextBox)
        tb.SelectAll()
    End Sub
#Region "WaitCtrl Methods"
    Private Sub StartWait(ByVal onMsg As String, ByVal item As ListViewItem)
        ' Leaves only the row being verified selected, so the user can see which one is in
        ' progress.
        lstUser.SelectedItems.Clear()
        lstUser.Focus()
        item.Selected = True

        With wcMsg
            .Text = String.Format("Verifing user {0} with YouTube's authorization service", onMsg)
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Also re-enables btnVerify. ExtraWork does not change what this method does.
    ''' </summary>
    Private Sub EndWait(Optional ByVal ExtraWork As Object = Nothing)
        btnVerify.Enabled = True
        With wcMsg
            .Visible = False
            .Text = String.Empty
        End With

    End Sub

#End Region

End Class
