Imports System.Text.RegularExpressions

Namespace Versioning
Public Module Info
    Private Const RevStr As String = ".R"
    ''' <summary>
    ''' Year 2000-2099, then 0, then build 0-99, then revision 1-99, e.g. "2012.0.5.3".
    ''' </summary>
    Private Const VerAssyPattern As String = "20[0-9][0-9]\.0\.[0-9][0-9]?\.[1-9][0-9]?"

    ''' <summary>
    ''' Example: "App" with 2012.0.5.3 gives "App2012r053".
    ''' </summary>
    Function VersionFilenameStr(ByVal name As String, ByVal version As Version) As String
        Return name & GetVersionStr(version).Replace(".", "").ToLower
    End Function
    ''' <summary>
    ''' Reverses VersionFilenameStr: "2012r053" becomes year 2012, two build digits 05, and revision
    ''' 3, giving 2012.0.5.3. With no match, CInt of the empty text throws.
    ''' </summary>
    Private Function VersionFilenameStrToVersion(ByVal filename As String) As Version
        Dim rOpt As RegexOptions = RegexOptions.IgnoreCase
        Dim matchName As String = Regex.Match(filename, "\d{4}r\d{2}\d\d*", rOpt).Value
        Dim matchMajor As String = Regex.Match(matchName, "\d{4}(?=r)", rOpt).Value
        Dim matchBuild As String = Regex.Match(matchName, "(?<=\d{4}r)\d{2}", rOpt).Value
        Dim matchRevision As String = Regex.Match(matchName, "(?<=\d{4}r\d{2})\d*", rOpt).Value
        Dim major As Integer = CInt(matchMajor)
        Dim build As Integer = CInt(matchBuild)
        Dim Revision As Integer = CInt(matchRevision)
        Return New Version(major, 0, build, Revision)
    End Function

    ''' <summary>
    ''' Minor is never written. Build is padded to two digits, e.g. 2012.0.5.3 gives "2012.R05.3".
    ''' </summary>
    Public Function GetVersionStr(ByVal version As Version) As String
        Dim iZero As String = ""
        Dim fmt As String = ""

        With version
            If .Build > 9 Then
                iZero = ""
            Else
                iZero = "0"
            End If
            fmt = String.Format("{0}.R{1}{2}.{3}", .Major, iZero, .Build, .Revision)
        End With
        Return fmt
    End Function
    Public Function GetVersionStr() As String
        Return Info.GetVersionStr(AppInfo.version)
    End Function


    Public Enum VersionCompare As Integer
        A_OlderThan_B
        A_NewerThan_B
        A_SameAs_B
        Unknown
    End Enum

    Public Function CompareAtoB(ByVal VersionA As Version, ByVal VersionB As Version) As VersionCompare
        If VersionA.ToString = VersionB.ToString Then
            Return VersionCompare.A_SameAs_B
        End If

        ' the logic behind A or B is newer then really comes down to comparing
        ' the first part if same then compare second part until a winner or tie break.


        ' so first compare year
        Dim Aone As Integer() = New Integer() {VersionA.Major, 0, VersionA.Build, VersionA.Revision}
        Dim Bone As Integer() = New Integer() {VersionB.Major, 0, VersionB.Build, VersionB.Revision}

        Dim i As Integer
        For i = 0 To Aone.GetUpperBound(0)
            If Aone(i) > Bone(i) Then Return VersionCompare.A_NewerThan_B
            If Aone(i) < Bone(i) Then Return VersionCompare.A_OlderThan_B
        Next i

        ' if we get this far then one is older to me
        Return VersionCompare.A_OlderThan_B

    End Function
    Public Function VersionOk(ByVal version As Version) As Boolean
        ' Build and Revision must both be above 0, e.g. 2012.0.0.1 is rejected.
        Dim badrev As Boolean = Not (version.Build > 0 AndAlso version.Revision > 0)
        Return Text.RegularExpressions.Regex.IsMatch(version.ToString, VerAssyPattern) AndAlso Not badrev
    End Function
End Module
End Namespace
