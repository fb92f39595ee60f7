' Module-wide screen state: DvdAuthorFw sets the screen type and TV-safe rectangle, and
' SavedSettings reads them to choose settings and lay out captions.
Imports System.Drawing
Public Module MyScreen

    Private Stype As BackGroundMaker.ScreenType
    Private tRect As Rectangle
    Property Type() As Byte
        Get
            Return Stype
        End Get
        Set(ByVal value As Byte)
            Stype = value
        End Set
    End Property
    Property ActiveTvSafeRectF() As System.Drawing.Rectangle
        Get
            Return tRect
        End Get
        Set(ByVal value As System.Drawing.Rectangle)
            tRect = value
        End Set
    End Property
End Module
