' Builds tab-separated text reports: header rows, plus one row for each file in the Engines folder
' under the current directory and for each entry in BuildFeatures.Features. Each row ends with
' CRLF, and its columns line up with the matching header.
Imports System.IO

Public Module ShowFiles
    Private FilesNeeded As New ArrayList(New String() {"ffmpeg.exe", "comskip.exe", "WMDMCMD.exe", "pthreadGC2.dll"})
    Public Function FileHeader() As String
        Return String.Format("{0}{3}{1}{3}{2}", "Required files:", "Found:", "Location:", vbTab)
    End Function
    Public Function FeatureHeader() As String

        Return String.Format("{0}{3}{1}{3}{2}", "Aux Features:", "Enabled:", "Key:", vbTab)

    End Function
    Public Function RequiredFilesStatus() As String
        Dim di As New IO.DirectoryInfo("Engines")
        Dim aryFi As IO.FileInfo()
        Dim types() As String = {"*.exe", "*.dll", "*.ini"}
        Dim fi As IO.FileInfo
        Dim fiEntry As String
        Dim arFi As String

        Dim strMatch As String = ""
        Try
            For Each wc As String In types
                arFi = wc
                ' Patterns run in this order, so rows come out grouped as executables, then DLLs,
                ' then ini files.
                aryFi = di.GetFiles(arFi)
                For Each fi In aryFi
                    fiEntry = fi.Name
                    ' arFi is reused here to hold the Found column, which reads True for files
                    ' just listed.
                    arFi = fi.Exists.ToString
                    strMatch += String.Format("{0}{4}{1}{4}{2}{3}", fiEntry, arFi, fi.FullName, vbCrLf, vbTab)
                Next
            Next
            Return strMatch
        Catch dnf As DirectoryNotFoundException
            Return String.Format("One or more of the required files were not found in the '{0}' folder current working directory.{2}Current='{1}'", di, CurDir, vbCrLf)
        End Try
    End Function
    Public Function FeatureStatus() As String
        Dim strMatch As String = ""
        For Each feat As Feature In BuildFeatures.Features
            strMatch += (String.Format("{0}{4}{1}{4}{2}{3}", feat.Name, feat.Enabled.ToString, feat.Key, vbCrLf, vbTab))
        Next
        Return strMatch
    End Function
    Private Function fileVer(ByVal app As String) As String
        Dim ver As String = ""
        Try
            ver = "v" & Diagnostics.FileVersionInfo.GetVersionInfo(app).FileVersion.Replace(", ", ".")
            Return ver
        Catch ex As Exception
            If TypeOf ex Is System.NullReferenceException Then
                ver = "v0.0.0.0"
            End If
            If TypeOf ex Is IO.FileNotFoundException Then
                ver = "v0.0.0.0"
            End If
            Return ver
        End Try
    End Function
End Module
