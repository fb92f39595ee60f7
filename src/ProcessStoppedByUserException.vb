''' <summary>
''' Raised when the user stops a download, encode, transfer or upload.
''' </summary>
Public Class ProcessStoppedByUserException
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
