' A dialog that works through a queue of media files and collects a title, description, tags,
' category, quality and user for each one, then passes each finished clip to its owner through an
' event. The caller fills the queue with addFile and may set DefaultPreset before the form is
' shown. On load the form shows the first file, picks the quality from the preset and removes that
' file from the queue. Each successful add checks the user, the text fields and the file, raises
' YouTubeClipAdded, clears the text boxes and moves to the next queued file. The ErrorProvider is
' created on load, so validation can only run after Load.
Imports System.Windows.Forms

Public NotInheritable Class frmYouTubeUploder

#Region "Private Properties"
    Private FileFilter As String = FilterBuilder()
    Private ep As ErrorProvider
    Private MainFormPreset As Mods.frameJobType
    Private filesSelected As New List(Of String)
    ''' <summary>
    ''' The number of files queued when the form loaded, used as the total in the "File: n of m"
    ''' label.
    ''' </summary>
    Private InitialSize As Integer
    Private Users As Data.KissData.AppUsers

#End Region

#Region "Public Events"
    Public Event YouTubeClipAdded(ByVal sender As Object, ByVal e As YouTubeClipAddedEventArgs)
    Public Event YouTubeClipQualityChanged(ByVal SelectedQuality As String)
#End Region


#Region "Public Methods"
    ''' <summary>
    ''' Files must be added before the form loads, because Load reads the first entry, and an empty
    ''' list throws ArgumentOutOfRangeException there.
    ''' </summary>
    Public Sub addFile(ByVal file As String)
        filesSelected.Add(file)
    End Sub
    Public WriteOnly Property DefaultPreset() As Mods.frameJobType
        Set(ByVal value As Mods.frameJobType)
            MainFormPreset = value
        End Set
    End Property

#End Region

#Region "Main Form"

    Private Sub YouTubeUploder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtSource.Text = filesSelected(0)
        InitialSize = filesSelected.Count
        ' Only {0} appears in the format string, so with three files queued the label reads "File:
        ' 1 of 3".
        lblFile.Text = String.Format("File: 1 of {0}", InitialSize, filesSelected.Count)

        'get Users
        Users = New Data.KissData.AppUsers

        fillUserLst()

        ' After the shown file is removed, the queue holds only pending files, and
        ' btnAddToGrid_Click relies on that for its count.
        filesSelected.RemoveAt(0)

        ep = New ErrorProvider
        ep.BlinkStyle = ErrorBlinkStyle.NeverBlink

        cmbCategory.Items.AddRange(YouTube.Uploader.CategoryStrings)
        cmbCategory.SelectedIndex = 0

        With cmbQuality
            .Items.AddRange(New String() {"Normal", "High Def.", "Raw Feed"})

            ' Each of the three upload presets maps to a quality index, and any other preset falls
            ' back to "Normal".
            Select Case MainFormPreset
                Case Mods.frameJobType.K_YouTubeSD_Up
                    .SelectedIndex = 0
                Case Mods.frameJobType.L_YouTubeHD_Up
                    .SelectedIndex = 1
                Case Mods.frameJobType.M_YouTubeRaw_Up
                    .SelectedIndex = 2
                Case Else
                    .SelectedIndex = 0
            End Select
        End With

        ' Called directly, not through an event, so the first file's name fills the title.
        txtSource_TextChanged()
    End Sub

    Private Sub fillUserLst()
        'get Users
        Dim user As Data.KissData.AppUsers.User
        cmbUsers.Items.Clear()
        For Each user In Users.GetAllUsers
            cmbUsers.Items.Add(user.Username)
        Next

        ' With no users the selection stays empty, and UserEntered then reports it.
        If cmbUsers.Items.Count >= 1 Then
            cmbUsers.SelectedIndex = 0
        End If
    End Sub

    Private Sub lnkYoutube_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lnkYoutube.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Mods.ProcessStarter(lnkYoutube.Tag.ToString)
        End If
    End Sub

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        ep.Clear()
        If UserEntered() Then
            Dim vUser As Data.KissData.AppUsers.User = Users(Me.cmbUsers.SelectedItem.ToString)
            ' Only the first element of the token result is shown.
            lblStatus.Text = YouTube.Uploader.GetAuthToken(vUser.Username)(0)
        End If
    End Sub

#End Region

