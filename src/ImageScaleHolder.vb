''' <summary>
''' Holds one shared scale value, starting at 4, for other code.
''' </summary>
Public Module ImageScaleHolder
    Public ImageScale As Byte = 4
End Module
