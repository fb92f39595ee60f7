' Holds the title, description, category, tag, file path and username of a clip, all fixed by the
' constructor and exposed only through read-only properties. Filename and FullPath both come from
' the one filename argument.
Imports System.IO

Public Class YouTubeClipAddedEventArgs
    Private iTitle As String
    Private iDescription As String
    Private iCategory As YouTube.Uploader.Category
    Private iTag As String
    Private iFilename As String
    Private iFullPath As String
    Private iUsername As String

    Public Sub New(ByVal Title As String, ByVal Description As String, ByVal Category As YouTube.Uploader.Category, ByVal Tag As String, ByVal filename As String, ByVal username As String)
        iTitle = Title
        iDescription = Description
        iCategory = Category
        iTag = Tag
        ' Drops the folder and the last extension, so "C:\clips\show.part1.mpg" gives
        ' "show.part1", and a Nothing argument gives Nothing.
        iFilename = Path.GetFileNameWithoutExtension(filename)
        ' Keeps the argument exactly as passed, so a relative path stays relative.
        iFullPath = filename
        iUsername = username
    End Sub
    Public ReadOnly Property Title() As String
        Get
            Return iTitle
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return iDescription
        End Get
    End Property
    Public ReadOnly Property Category() As YouTube.Uploader.Category
        Get
            Return iCategory
        End Get
    End Property
    ''' <summary>
    ''' Returns the Tag argument unchanged, with no splitting into separate keywords.
    ''' </summary>
    Public ReadOnly Property Keywords() As String
        Get
            Return iTag
        End Get
    End Property

    Public ReadOnly Property Filename() As String
        Get
            Return iFilename
        End Get
    End Property

    Public ReadOnly Property FullPath() As String
        Get
            Return iFullPath
        End Get
    End Property
    Public ReadOnly Property Username() As String
        Get
            Return iUsername
        End Get
    End Property
End Class
