' Stand-in for Engines/Comskip.exe, the commercial detector: hands the scan on to Debian's comskip
' with the Comskip.ini that lies beside it (Engines/Comskip.ini). comskip then writes the .txt ad
' list, the Cuttermaran .cpf and the .log beside the source clip, where the program picks them up.
' Its console output is read and dropped, as the program starts it without a window.
Module Comskip
    Function Main(ByVal args() As String) As Integer
        Dim ini As String = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location), "Comskip.ini")
        Dim quoted = args.Select(Function(a) """" & a & """")
        Using scan As Process = Process.Start(New ProcessStartInfo("comskip", "--ini=""" & ini & """ " & String.Join(" ", quoted)) With
                                              {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            scan.BeginErrorReadLine()
            scan.StandardOutput.ReadToEnd()
            scan.WaitForExit()
            Return scan.ExitCode
        End Using
    End Function
End Module
