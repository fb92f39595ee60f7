' The stand-ins' one program. It is copied under the name of each tool it stands in for
' (Engines/ffmpeg.exe, Engines/Comskip.exe, Engines/WMDMCMD.exe, ...) and does that tool's work,
' chosen by the name it was started under, or by the first argument when that is a tool's name.
Module Program
    Function Main(ByVal args() As String) As Integer
        Dim tool As String = Path.GetFileNameWithoutExtension(Reflection.Assembly.GetEntryAssembly().Location).ToLowerInvariant()
        If tool = "stubs" AndAlso args.Length > 0 Then
            tool = args(0).ToLowerInvariant()
            args = args.Skip(1).ToArray()
        End If
        Select Case tool
            Case "youtube" : Return YouTubeServer.Main(args)
            Case "comskip" : Return Comskip.Main(args)
            Case "xdg-open" : Return XdgOpen.Main(args)
            Case "ffmpeg" : Return Ffmpeg.Main(args)
            Case "wmdmcmd" : Return Wmdmcmd.Main(args)
            Case Else
                Console.Error.WriteLine("Stubs: unknown tool " & tool)
                Return 2
        End Select
    End Function
End Module
