''' <summary>
''' Raised when ffmpeg rejects its options or cannot write its output.
''' </summary>
Public Class ffmpegOptionsException
    Inherits Exception
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
