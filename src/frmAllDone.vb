''' <summary>
''' Form that lists each entry of MyConst.flist in lstOutputDir, hands four texts to MsgBoard and
''' starts it, and titles itself with the product name. A left double-click on an entry opens it
''' through ProcessStarter, either as a YouTube link or as an existing directory, and Win32 errors
''' from that are passed to ErrorLogger.
''' </summary>
Public Class frmAllDone
    Private Sub frmAllDone_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim Messages As New List(Of String)
        Messages.Add(String.Format("Help keep freeware free.{0}Donate today!", vbNewLine))
        Messages.Add(String.Format("Send bug reports, questions, and comments to:{0}feedback@mail.example", vbNewLine))
        Messages.Add(String.Format("Try the new update feature.{0}Click 'Check for Update' under 'Help'", vbNewLine))
        ' Only index 1 appears in the format, so the passed newline is ignored and the text stays
        ' on one line.
        Messages.Add(String.Format("Thanks for using {1}", vbNewLine, My.Application.Info.ProductName))

        MsgBoard.Messages = Messages.ToArray
        MsgBoard.Start()

        lblMessage.BorderStyle = BorderStyle.None
        lblBtnHolder.BorderStyle = BorderStyle.None

        ' Adds one untitled column nearly the list's width, so each entry fills its row.
        lstOutputDir.Columns.Add("", lstOutputDir.Width - 4, HorizontalAlignment.Left)

        Me.Text = String.Format("{0} - All Done!", My.Application.Info.ProductName)

        For i As Integer = 0 To MyConst.flist.Count - 1
            lstOutputDir.Items.Add(MyConst.flist(i))
        Next

    End Sub


    Private Sub lstOutputDir_DoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstOutputDir.MouseDoubleClick

        ' Any button other than Left returns before anything is opened.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
            Case Else
                Exit Sub
        End Select

        Try
            ' Any entry that is neither a YouTube link nor an existing directory is ignored. For
            ' links, a doubled ampersand is collapsed, so "x&&fmt=18" becomes "x&fmt=18".
            If WhereIsThisFile(SelectedItem) = LinkType.A_YouTube Then
                ProcessStarter(SelectedItem.Replace("&&fmt=18", "&fmt=18"))
            ElseIf IO.Directory.Exists(SelectedItem) Then
                ProcessStarter(SelectedItem)
            End If
        Catch ex As System.ComponentModel.Win32Exception
            ' Only Win32Exception is caught here; other exceptions propagate.
            ErrorLogger(ex, "")
        End Try

    End Sub

    Private Sub lblBtnHolder_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBtnHolder.MouseClick
        btnDonationClicked(e)
    End Sub

    Private ReadOnly Property SelectedItem() As String
        Get
            ' Needs at least one selected item, and returns the text of the first one.
            Return lstOutputDir.SelectedItems(0).Text
        End Get
    End Property

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the text of lblMessage; it cannot be read back.
    ''' </summary>
    Public WriteOnly Property Message() As String
        Set(ByVal value As String)
            lblMessage.Text = value
        End Set
    End Property

End Class
