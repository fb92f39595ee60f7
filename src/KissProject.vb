''' <summary>
''' A project: its own job grid in MainFrm.grpOutput and its entry under the Projects menu, whose
''' Tag is the grid. A .kdp file given by path is loaded into the grid. All the work is done in
''' the constructor, and the new project becomes the active one.
''' </summary>
Public Class KissProject
    Private Shared projectNumber As Integer

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(ByVal projectFile As String)
        Dim grid As New MyDataGridView
        Dim prjName As String
        If projectFile = "" Then
            projectNumber += 1
            prjName = "Project" & projectNumber
        Else
            prjName = System.IO.Path.GetFileNameWithoutExtension(projectFile)
        End If
        Dim prjItem As New ToolStripMenuItem(prjName)
        prjItem.Tag = grid
        AddHandler prjItem.Click, AddressOf Mods.projectItemClicked
        My.Forms.MainFrm.tsmiProjects.DropDownItems.Add(prjItem)
        ' Placing the grid in grpOutput makes it MainFrm's DG1 with its handlers attached, so the
        ' loaded rows get the same set-up as rows the user adds.
        Mods.projectItemClicked(prjItem, Nothing)
        If projectFile <> "" Then
            Dim jobs As New JobHandler(projectFile, grid)
            jobs.WriteFileOrMemoryToGrid()
        End If
    End Sub
End Class
