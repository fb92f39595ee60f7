' Stand-in for the ffmpeg build of about 2009 that the program runs as Engines/ffmpeg.exe. It maps
' that build's options to Debian's /usr/bin/ffmpeg, which does the work, and rewrites its stderr
' into the older text the program's parsers read: "Stream #0.0: Video: codec, pixfmt, WxH [PAR a:b
' DAR c:d], N kb/s, R tb(r)", "Audio: codec, N Hz, channels, N kb/s", time= in seconds, one
' progress line per line, and "Must supply at least one output file" after a bare -i.
' It also stands in for AviSynth, the Windows frame server through which that build read .avs
' scripts: an -i input ending in .avs is read as a script, and the clip named in its
' DirectShowSource("...") call is handed to Debian's ffmpeg in its place, for the probe and the
' encode. Nothing else of the script is interpreted.
Imports System.Globalization
Imports System.Text.RegularExpressions

Module Ffmpeg
    Private ReadOnly Flags As String() = {"-y", "-n", "-an", "-vn", "-sameq", "-deinterlace", "-copyts"}
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Source As String

    Function Main(ByVal args() As String) As Integer
        Dim out As New List(Of String), steps As New List(Of Integer())
        Dim size() As Integer = Nothing
        Dim k As Integer = 0
        Dim at As Integer = Array.IndexOf(args, "-i") + 1
        If at > 0 AndAlso at < args.Length AndAlso args(at).EndsWith(".avs", StringComparison.OrdinalIgnoreCase) Then
            args(at) = Regex.Match(File.ReadAllText(args(at)), "DirectShowSource\(""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value
        End If
        Source = args.SkipWhile(Function(a) a <> "-i").Skip(1).FirstOrDefault
        While k < args.Length
            Dim a As String = args(k), v As String = If(k + 1 < args.Length, args(k + 1), "")
            Dim hasValue As Boolean = a.StartsWith("-") AndAlso a.Length > 1 AndAlso Not Flags.Contains(a)
            Dim m As Match = Regex.Match(a, "^-(crop|pad)(top|bottom|left|right)$")
            If m.Success Then
                ' Neighbouring crop (or pad) options make one step; steps run in the order given.
                Dim kind As Integer = If(m.Groups(1).Value = "crop", -1, 1)
                If steps.Count = 0 OrElse steps(steps.Count - 1)(0) <> kind Then steps.Add({kind, 0, 0, 0, 0})
                steps(steps.Count - 1)(Array.IndexOf({"top", "bottom", "left", "right"}, m.Groups(2).Value) + 1) = CInt(v)
            ElseIf a = "-s" Then
                size = v.Split("x"c).Select(Function(n) CInt(n)).ToArray
                steps.Add({0, size(0), size(1), 0, 0})
            ElseIf a = "-deinterlace" Then
                steps.Add({2, 0, 0, 0, 0})
            ElseIf a = "-sameq" Then
                out.AddRange({"-q:v", "1"})
            ElseIf a = "-qscale" Then
                out.AddRange({"-q:v", v})
            ElseIf a = "-loop_output" Then
                out.AddRange({"-loop", v})
            ElseIf a = "-title" Then
                out.AddRange({"-metadata", "title=" & v})
            ElseIf a = "-f" AndAlso v = "aac" Then
                out.AddRange({"-f", "adts"})
            ElseIf v = "libfaac" Then
                out.AddRange({a, "aac"})
            ElseIf a = "-target" AndAlso v = "dvd" Then
                ' The old build took the TV norm of a plain "dvd" target from the frame rate.
                Dim r As Integer = Array.IndexOf(args, "-r"), rate As Double = If(r > 0, Val(args(r + 1)), SourceRate(args(Array.IndexOf(args, "-i") + 1)))
                out.AddRange({a, If(rate = 25, "pal-dvd", If(rate < 24, "film-dvd", "ntsc-dvd"))})
            ElseIf Not a.StartsWith("-") AndAlso (k = 0 OrElse args(k - 1) <> "-i") Then
                ' An output file: the crop, scale and pad steps given for it become one filter chain.
                If steps.Count > 0 Then out.AddRange({"-vf", Chain(steps, size)})
                If size IsNot Nothing Then out.AddRange({"-s", size(0) & "x" & size(1)})
                out.Add(a) : steps.Clear() : size = Nothing
                hasValue = False
            Else
                out.Add(a)
                If hasValue Then out.Add(v)
            End If
            k += If(hasValue, 2, 1)
        End While
        Return Run(out)
    End Function

    ''' <summary>Steps are {kind, top or width, bottom or height, left, right}: -1 crop, 1 pad, 0 scale, 2 deinterlace.</summary>
    Private Function Chain(ByVal steps As List(Of Integer()), ByVal size() As Integer) As String
        Dim parts As New List(Of String)
        For Each s As Integer() In steps
            Select Case s(0)
                Case 0 : parts.Add(String.Format("scale={0}:{1}", s(1), s(2)))
                Case 2 : parts.Add("yadif")
                Case -1 : parts.Add(String.Format("crop=iw-{0}:ih-{1}:{2}:{3}", s(3) + s(4), s(1) + s(2), s(3), s(1)))
                Case 1 : parts.Add(String.Format("pad=iw+{0}:ih+{1}:{2}:{3}", s(3) + s(4), s(1) + s(2), s(3), s(1)))
            End Select
            ' Crop and pad after the scale change the final frame size.
            If Math.Abs(s(0)) = 1 AndAlso parts.Any(Function(p) p.StartsWith("scale")) Then
                size(0) += s(0) * (s(3) + s(4))
                size(1) += s(0) * (s(1) + s(2))
            End If
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>The frame rate of the first video stream of a source, 0 when it has none.</summary>
    Private Function SourceRate(ByVal file As String) As Double
        Dim info As New ProcessStartInfo("ffprobe", "-v error -select_streams v:0 -show_entries stream=r_frame_rate -of csv=p=0 " & Quote(file)) _
            With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim r() As String = (Process.Start(info).StandardOutput.ReadToEnd.Trim & "/1").Split("/"c)
        Return Val(r(0)) / Math.Max(Val(r(1)), 1)
    End Function

    ''' <summary>The number of frames of the first video stream of a source, counted by reading it.</summary>
    Private Function Frames(ByVal file As String) As Double
        Dim info As New ProcessStartInfo("ffprobe", "-v error -count_packets -select_streams v:0 -show_entries stream=nb_read_packets -of csv=p=0 " & Quote(file)) _
            With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Return Val(Process.Start(info).StandardOutput.ReadToEnd)
    End Function

    Private Function Quote(ByVal a As String) As String
        Return """" & a.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    Private Function Run(ByVal args As List(Of String)) As Integer
        ' setpriv ends ffmpeg with this process, which is killed when the user cancels.
        Dim info As New ProcessStartInfo("setpriv", "--pdeathsig KILL /usr/bin/ffmpeg " & String.Join(" ", args.Select(AddressOf Quote))) _
            With {.UseShellExecute = False, .RedirectStandardError = True}
        Using p As Process = Process.Start(info)
            ' The program sets the priority of this process; ffmpeg follows it.
            Dim follow As New Threading.Timer(Sub()
                                                  Try
                                                      p.PriorityClass = Process.GetCurrentProcess.PriorityClass
                                                  Catch
                                                  End Try
                                              End Sub, Nothing, 0, 500)
            Dim line As New Text.StringBuilder
            Dim c As Integer = p.StandardError.Read()
            While c >= 0
                If c = 13 OrElse c = 10 Then
                    If line.Length > 0 Then Console.Error.WriteLine(OldForm(line.ToString))
                    line.Clear()
                Else
                    line.Append(ChrW(c))
                End If
                c = p.StandardError.Read()
            End While
            If line.Length > 0 Then Console.Error.WriteLine(OldForm(line.ToString))
            p.WaitForExit()
            follow.Dispose()
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>Rewrites one line of Debian's ffmpeg into the form the old build printed.</summary>
    Private Function OldForm(ByVal line As String) As String
        line = line.TrimEnd.Replace("At least one output file must be specified", "Must supply at least one output file") _
                   .Replace("No such file or directory", "no such file or directory").Replace("Invalid framerate value", "Incorrect frame rate") _
                   .Replace("Unrecognized option", "unrecognized option").Replace("Output file #0 does not", "Output file does not")
        line = Regex.Replace(line, "#(\d+):(\d+)", "#$1.$2")
        line = Regex.Replace(line, "time=(-?)(\d+):(\d+):(\d+(\.\d+)?)", Function(t) "time=" & t.Groups(1).Value & _
            (CInt(t.Groups(2).Value) * 3600 + CInt(t.Groups(3).Value) * 60 + Double.Parse(t.Groups(4).Value, Inv)).ToString("0.00", Inv))
        ' The old build estimated the length of a raw stream, such as an .m2v, that Debian's leaves N/A.
        If line.Contains("Duration: N/A") Then
            line = line.Replace("Duration: N/A", "Duration: " & TimeSpan.FromSeconds(Frames(Source) / Math.Max(SourceRate(Source), 1)).ToString("hh\:mm\:ss\.ff"))
        End If
        Dim m As Match = Regex.Match(line, "^(\s*Stream #\d+\.\d+\S*: (Video|Audio): )(.*)$")
        If Not m.Success Then Return line
        Dim rest As String = m.Groups(3).Value, before As String = ""
        While before <> rest
            before = rest
            rest = Regex.Replace(rest, "\s*\([^()]*\)", "")
        End While
        Dim fields As List(Of String) = rest.Split({", "}, StringSplitOptions.None).ToList
        Dim kept As New List(Of String)
        If m.Groups(2).Value = "Audio" Then
            kept.AddRange(fields.Take(3))
            kept.AddRange(fields.Skip(3).Where(Function(f) f.EndsWith("kb/s")))
        Else
            Dim sizeAt As Integer = fields.FindIndex(Function(f) Regex.IsMatch(f, "^\d+x\d+"))
            If sizeAt < 0 Then Return m.Groups(1).Value & rest
            kept.AddRange(fields.Take(sizeAt + 1))
            Dim wh As Match = Regex.Match(kept(sizeAt), "^(\d+)x(\d+)")
            If Not kept(sizeAt).Contains("[") Then
                Dim w As Integer = CInt(wh.Groups(1).Value), h As Integer = CInt(wh.Groups(2).Value), g As Integer = Gcd(w, h)
                kept(sizeAt) &= String.Format(" [PAR 1:1 DAR {0}:{1}]", w \ g, h \ g)
            End If
            kept(sizeAt) = kept(sizeAt).Replace("[SAR ", "[PAR ")
            kept.AddRange(fields.Skip(sizeAt + 1).Where(Function(f) f.EndsWith("kb/s")))
            Dim tbr As String = fields.FirstOrDefault(Function(f) f.EndsWith(" tbr"))
            If tbr IsNot Nothing Then kept.Add(Double.Parse(tbr.Replace(" tbr", "").Replace("k", "000"), Inv).ToString("0.00", Inv) & " tb(r)")
        End If
        Return m.Groups(1).Value & String.Join(", ", kept)
    End Function

    Private Function Gcd(ByVal a As Integer, ByVal b As Integer) As Integer
        Return If(b = 0, Math.Max(a, 1), Gcd(b, a Mod b))
    End Function
End Module
