' Saves the rows of a DataGridView as text and loads them back into it. Each row becomes one line
' of <ColumnName=Value> pairs, written after a header line made of MyConst.fVersionStr,
' AppInfo.version and a closing '>'. WriteFileOrMemoryToGrid reads the constructor string as a
' path when that file exists, and otherwise parses the string itself as saved text. Both methods
' return 1 when they finish. Only the writer catches errors: it shows the message and returns 0.
Imports System.IO
Imports System.Text


Public Class JobHandler
  ''' <summary>
  ''' Holds either a path or the saved text itself; only the reader tells the two apart, using
  ''' File.Exists.
  ''' </summary>
  Private filenameOrStringData As String
  Private MyDataGrid As DataGridView
  Public Sub New(ByVal FilenameOrStringDataIn As String, ByVal dgView As DataGridView)
    filenameOrStringData = FilenameOrStringDataIn
    MyDataGrid = dgView
  End Sub

  Public Function WriteGridToDisk() As Integer
    Dim objSr As StreamWriter = Nothing
    Try
      Dim outLine As String = ""
      objSr = File.CreateText(filenameOrStringData)
      objSr.WriteLine(MyConst.fVersionStr + AppInfo.version.ToString + ">")
      For Each row As DataGridViewRow In MyDataGrid.Rows

        For Each cell As DataGridViewCell In row.Cells
          ' The Comments column is skipped on save, and the reader adds no value for it either.
          If Not cell.OwningColumn.Name = "Comments" Then
            outLine = outLine + "<" + cell.OwningColumn.Name + "=" + cell.Value.ToString + ">"
          End If
        Next
        objSr.WriteLine(outLine)
        outLine = ""
      Next
      objSr.Close()

    Catch ex As Exception
      ' Closes the half-written file so the handle is not left open after a failure.
      If objSr IsNot Nothing Then objSr.Close()
      MsgBox(ex.Message)
      Return 0
    End Try
    Return 1
  End Function
  Public Function WriteFileOrMemoryToGrid() As Integer
    ' Clearing first makes a load replace the grid contents instead of appending to them.
    MyDataGrid.Rows.Clear()
    Dim objSr As StreamReader
    If File.Exists(filenameOrStringData) Then
      objSr = New StreamReader(File.OpenText(filenameOrStringData).BaseStream)
    Else
      objSr = New StreamReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(filenameOrStringData)))
    End If
    Do Until objSr.EndOfStream
      Dim line As String = objSr.ReadLine

      Dim fVersion As String = Mods.getColData(MyConst.fVersionStr, line)

      ' Removing the header tag leaves the header line empty, so the next test skips it.
      line = line.Replace(MyConst.fVersionStr + fVersion + ">", "")
      If line <> "" Then
        Dim colDataasString As New ArrayList
        For Each col As DataGridViewColumn In MyDataGrid.Columns
          Select Case col.Name
            Case "Filename"
              ' The Filename value goes through Mods.getNewName along with the rows already
              ' loaded.
              colDataasString.Add(Mods.getNewName(Mods.getColData(col.Name + "=", line), MyDataGrid.Rows, Nothing))
            Case "Comments"
            Case Else
              colDataasString.Add(Mods.getColData(col.Name + "=", line))
          End Select
        Next
        ' These indexes follow the grid's column order with Comments left out; with the order in
        ' MyConst.dgColumns, 4 is Filename and 1 is FullPath.
        Dim ToolTxt As String = MyConst.ToolTxtTpName + colDataasString(4).ToString + vbCrLf + MyConst.ToolTxtTpSrc + colDataasString(1).ToString
        ' Filled before it is added, as MainFrm.ItemsAdder does, for the RowsAdded handler.
        Dim newRow As DataGridViewRow = CType(MyDataGrid.RowTemplate.Clone, DataGridViewRow)
        newRow.CreateCells(MyDataGrid, colDataasString.ToArray)
        MyDataGrid.Rows(MyDataGrid.Rows.Add(newRow)).Cells("Filename").ToolTipText = ToolTxt
      End If
    Loop
    objSr.Close()
    ' Renumbering runs once, after every row has been added.
    Mods.renumberRows(MyDataGrid)
    Return 1
  End Function
End Class
