' Holds a named pair of text and background colours. The public constructor fills Themes with
' eleven preset entries, each built by the private constructor, and ToString returns the name so
' that list controls show it.
Imports System.Drawing

Friend Class Theme
    Private tName As String
    Private bColor As Color
    Private fColor As Color
    Public Themes As New Collection


    Public ReadOnly Property Name() As String
        Get
            Return tName
        End Get
    End Property

    Public ReadOnly Property BackGroundColor() As Color
        Get
            Return bColor
        End Get
    End Property

    Public ReadOnly Property ForeGroundColor() As Color
        Get
            Return fColor
        End Get
    End Property

    ''' <summary>
    ''' Values start at 1, so User is 2 and Chameleon is 11.
    ''' </summary>
    Enum Style As Byte
        None = 1
        User
        August
        MostlyCloudy
        Desert
        Midnight
        Peach
        Pigskin
        RainyDay
        SunRise
        Chameleon
    End Enum

    Public Overrides Function ToString() As String
        Return tName
    End Function

    Public Sub New()
        Themes.Add(New Theme(Style.None, "None", SystemColors.ControlText, SystemColors.Control))
        ' The User colours are read from settings when the list is built, so a later change in
        ' settings does not reach a list that already exists.
        Themes.Add(New Theme(Style.None, "User", My.Settings.sForeColor, My.Settings.sBackColor))
        Themes.Add(New Theme(Style.August, "August", Color.DarkSalmon, Color.SaddleBrown))
        ' Color.Empty for both colours gives Chameleon no fixed colour of its own.
        Themes.Add(New Theme(Style.Chameleon, "Chameleon", Color.Empty, Color.Empty))
        Themes.Add(New Theme(Style.MostlyCloudy, "Mostly Cloudy", Color.MidnightBlue, Color.Silver))
        Themes.Add(New Theme(Style.Desert, "Desert", Color.Black, Color.BurlyWood))
        Themes.Add(New Theme(Style.Midnight, "Midnight", Color.WhiteSmoke, Color.Black))
        Themes.Add(New Theme(Style.Peach, "Peach", Color.Black, Color.PeachPuff))
        Themes.Add(New Theme(Style.Peach, "Pigskin", Color.MintCream, Color.Maroon))
        Themes.Add(New Theme(Style.RainyDay, "Rainy day", Color.DarkBlue, Color.LightGray))
        Themes.Add(New Theme(Style.SunRise, "Sun Raise", Color.Black, Color.NavajoWhite))
    End Sub


    ''' <summary>
    ''' The foreground colour comes before the background, so Midnight gets WhiteSmoke text on
    ''' Black. Each entry made here has its own empty Themes collection, because the field
    ''' initializer runs for every instance.
    ''' </summary>
    Private Sub New(ByVal tStyle As Style, ByVal t_Name As String, ByVal fg_Color As Color, ByVal bg_Color As Color)
        tName = t_Name
        bColor = bg_Color
        fColor = fg_Color
    End Sub

End Class
