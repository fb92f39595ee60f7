' Stand-in for the Windows shell-link COM wrapper (IShellLink/IPersistFile), which cannot be had
' off Windows. It writes the shortcut file itself, in the documented Shell Link (.lnk) binary
' layout: header, link info with the local target path, and the description, working folder and
' arguments as Unicode strings. It is compiled into the program.
Imports System.IO
Imports System.Text

Namespace RenveRel.Samples.ShellLink.VB
    Public Class ShellShortcut
        Private linkFile As String
        Public Property Path As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property Arguments As String = ""
        Public Property Description As String = ""
        Public Property WindowStyle As ProcessWindowStyle = ProcessWindowStyle.Normal

        Public Sub New(ByVal linkPath As String)
            linkFile = linkPath
        End Sub

        Public Sub Save()
            ' HasLinkInfo, HasName, HasWorkingDir, HasArguments, IsUnicode
            Const flags As Integer = &H2 Or &H4 Or &H10 Or &H20 Or &H80
            Dim showCommand As Integer = 1
            If WindowStyle = ProcessWindowStyle.Maximized Then showCommand = 3
            If WindowStyle = ProcessWindowStyle.Minimized Then showCommand = 7
            Using w As New BinaryWriter(File.Create(linkFile))
                w.Write(&H4C)
                w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray)
                w.Write(flags)
                w.Write(&H20) ' FILE_ATTRIBUTE_ARCHIVE
                For i As Integer = 1 To 3
                    w.Write(Now.ToFileTimeUtc)
                Next
                w.Write(0) ' file size
                w.Write(0) ' icon index
                w.Write(showCommand)
                w.Write(CShort(0)) ' hot key
                w.Write(New Byte(9) {})
                ' LinkInfo: a 28-byte header, the VolumeID of a fixed drive, then the ANSI path.
                Dim target() As Byte = Encoding.Default.GetBytes(Path & vbNullChar)
                Const volumeSize As Integer = 17
                w.Write(28 + volumeSize + target.Length + 1)
                w.Write(28)
                w.Write(1) ' VolumeIDAndLocalBasePath
                w.Write(28)
                w.Write(28 + volumeSize)
                w.Write(0)
                w.Write(28 + volumeSize + target.Length)
                w.Write(volumeSize)
                w.Write(3) ' DRIVE_FIXED
                w.Write(0)
                w.Write(16)
                w.Write(CByte(0))
                w.Write(target)
                w.Write(CByte(0))
                For Each s As String In {Description, WorkingDirectory, Arguments}
                    w.Write(CShort(s.Length))
                    w.Write(Encoding.Unicode.GetBytes(s))
                Next
                w.Write(0) ' terminal block
            End Using
        End Sub
    End Class
End Namespace
