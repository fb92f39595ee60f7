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
            ' The rows are loaded before the grid is placed, as Mods.DG1_RowAdded allows: they get
            ' the cell locks of rows the user adds, and MainFrm's grid handlers, which read the
            ' preset list, see them only once the grid is shown (a .kdp named at the start is
            ' loaded before the presets are).
            AddHandler grid.RowsAdded, AddressOf Mods.DG1_RowAdded
            Dim jobs As New JobHandler(projectFile, grid)
            jobs.WriteFileOrMemoryToGrid()
            RemoveHandler grid.RowsAdded, AddressOf Mods.DG1_RowAdded
        End If
        ' The name is also the project's output folder, so no two projects share one.
        prjName = Mods.getNewName(prjName, Nothing, My.Forms.MainFrm.tsmiProjects.DropDownItems)
        Dim prjItem As New ToolStripMenuItem(prjName)
        prjItem.Tag = grid
        AddHandler prjItem.Click, AddressOf Mods.projectItemClicked
        My.Forms.MainFrm.tsmiProjects.DropDownItems.Add(prjItem)
        ' Placing the grid in grpOutput makes it MainFrm's DG1 with its handlers attached.
        Mods.projectItemClicked(prjItem, Nothing)
    End Sub
End Class
