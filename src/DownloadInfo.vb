''' <summary>
''' Resolves a link to a final URL, a display name, a path and a size before any download starts.
''' For the A_YouTube type, and only when uTubeDownloadEnabled() is True, it reads the page, takes
''' the text between two markers with a regex to build a second request, and names the item after
''' the page title. For C_RemoteFile it requests the URL and names the item after the last part of
''' the response URI. In any other case the fields stay Nothing and 0, and the properties return
''' them unchanged apart from DisplayName, which passes through ReplaceInvalidChars on each read.
''' </summary>
Friend Class DownloadInfo
    'store the download informations

    Private iAbsoluteUri As String
    Private iDisplayName As String
    Private iProcessPath As String
    Private iFileSize As Long

    Public Sub New(ByVal UrlAddress As String, ByVal thisLink As LinkType)
        ' create a download file retriever
        Dim getResponse As System.Net.WebResponse = Nothing
        Dim vrequest As System.Net.HttpWebRequest = Nothing

        Select Case thisLink
            Case LinkType.A_YouTube ' from youtube
                If uTubeDownloadEnabled() Then
                    Dim ubURlBuilder As New UriBuilder(UrlAddress)

                    vrequest = DirectCast(System.Net.WebRequest.Create(ubURlBuilder.Uri), System.Net.HttpWebRequest)
                    getResponse = DirectCast(vrequest.GetResponse, System.Net.HttpWebResponse)

                    Dim sr As New System.IO.StreamReader(getResponse.GetResponseStream, System.Text.Encoding.UTF8)
                    Dim WebContent = sr.ReadToEnd()

                    Dim fileGETstr As String = System.Text.RegularExpressions.Regex. _
                        Match(WebContent, "\b(?<=watch_fullscreen).*\b(?<=title)").ToString

                    getResponse.Close()
                    fileGETstr.Replace("?video_id=", "")
                    Dim fileGET_URL As String = "http://www.youtube.com/get_video?" & _
                        fileGETstr.Replace("?video_id=", "video_id=")

                    getResponse = DirectCast(System.Net.WebRequest.Create(fileGET_URL).GetResponse, System.Net.HttpWebResponse)
                    ' The title is lowercased before the prefix is removed, so "YouTube - Clip"
                    ' becomes "clip".
                    iDisplayName = System.Text.RegularExpressions.Regex.Match(WebContent, "(?<=<(title)>).*(?=<\/\1>)").ToString.ToLower.Replace("youtube - ", "")
                    UrlAddress = getResponse.ResponseUri.AbsoluteUri
                End If
            Case LinkType.C_RemoteFile
                ' http, https and ftp links alike.
                getResponse = System.Net.WebRequest.Create(UrlAddress).GetResponse
                ' The name comes from the response URI, after any redirect, so a final URI ending
                ' in "/dl/tool.zip" gives "tool.zip".
                iDisplayName = IO.Path.GetFileName(getResponse.ResponseUri.AbsoluteUri)
        End Select

        ' finishup
        If getResponse IsNot Nothing Then
            ' ProcessPath takes the path of vrequest.Address when the first request was made, and
            ' of the response URI otherwise; ContentLength is -1 when the server sends no length.
            SetProperties(iDisplayName, getResponse.ResponseUri.AbsoluteUri, If(vrequest IsNot Nothing, vrequest.Address, getResponse.ResponseUri).AbsolutePath, getResponse.ContentLength)
            getResponse.Close()
        End If
    End Sub

    Private Sub SetProperties(ByVal pDisplayName As String, ByVal pAbsoluteUri As String, ByVal pProcessPath As String, ByVal pFileSize As Long)

        iDisplayName = pDisplayName
        iAbsoluteUri = pAbsoluteUri
        iProcessPath = pProcessPath
        iFileSize = pFileSize
    End Sub

    Public ReadOnly Property DisplayName() As String
        Get
            Return ReplaceInvalidChars(iDisplayName)
        End Get
    End Property

    Public ReadOnly Property AbsolutePath() As String
        Get
            Return iAbsoluteUri
        End Get
    End Property

    Public ReadOnly Property ProcessPath() As String
        Get
            Return iProcessPath
        End Get
    End Property

    Public ReadOnly Property FileSize() As Long
        Get
            Return iFileSize
        End Get
    End Property
End Class
