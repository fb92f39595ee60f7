' Holds one caption's name, text, position, font, measured rectangle and "R,G,B" color text, all
' fixed at construction and read-only afterwards; SavedSettings builds these and DvdAuthorFw
' copies their values into the project file.
Imports System.Drawing
Class MyLabel
    Private vName As String
    Private vText As String
    Private vLocation As Point
    Private vFont As Font
    Private vRectangle As Rectangle
    ''' <summary>
    ''' Decimal red, green and blue joined by commas, for example "0,0,255"; alpha is not kept.
    ''' </summary>
    Private vRGB As String
    Sub New(ByVal iName As String, ByVal iText As String, ByVal iLocation As Point, _
            ByVal iFont As Font, ByVal iRectangle As Rectangle, ByVal iRGB As String)
        vName = iName
        vText = iText
        vLocation = iLocation
        vFont = iFont
        vRectangle = iRectangle
        vRGB = iRGB
    End Sub
    Public ReadOnly Property Name() As String
        Get
            Return vName
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return vText
        End Get
    End Property
    Public ReadOnly Property Location() As Point
        Get
            Return vLocation
        End Get
    End Property
    Public ReadOnly Property Font() As Font
        Get
            Return vFont
        End Get
    End Property
    Public ReadOnly Property Rectangle() As Rectangle
        Get
            Return vRectangle
        End Get
    End Property
    Public ReadOnly Property RGB() As String
        Get
            Return vRGB
        End Get
    End Property
End Class