#Region "Select Files"
    ''' <summary>
    ''' For extensions ".mp4" and ".avi", gf becomes "*.mp4;*.avi" and typeList becomes "*.mp4,
    ''' *.avi", giving "Media Types(*.mp4, *.avi)|*.mp4;*.avi". At least one extension is needed,
    ''' because otherwise LastIndexOf returns -1 and Remove throws.
    ''' </summary>
    Private Function FilterBuilder() As String
        Dim gf As String = ""
        Dim typeList As String = ""
        For Each ext As String In Mods.srcFileTypes
            gf += "*" & ext & ";"
        Next
        typeList = gf.Replace(";", ", ")
        gf = gf.Remove(gf.LastIndexOf(";"), 1).Trim
        typeList = typeList.Remove(typeList.LastIndexOf(","), 1).Trim

        Return String.Format("Media Types({0})|{1}", typeList, gf)
    End Function

    Private Sub btnBrowse1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse1.Click

        Dim ofile As New OpenFileDialog
        With ofile
            .Filter = FileFilter
            .RestoreDirectory = True
            .Multiselect = False
            .Title = String.Format("Browse for file types: {0}", Mods.strFileTypes(Mods.srcFileTypes))
            ' On cancel the source box keeps its file.
            If .ShowDialog(Me) = DialogResult.OK Then txtSource.Text = .FileName
        End With

        ' Runs even on cancel, which is harmless because it only fills an empty title.
        txtSource_TextChanged()

    End Sub
#End Region

    ''' <summary>
    ''' A missing file sets the error and falls through to the end, so the function returns the
    ''' default False.
    ''' </summary>
    Private Function filenameOK() As Boolean
        Try
            If IO.File.Exists(txtSource.Text) Then
                Return True
            Else
                ep.SetIconAlignment(txtSource, ErrorIconAlignment.MiddleLeft)
                ep.SetError(txtSource, "Filename does not exisit!")
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function MediaInfoFieldsOK() As Boolean
        Dim fields() As TextBox = {Me.txtTitle, Me.txtDescription, Me.txtTags}
        Dim OK As Boolean = True
        Dim i As Integer
        For i = 0 To fields.GetUpperBound(0)
            ' Needs three non-whitespace characters in a row, so "ab cd" fails and "abc" passes.
            ' Each failing field takes focus in turn, so the last failing field ends up focused.
            If Not System.Text.RegularExpressions.Regex.IsMatch(fields(i).Text, "\S{3,}") Then
                ep.SetError(fields(i), "Field must contain at least 1 word with 3 or more letters.")
                fields(i).Focus()

                OK = False
            End If
        Next
        Return OK
    End Function


    Private Function UserEntered() As Boolean
        If Not Me.cmbUsers.SelectedItem Is Nothing Then
            Return True
        Else
            ep.SetError(Me.cmbUsers, "Select a user from list.  Open User Manager to add new users.")
            Me.cmbUsers.Focus()
            Return False
        End If
    End Function

    Public Sub ResetFields()
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            If TypeOf (ctrl) Is TextBox Then
                ctrl.Text = ""
            End If
        Next
    End Sub

    Private Sub btnAddToGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToGrid.Click
        ep.Clear()
        ' AndAlso stops at the first failure, so the fields are not checked when no user is
        ' selected.
        If UserEntered() AndAlso MediaInfoFieldsOK() AndAlso filenameOK() Then
            Dim vUser As Data.KissData.AppUsers.User = Users(Me.cmbUsers.SelectedItem.ToString)
            RaiseEvent YouTubeClipAdded(Me, New YouTubeClipAddedEventArgs(txtTitle.Text, txtDescription.Text, cmbCategory.SelectedIndex, txtTags.Text, txtSource.Text, vUser.Username))
            ' The title is cleared first, so the txtSource_TextChanged call below can refill it
            ' from the next file's name.
            ResetFields()
            If filesSelected.Count >= 1 Then
                txtSource.Text = filesSelected(0)
                Me.txtSource_TextChanged()
                filesSelected.RemoveAt(0)
                ' With InitialSize 3 and one file still queued after the removal, the label shows
                ' "File: 2 of 3".
                lblFile.Text = String.Format("File: {1} of {0}", InitialSize, InitialSize - filesSelected.Count)
            Else
                lblFile.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the title only when it is empty, so a title the user typed is kept.
    ''' </summary>
    Private Sub txtSource_TextChanged()
        If IO.File.Exists(Me.txtSource.Text) AndAlso txtTitle.Text = "" Then
            txtTitle.Text = IO.Path.GetFileNameWithoutExtension(txtSource.Text)
            txtSource.Focus()
        End If
    End Sub

    Private Sub cmbQuality_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbQuality.SelectionChangeCommitted
        RaiseEvent YouTubeClipQualityChanged(cmbQuality.SelectedItem.ToString)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnUtubeMgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUtubeMgr.Click
        Mods.ShowUserMgr(Me)
        ' Reloads the list so users added in the manager appear, and the selection resets to the
        ' first user.
        fillUserLst()
    End Sub

    Private Sub cmbUsers_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUsers.SelectionChangeCommitted
        ' Clears the status so a token result for the previous user is no longer shown.
        lblStatus.Text = "Status:"
    End Sub
End Class
