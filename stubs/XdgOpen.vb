' Stand-in for xdg-open, the desktop's opener of a link, folder or file (a browser, file manager or
' associated program), which these machines lack. It records what it is asked to open, one line
' each, in xdg-open.log in the folder above its own (run/ when started from run/bin/xdg-open).
Module XdgOpen
    Function Main(ByVal args() As String) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("Usage: xdg-open { file | URL }")
            Return 1
        End If
        Dim target As String = args(0)
        If Not target.Contains("://") AndAlso Not File.Exists(target) AndAlso Not Directory.Exists(target) Then
            Console.Error.WriteLine("xdg-open: file '" & target & "' does not exist")
            Return 2
        End If
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "xdg-open.log"), target & vbLf)
        Return 0
    End Function
End Module
