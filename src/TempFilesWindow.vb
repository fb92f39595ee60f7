' Lets the user pick where the program keeps temporary files: the system default location or a
' user-defined folder, shown in txtTempPath. Load, Escape and a failed OK fill the box from
' GetAppTempDir. OK checks the path and offers to create a missing directory. Only then does it
' set SaveOnClose, so that FormClosing copies the path and radio choice into My.Settings. Browsing
' and directory creation append a ktmp1 subfolder through rtnAppTmpDir, while View and Clear act
' on the folder in the box.
Imports System.IO
Imports KissDejaVu.Mods

Public Class TempFilesWindow
    ''' <summary>
    ''' Only a successful OK sets this, so closing any other way leaves My.Settings as it was.
    ''' </summary>
    Dim SaveOnClose As Boolean = False
    Public Sub New()
        'This call is required by the Windows Form Designer. 
        InitializeComponent()
    End Sub
    Private Sub TempFilesWindow_FormClosing(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing
        If SaveOnClose Then
            My.Settings.sDefaultTempPath = txtTempPath.Text
            My.Settings.schkSystemTmp = rbSystemTemp.Checked

            e.Cancel = False
        End If
    End Sub
    Private Sub SendFocusToTbox(ByVal tempPathTxtBox As TextBox)
        tempPathTxtBox.SelectAll()
        tempPathTxtBox.Focus()
    End Sub
    Private Sub TempFilesWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the user-defined button is set from the saved flag. The system branch runs if
        ' rbSystemTemp then reads as checked; if neither button is checked, the box keeps its
        ' designer text.
        rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp
        If rbUserDefinedTemp.Checked Then
            Me.txtTempPath.Text = GetAppTempDir(tempDirType.UserDefined)
        ElseIf rbSystemTemp.Checked Then
            txtTempPath.Text = GetAppTempDir(tempDirType.SystemDefault)
        End If
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim dirToSave As String = Me.txtTempPath.Text
        Try
            ' Directory.Exists returns False rather than throwing on a malformed path, so such
            ' text reaches the prompt. Any ArgumentException or NotSupportedException then comes
            ' from createTempDir. An existing folder is accepted as typed, with no ktmp1 added.
            If Not Directory.Exists(dirToSave) Then
                Dim response As DialogResult
                Dim message As String = String.Format("Directory '{0}' " & _
                                        "does not exists.{1}Create it?", dirToSave, vbCrLf)
                response = MessageBox.Show(message, "Create Directory", _
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Select Case response
                    Case DialogResult.Yes
                        ' The box takes the created path, so what gets saved can differ from what
                        ' was typed: C:\Work becomes C:\Work\ktmp1.
                        Me.txtTempPath.Text = createTempDir(txtTempPath.Text)
                    Case DialogResult.No
                        ' Leaves the form open with the text selected and nothing saved.
                        SendFocusToTbox(Me.txtTempPath)
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            ' On any failure the saved path is restored before the error is shown, so the rejected
            ' text is not left in the box.
            txtTempPath.Text = GetAppTempDir(tempDirType.SavedToMySettings)

            SendFocusToTbox(Me.txtTempPath)
            If TypeOf ex Is System.ArgumentException Then
                MessageBox.Show(ex.Message, "Path error")
            ElseIf TypeOf ex Is System.NotSupportedException Then
                MessageBox.Show("Invalid characterin file path", _
                                             "File Path Error")
            Else
                MessageBox.Show(ex.Message, "Error")
            End If
            Exit Sub
        End Try
        SaveOnClose = True
        Me.Close()
    End Sub

    Private Sub rbUserDefinedTemp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUserDefinedTemp.CheckedChanged

        ' Wired only to rbUserDefinedTemp, but grouped radio buttons raise CheckedChanged both
        ' when checked and when cleared, so switching either way lands here. The system choice
        ' overwrites the box and locks it.
        If rbSystemTemp.Checked Then
            Me.txtTempPath.Text = GetAppTempDir(tempDirType.SystemDefault)
            txtTempPath.ReadOnly = True
        ElseIf rbUserDefinedTemp.Checked Then
            txtTempPath.ReadOnly = False
        End If
    End Sub
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ' Switching to user-defined first unlocks the box through CheckedChanged.
        rbUserDefinedTemp.Checked = True

        Try
            Using fBrowse As New FolderBrowserDialog()
                fBrowse.Description = "Browse and select desired temporary directory."
                fBrowse.ShowDialog()

                ' The dialog result is not checked; a fresh dialog that is cancelled leaves
                ' SelectedPath empty, which this line catches. Exit Sub inside Using still
                ' disposes the dialog.
                If fBrowse.SelectedPath.Trim = "" Or IsNothing(fBrowse.SelectedPath) Then Exit Sub
                ' The folder is not created here, so OK will later offer to create it.
                txtTempPath.Text = rtnAppTmpDir(fBrowse.SelectedPath)
            End Using
            txtTempPath.Focus()
            txtTempPath.Select(0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function createTempDir(ByVal fname As String) As String
        ' GetFullPath resolves relative text against the current directory and throws on malformed
        ' paths, which btnOk_Click catches. CreateDirectory also creates missing parents and
        ' returns an existing folder without error.
        fname = rtnAppTmpDir(System.IO.Path.GetFullPath(fname))
        fname = System.IO.Directory.CreateDirectory(fname).FullName
        Return fname
    End Function
    Private Function rtnAppTmpDir(ByVal dir As String) As String
        Dim dirname As String = Path.GetFileName(dir)
        ' Only the last segment is compared, case-sensitively. C:\Temp\ktmp1 is returned as is;
        ' C:\Temp and C:\Temp\ both become C:\Temp\ktmp1, since a trailing separator gives an
        ' empty name.
        If dirname = "ktmp1" Then
            Return dir
        Else
            Return Path.Combine(dir, "ktmp1")
        End If
    End Function
    Private Sub btnViewClearTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewTemp.Click, btnClear.Click
        Dim mytempdir As String = Me.txtTempPath.Text
        If Directory.Exists(mytempdir) Then
            ' One handler serves both buttons, told apart by sender; both need the typed folder to
            ' exist.
            If sender.Equals(btnViewTemp) Then
                ProcessStarter(mytempdir)
            End If
            If sender.Equals(btnClear) Then
                ' Only the program's ktmp1 folder is cleared, as the box may name any folder.
                Mods.ClearDirectory(rtnAppTmpDir(mytempdir))
            End If
        Else
            ' Directory.Exists is also False for an empty box, which gets its own message.
            If mytempdir = "" Then
                Dim message As String = String.Format("Enter valid directory path!", _
                                      mytempdir)
                MessageBox.Show(message, "Error", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                SendFocusToTbox(Me.txtTempPath)
                Exit Sub
            End If
            Dim msg As String = String.Format("Directory '{0}' was not found!", mytempdir)
            MessageBox.Show(msg, "Directory Not Found", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            SendFocusToTbox(Me.txtTempPath)
        End If
    End Sub

    Private Sub TempFilesWindow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            ' Escape restores the saved state without closing. Setting the buttons may fire
            ' CheckedChanged and rewrite or lock the box, so the saved path is put in afterwards.
            rbSystemTemp.Checked = My.Settings.schkSystemTmp
            rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp
            txtTempPath.Text = GetAppTempDir(tempDirType.SavedToMySettings)

        End If
    End Sub

End Class
