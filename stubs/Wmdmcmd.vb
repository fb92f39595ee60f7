' Stand-in for Engines\WMDMCMD.exe, the Windows portable media device tool. It serves one device,
' number 1, backed by a folder: $WMDMCMD_DEVICE, or "Device" in the working folder. Its answers
' keep the line layout that wpdDevices.vb reads (header lines, then one line per item; a folder
' name starts at column 39). With no folder, no device is listed.
Module Wmdmcmd
    Function Main(ByVal args() As String) As Integer
        Dim root As String = If(Environment.GetEnvironmentVariable("WMDMCMD_DEVICE"), Path.Combine(Environment.CurrentDirectory, "Device"))
        Dim cmd As String = If(args.Length > 0, args(0).ToLowerInvariant(), "")
        Console.WriteLine("WMDMCMD device stand-in")
        If cmd = "list" Then
            Console.WriteLine("Devices found:")
            If Directory.Exists(root) Then Console.WriteLine("1:" & Path.GetFileName(root.TrimEnd(Path.DirectorySeparatorChar)))
            Return 0
        End If
        ' The other commands name the device first: "devinfo 1", "dir 1", "md 1\name", "copy /O /I file 1\dir".
        Dim target As String = If(args.Length > 1, String.Join(" ", args.Skip(If(cmd = "copy", 4, 1))), "")
        ' Mono's process start reads an unquoted backslash as an escape, so "1\Videos" may come as
        ' "1Videos": the device is the leading "1", the folder the rest.
        If Not Directory.Exists(root) OrElse Not target.StartsWith("1") Then
            Console.Error.WriteLine("Device not found: " & target)
            Return 1
        End If
        Dim folder As String = target.Substring(1).TrimStart("\"c)
        Dim folders = New DirectoryInfo(root).GetDirectories().OrderBy(Function(d) d.Name).ToArray()
        Select Case cmd
            Case "devinfo"
                Console.WriteLine("Device 1")
                Console.WriteLine("--------")
                Console.WriteLine("Name:" & Path.GetFileName(root.TrimEnd(Path.DirectorySeparatorChar)))
                Console.WriteLine("Location:" & root)
                Console.WriteLine("Folders:" & folders.Length)
                Console.WriteLine("Used bytes:" & New DirectoryInfo(root).GetFiles("*", SearchOption.AllDirectories).Sum(Function(f) f.Length))
            Case "dir"
                Console.WriteLine("Listing of device 1")
                Console.WriteLine("Type   Modified")
                For Each d In folders
                    Console.WriteLine(("<DIR>  " & d.LastWriteTime.ToString("yyyy-MM-dd HH.mm")).PadRight(39) & d.Name)
                Next
                Console.WriteLine(folders.Length & " folder(s)")
                Console.WriteLine("End of listing")
            Case "md"
                Directory.CreateDirectory(Path.Combine(root, folder))
                Console.WriteLine("Folder created " & folder)
            Case "copy"
                Dim dest As String = Path.Combine(root, folder, Path.GetFileName(args(3)))
                File.Copy(args(3), dest, True)
                Console.WriteLine("Copied " & Path.GetFileName(args(3)) & " to device 1")
            Case Else
                Console.Error.WriteLine("Unknown command " & cmd)
                Return 2
        End Select
        Return 0
    End Function
End Module
