' Models a block of text drawn by its owner rather than as a control. It keeps the text, font,
' format flags, colours and location, plus the bounding Rectangle measured from them. Setters that
' change text, font or location remeasure the bounds. The drawing-visible setters also raise
' TextChanged so a listener can repaint. The NoRedraw and SetXNoReDraw members change the same
' state without raising the event. The highlight colours, location strings, MouseDown and
' OffsetLocation values are only stored and returned here.
#Region " text control "
Public Class TextRectangle
  ''' <summary>
  ''' The event carries no data, so handlers read the new state back from the properties.
  ''' </summary>
  Public Event TextChanged()
  Private vName As String
  Private vText As String
  ''' <summary>
  ''' vBackColor is not set by the constructor and stays Color.Empty until BackColor or SetColors
  ''' assigns it.
  ''' </summary>
  Private vForeColor, vBackColor As Color
  Private hlForeColor, hlBackColor, hlBorderColor As Color

  Private xLocString As String
  Private yLocString As String
  Private vLocation As Point
  Private vFont As Font
  Private vFlags As TextFormatFlags
  Private vRectangle As Rectangle
  Private vMouseDown As Boolean
  Private vOffsetLocation As Point

  Public Sub New(ByVal iName As String, ByVal iText As String, ByVal iForeColor As Color, ByVal iLocation As Point, ByVal iFont As Font, ByVal iFlags As TextFormatFlags)
    vName = iName
    vText = iText
    vForeColor = iForeColor
    vLocation = iLocation
    vFont = iFont
    vFlags = iFlags
    ' Measuring needs vText, vFont, vFlags and vLocation, so it must run after all of them are
    ' assigned.
    SetRectSize()
  End Sub
  Public Property MouseDown() As Boolean
    Get
      Return vMouseDown
    End Get
    Set(ByVal Value As Boolean)
      vMouseDown = Value

    End Set
  End Property
  Public Property OffsetLocation() As Point
    Get
      Return vOffsetLocation
    End Get
    Set(ByVal Value As Point)
      vOffsetLocation = Value
    End Set
  End Property
  Public Property ForeColor() As Color
    Get
      Return vForeColor
    End Get
    Set(ByVal Value As Color)
      vForeColor = Value
      RaiseEvent TextChanged()
    End Set
  End Property
  Public Property BackColor() As Color
    Get
      Return vBackColor
    End Get
    Set(ByVal Value As Color)
      vBackColor = Value
      RaiseEvent TextChanged()
    End Set
  End Property

  ''' <summary>
  ''' Changes the colour without raising TextChanged, so the caller must repaint itself.
  ''' </summary>
  Public WriteOnly Property SetTextColorNoRedraw() As Color
    Set(ByVal Value As Color)
      vForeColor = Value
    End Set
  End Property

  Public Sub SetColors(ByVal iBackColor As Color, ByVal iForeColor As Color, ByVal iBorderColor As Color)
    vBackColor = iBackColor
    vForeColor = iForeColor
    ' Raising the event once after both colours change avoids two repaints.
    RaiseEvent TextChanged()
  End Sub

  Public ReadOnly Property HighLightForeColor() As Color
    Get
      Return hlForeColor
    End Get
  End Property
  Public ReadOnly Property HighLightBorderColor() As Color
    Get
      Return hlBorderColor
    End Get
  End Property
  Public ReadOnly Property HighLightBackColor() As Color
    Get
      Return hlBackColor
    End Get
  End Property
  Public Sub SetHighLightedColors(ByVal iBackColor As Color, ByVal iForeColor As Color, ByVal iBorderColor As Color)
    hlBackColor = iBackColor
    hlForeColor = iForeColor
    hlBorderColor = iBorderColor
  End Sub

  Public ReadOnly Property Name() As String
    Get
      Return vName
    End Get
  End Property
  Public Property Text() As String
    Get
      Return vText
    End Get
    Set(ByVal Value As String)
      vText = Value
      ' The bounds are remeasured before the event fires, so handlers see the new size.
      SetRectSize()
      RaiseEvent TextChanged()
    End Set
  End Property
  Public Property TextNoRedraw() As String
    Get
      Return vText
    End Get
    Set(ByVal Value As String)
      vText = Value
      SetRectSize()
    End Set
  End Property

  Public Property Font() As Font
    Get
      Return vFont
    End Get
    Set(ByVal Value As Font)
      vFont = Value
      SetRectSize()
      RaiseEvent TextChanged()
    End Set
  End Property
  Public WriteOnly Property SetFontNoReDraw() As Font
    Set(ByVal Value As Font)
      vFont = Value
      SetRectSize()
    End Set
  End Property
  Public WriteOnly Property SetLocationNoReDraw() As Point
    Set(ByVal value As Point)
      vLocation = value
      ' vRectangle is only remeasured by SetRectSize, so a move must update its Location here as
      ' well, or hit tests would use the old position.
      vRectangle.Location = value
    End Set
  End Property
  Public Property xLocationString() As String
    Get
      Return xLocString
    End Get
    Set(ByVal value As String)
      xLocString = value
    End Set
  End Property
  Public Property yLocationString() As String
    Get
      Return yLocString
    End Get
    Set(ByVal value As String)
      yLocString = value
    End Set
  End Property

  Public Property Location() As Point
    Get
      Return vLocation
    End Get
    Set(ByVal value As Point)
      vLocation = value
      vRectangle.Location = value
      RaiseEvent TextChanged()
    End Set
  End Property

  Public ReadOnly Property FormatFlags() As TextFormatFlags
    Get
      Return vFlags
    End Get
  End Property

  ''' <summary>
  ''' Rectangle is a value type, so callers get a copy and changing it does not move the text.
  ''' </summary>
  Public ReadOnly Property Rectangle() As Rectangle
    Get
      Return vRectangle
    End Get
  End Property

  Private Sub SetRectSize()
    Dim sz As Size
    ' The measured size depends only on the text, font and flags; the position comes from
    ' vLocation.
    sz = TextRenderer.MeasureText(vText, vFont, New Size(0, 0), vFlags)

    vRectangle = Mods.GetMyRectangle(vLocation, sz)
  End Sub
End Class
#End Region
