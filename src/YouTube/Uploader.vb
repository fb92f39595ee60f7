' Sends a video file to YouTube as one multipart/related POST made of an Atom XML metadata part,
' the raw file bytes and a closing boundary. Before that, it logs the stored user in with a
' ClientLogin form post and keeps the returned Auth token on the user record for a day. Upload
' runs on the caller's thread or on a new thread, but every event it raises goes through
' SyncFrm.Invoke, so handlers run on the form's thread. Counters, the reply text and the cancel
' flag are Shared, so they hold one upload's numbers at a time. Upload sends AuthToken as it
' stands, so IsAuthorized must fill it before StartUpload.
Imports System.Text.RegularExpressions
Imports KissDejaVu.Data
Imports System.IO
Imports System.Net
Imports System.Threading


Namespace YouTube
Public Class Uploader
    ''' <summary>
    ''' When True, a login rejected with an error body becomes a descriptive WebException from
    ''' AuthErrHandler; GetAuthToken turns it off so a rejection only yields msgNG.
    ''' </summary>
    Protected RaiseLoginErrors As Boolean = True

    Public Event OnProgress(ByVal sender As Object, _
                        ByVal e As YouTubeUploadEventsArgs)
    Public Event OnUploadDone(ByVal sender As Object, _
                        ByVal e As YouTubeUploadDoneEventArgs)
    Public Event OnCleanup(ByVal sender As Object)
    Public Event OnRetrieveURl()

    ''' <summary>
    ''' Holds the server's reply to the upload; VideoUrlFound fills it before OnUploadDone, whose
    ''' VideoUrl reads the video id from it.
    ''' </summary>
    Protected Shared responseString As String
    ''' <summary>
    ''' Set by Cancel from any thread, polled before each chunk in Upload, and read in Upload's
    ''' Catch to pick which exception is thrown.
    ''' </summary>
    Protected Shared iUploadCanceled As Boolean

    ' The upload progress counters used to calculate percent done
    Protected Shared iTotalBytesToSend As Long = 0
    Protected Shared iTotalBytesSent As Long = 0
    ''' <summary>
    ''' Stopwatch time at the last chunk; with iTotalBytesSent it gives TransRate in bytes per
    ''' millisecond.
    ''' </summary>
    Protected Shared iTotalmilliSeconds As Long = 0

    ' offset boundary of content
    Private Const lineTerm As String = vbCrLf
    ''' <summary>
    ''' The value already starts with two dashes, so boundary has four; the Content-Type header
    ''' declares this value, and the body lines add the usual two-dash delimiter prefix to it.
    ''' </summary>
    Private Const boundaryheader As String = "--trailsinthesand98238973287"
    Private Const boundary As String = "--" & boundaryheader
    ''' <summary>
    ''' The lookbehind and lookahead make the match only the text between the video feed prefix of
    ''' the reply's id element and its closing tag, so Match.Value is the video id itself.
    ''' </summary>
    Private Const videoNamePattern As String = _
        "(?<=<id>http://gdata.youtube.com/feeds/api/videos/).*(?=</id>)"

    Public Const msgOK As String = "Status: username=ok password=ok"
    Public Const msgNG As String = "Status: username or password is not recognized."
    ''' <summary>
    ''' The Auth token, set by IsAuthorized from the one-day cache or through AuthToken after a new
    ''' login, and sent by Upload in the Authorization header.
    ''' </summary>
    Private authStr As String

    Public Property AuthToken() As String
        Get
            Return authStr
        End Get
        Set(value As String)
            authStr = value
        End Set
    End Property

    ''' <summary>
    ''' Same signature as GetAuthToken, so callers can run that method through BeginInvoke.
    ''' </summary>
    Public Delegate Function GetAuthTokenAsync(ByVal username As String) As String()

    ''' <summary>
    ''' The public constructor picks curUser from users by name; the protected one leaves curUser as
    ''' Nothing, so IsAuthorized() and Upload cannot run on such an instance.
    ''' </summary>
    Private users As New Data.KissData.AppUsers
    Private curUser As Data.KissData.AppUsers.User

    Private title As String = ""
    Private description As String = ""
    Private iCategory As String = ""
    Private keywords As String = ""
    Private videoFileName As String = ""

    ''' <summary>
    ''' Upload, ThrowException and the progress setter all call its Invoke, also on the synchronous
    ''' path, so it must be a live form with a handle.
    ''' </summary>
    Private SyncFrm As Form

    ''' <summary>
    ''' Each name carries a two-character sort prefix; AuthErrHandler drops it with Remove(0, 2) to
    ''' get the word the server sends, e.g. A_BadAuthentication becomes BadAuthentication.
    ''' </summary>
    Private Enum AuthErr As Byte
        A_BadAuthentication
        B_NotVerified
        C_TermsNotAgreed
        D_Captcha
        E_Unknown
        F_AccountDeleted
        G_AccountDisabled
        H_ServiceDisabled
        I_ServiceUnavailable
    End Enum

    ''' <summary>
    ''' Tests the error body against each word in enum order, case-insensitively and anywhere in the
    ''' text, and throws for the first hit. A Captcha match, or text matching none of the words,
    ''' throws nothing, so the caller's login then returns False.
    ''' </summary>
    Protected Sub AuthErrHandler(ByVal Err As String)
        Dim rOpt As RegexOptions = RegexOptions.IgnoreCase
        If True = Regex.IsMatch(Err, AuthErr.A_BadAuthentication.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The login request used a username or password that is not recognized.")
        ElseIf True = Regex.IsMatch(Err, AuthErr.B_NotVerified.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The account email address has not been verified.")
        ElseIf True = Regex.IsMatch(Err, AuthErr.C_TermsNotAgreed.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The user has not agreed to terms.")
        ElseIf True = Regex.IsMatch(Err, AuthErr.D_Captcha.ToString.Remove(0, 2), rOpt) Then
            'NOTE: In addition to a Error response, a successful login attempt may return a CAPTCHA challenge.
            '      CAPTCHAs are most frequently returned if you have tried to log in to an account several
            '      times with an incorrect password.
            '       
            '      A Captcha response will return four values:
            '       
            '          CaptchaToken : is a long string that identifies the specific CAPTCHA.
            '          CaptchaUrl: is a path to an image that the user must correctly identify.
            '          Error: will contain a CaptchaRequired message.
            '          url:
            ' The user must enter the solution to the CAPTCHA and then post their ClientLogin request again, 
            ' this time including the logintoken and logincaptcha parameters with their original request:
            ' 
            ' Email=email& Passwd=password& service=service& source=company–applicationname-versionID& logintoken=captchatoken& logincaptcha=captchaanswer
            '
            ' The CAPTCHA process must be followed closely. 
        ElseIf True = Regex.IsMatch(Err, AuthErr.E_Unknown.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The error is unknown or unspecified")
        ElseIf True = Regex.IsMatch(Err, AuthErr.F_AccountDeleted.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The user account has been deleted.")
        ElseIf True = Regex.IsMatch(Err, AuthErr.G_AccountDisabled.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The user account has been disabled.")
        ElseIf True = Regex.IsMatch(Err, AuthErr.H_ServiceDisabled.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The user's access to the specified service has been disabled.")
        ElseIf True = Regex.IsMatch(Err, AuthErr.I_ServiceUnavailable.ToString.Remove(0, 2), rOpt) Then
            Throw New WebException("The service is not available; try again later.")
        End If
    End Sub


    ''' <summary>
    ''' A stored user always gets a new login through the User overload, whatever token it has
    ''' cached.
    ''' </summary>
    Protected Function IsAuthorized(ByVal username As String) As Boolean
        ' A name that is not stored is not authorized.
        Dim user As Data.KissData.AppUsers.User = Data.KissData.GetUser(username)
        Return user IsNot Nothing AndAlso IsAuthorized(user)
    End Function

    ''' <summary>
    ''' Uses a throwaway Uploader with login errors off, so a rejected login gives msgNG instead of
    ''' an exception. Returns the status text and the token, which stays Nothing when no login reply
    ''' arrived.
    ''' </summary>
    Public Shared Function GetAuthToken(ByVal username As String) As String()
        Dim msg As String
        Dim vUploader As New Uploader
        vUploader.RaiseLoginErrors = False
        If vUploader.IsAuthorized(username) Then
            msg = msgOK
        Else
            msg = msgNG
        End If
        vUploader.RaiseLoginErrors = True
        Return New String() {msg, vUploader.authStr}
    End Function

    ''' <summary>
    ''' Reuses the cached token while curUser.Tick is at most a day old: one saved 20 hours ago
    ''' gives TotalDays of about 0.83 and is reused, while one 30 hours old (1.25) or a Tick in the
    ''' future (negative) causes a new login. Tick must hold a numeric string for CLng.
    ''' </summary>
    Public Function IsAuthorized() As Boolean
        Dim curTime As DateTime = Now
        Dim ticksSpanned As Long = curTime.Ticks - CLng(curUser.Tick)
        Dim timeSpanned As TimeSpan = TimeSpan.FromTicks(ticksSpanned)
        Dim totaldays As Double = timeSpanned.TotalDays

        If totaldays >= 0 AndAlso totaldays <= 1 Then
            authStr = curUser.AuthString
            Return True
        Else
            Return IsAuthorized(curUser)
        End If
    End Function

    ''' <summary>
    ''' Posts the escaped email and password with service youtube and the product name as source.
    ''' When any reply arrives, it stores the parsed Auth value in AuthToken and on the user
    ''' together with the current ticks, and returns True, even if no Auth line was found.
    ''' </summary>
    Protected Function IsAuthorized(ByVal user As Data.KissData.AppUsers.User) As Boolean
        ' Set up the Client Login Request
        Dim request As HttpWebRequest
        Try
            Dim post As String = (("Email=" + Uri.EscapeDataString(user.Username)) _
                                  & ("&Passwd=" + Uri.EscapeDataString(user.Password)) _
                                  & ("&service=youtube&source=") & My.Application.Info.ProductName)
            request = CType(WebRequest.Create(My.Settings.sYouTubeLoginUrl),  _
                HttpWebRequest)
            request.ContentType = "application/x-www-form-urlencoded"
            ' Content length counts characters, so it equals the sent byte count while the posted
            ' text is ASCII; EscapeDataString keeps the two user fields ASCII.
            request.ContentLength = post.Length
            request.Method = "POST"
            request.KeepAlive = False

            ' Ending the Using closes the request stream, which must happen before GetResponse
            ' sends the request.
            Using writer As New StreamWriter(request.GetRequestStream)
                writer.Write(post)
            End Using
            Using response As HttpWebResponse = CType(request.GetResponse, HttpWebResponse)
                ' Parse the Client Login Response
                Using dataStream As Stream = response.GetResponseStream()
                    ' Set through the property, so authStr is updated too and GetAuthToken can
                    ' return it.
                    AuthToken = GetAuthString(New StreamReader(dataStream).ReadToEnd)
                    user.AuthString = AuthToken
                    ' Stored as text; the parameterless IsAuthorized parses it back with CLng for
                    ' the one-day check.
                    user.Tick = Now.Ticks.ToString
                    Return True
                End Using
            End Using

        Catch ex As WebException
            ' A descriptive exception is only raised when RaiseLoginErrors is set and the server sent
            ' an error body. Otherwise the result is False.
            If RaiseLoginErrors AndAlso ex.Response IsNot Nothing Then
                Using dataStreamEx As Stream = ex.Response.GetResponseStream
                    AuthErrHandler(New StreamReader(dataStreamEx).ReadToEnd)
                End Using
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the value of the first line shaped exactly as Auth=value, or an empty string when no
    ''' line is. A line whose value contains "=" splits into more than two parts and is passed over.
    ''' </summary>
    Private Function GetAuthString(ByVal response As String) As String
        ' parses the Client Login response checking for Auth

        Dim lines As String() = response.Split(New Char() {ControlChars.Lf})
        Dim keyvalue As String()
        Dim line As String
        For Each line In lines
            keyvalue = line.Split(New Char() {"="c})

            If keyvalue.Length = 2 AndAlso keyvalue(0) = "Auth" Then
                ' returns authentication token
                Return keyvalue(1)
            End If
        Next line

        'if we got this far we failed
        Return ""
    End Function

    ''' <summary>
    ''' Same order and count (17) as CategoryStrings, so a value used as an index gives its display
    ''' name.
    ''' </summary>
    Public Enum Category As Byte
        Film
        Autos
        Music
        Animals
        Sports
        Travel
        Shortmov
        Videoblog
        Games
        Comedy
        People
        News
        Entertainment
        Education
        Howto
        Nonprofit
        Tech
    End Enum

    ''' <summary>
    ''' Index 4 (Category.Sports) gives "Sports", and index 16 (Category.Tech) gives "Science &amp;
    ''' Technology".
    ''' </summary>
    Public Shared Function CategoryStrings() As String()
        Return New String() {"Film & Animation", "Autos & Vehicles", "Music", "Pets & Animals" _
                    , "Sports", "Travel & Events", "Short Movies", "Videoblogging", "Gaming" _
                    , "Comedy", "People & Blogs", "News & Politics", "Entertainment", "Education" _
                    , "Howto & Style", "Nonprofits & Activism", "Science & Technology"}
    End Function


    ''' <summary>
    ''' Builds all the body that comes before the file bytes: the opening boundary, the Atom entry,
    ''' then the next boundary with the binary part's headers, so the video bytes follow it
    ''' directly. Title, description and keywords pass through SecurityElement.Escape so characters
    ''' such as &amp; and &lt; stay valid XML; the category goes in as given.
    ''' </summary>
    Private Function GetHeader(ByVal title As String, ByVal description As String _
                               , ByVal videoCategory As String, ByVal keywords As String _
                               , ByVal videoFileName As String) As String
        ' Provides MIME header for the construction of the reqeust stream
        Dim out As New Text.StringBuilder

        ' Four dashes: the two-dash delimiter prefix plus the declared boundary value.
        out.Append("----trailsinthesand98238973287" & vbCrLf & _
                   "Content-Type: application/atom+xml; charset=UTF-8" & vbCrLf & vbCrLf)

        out.Append("<?xml version=""1.0""?><entry xmlns=""http://www.w3.org/2005/Atom"" ")
        out.Append("xmlns:media=""http://search.yahoo.com/mrss/"" xmlns:yt=""http://gdata.youtube.com/schemas/2007"">")
        out.AppendFormat("<media:group><media:title type=""plain"">{0}</media:title>", System.Security.SecurityElement.Escape(title))
        out.AppendFormat("<media:description type=""plain"">{0}</media:description>", System.Security.SecurityElement.Escape(description))
        out.AppendFormat("<media:category scheme=""http://gdata.youtube.com/schemas/2007/categories.cat"">{0}</media:category>", videoCategory)
        out.AppendFormat("<media:keywords>{0}</media:keywords>", System.Security.SecurityElement.Escape(keywords))
        ' The CRLF ends the XML part so the next boundary starts on its own line.
        out.Append("</media:group></entry>" & vbCrLf)

        out.Append("----trailsinthesand98238973287" & vbCrLf & _
                   "Content-Type: video/*" & vbCrLf & _
                   "Content-Transfer-Encoding: binary" & vbCrLf & vbCrLf)

        Return out.ToString
    End Function

    Public Enum StartMode As Byte
        Synchronous
        Asynchronous
    End Enum

    ''' <summary>
    ''' Asynchronous runs Upload on a new thread, where a failure ends the upload after OnCleanup,
    ''' without OnUploadDone, and does not reach the caller. Synchronous blocks the caller until the
    ''' response arrives.
    ''' </summary>
    Public Sub StartUpload(ByVal StartType As StartMode)
        Select Case StartType
            Case StartMode.Asynchronous
                ' Unhandled on its own thread, the exception would end the whole program.
                Dim uploadThread As Thread = New Thread(Sub()
                                                            Try
                                                                Upload()
                                                            Catch
                                                            End Try
                                                        End Sub)
                uploadThread.Start()
            ' Here exceptions from Upload, including a cancel, reach the caller after OnCleanup.
            Case StartMode.Synchronous : Upload()
        End Select
    End Sub

    Public Sub New(ByVal title As String, ByVal description As String _
                    , ByVal category As String, ByVal keywords As String _
                    , ByVal videoFileName As String, ByVal username As String _
                    , ByVal SyncForm As Form)
        Me.title = title
        Me.description = description
        Me.iCategory = category
        Me.keywords = keywords
        Me.videoFileName = videoFileName
        Me.curUser = users(username)
        ' The Shared counters are reset here, so building another Uploader during an upload zeroes
        ' that upload's progress and its cancel flag.
        ResetSharedVariables()
        SyncFrm = SyncForm
    End Sub

    Protected Sub New()
        ResetSharedVariables()
    End Sub

    Private Sub ResetSharedVariables()
        iTotalBytesToSend = 0
        iTotalBytesSent = 0
        iTotalmilliSeconds = 0
        responseString = String.Empty
        iUploadCanceled = False
    End Sub

    Private Sub Upload()

        ' begin the upload 
        Dim sw As Stopwatch = Nothing
        Try

            ' Each constructor argument opens its stream before the Using starts, so the header is
            ' built and the file opened before any request is made; a missing file ends in the
            ' Catch.
            Using mime As New BinaryReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(GetHeader(Me.title, Me.description, Me.iCategory, Me.keywords, Me.videoFileName)))), _
                  content As New BinaryReader(File.OpenRead(videoFileName)), _
                  footer As New BinaryReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(lineTerm & boundary & "--")))
                ' This is used to create the multipart request stream and 
                ' calculate it's length BEFORE we send it to YouTube, since 
                ' the Content-length header cannot be set after the body is
                ' written
                Dim readers As BinaryReader() = New BinaryReader() {mime, content, footer}
                ' Lengths are summed first because ContentLength must be set before writing. The
                ' footer is CRLF, the 30-character boundary and "--", 34 bytes; a 600-byte header
                ' and a 10,000,000-byte file give 10,000,634.
                iTotalBytesToSend = mime.BaseStream.Length + content.BaseStream.Length + footer.BaseStream.Length
                ' Initialize the request object and stream to YouTube
                Dim request As HttpWebRequest = CType(WebRequest.Create(String.Format(My.Settings.sYouTubeUploadUrl, curUser.Username)), HttpWebRequest)
                request.Method = "POST"
                request.ContentType = String.Format("multipart/related; boundary={0};", boundaryheader)
                request.ContentLength = iTotalBytesToSend

                ' -1 is Timeout.Infinite, so neither a long transfer nor a slow reply times out.
                request.Timeout = -1
                request.ReadWriteTimeout = -1

                ' Carries whatever AuthToken holds, so it is empty unless a login ran first.
                request.Headers.Add("Authorization", ("GoogleLogin auth=" & AuthToken))
                request.Headers.Add("X-GData-Client", clientCode)
                request.Headers.Add("X-GData-Key", "key=" & devCode)
                request.Headers.Add("Slug", Path.GetFileName(videoFileName))

                request.KeepAlive = False

                Using req As BinaryWriter = New BinaryWriter(request.GetRequestStream)
                    ' Start the stopwatch
                    sw = Stopwatch.StartNew()

                    ' Send the mime header, video, and footer ([CRLF]--boundry--)
                    Dim count As Int64
                    Dim r As BinaryReader
                    For Each r In readers
                        ' Chunks of 5000 bytes are read until count reaches the stream length: a
                        ' 12,000-byte file goes as 5000, 5000 and 2000. Because the test comes
                        ' after the body, an empty stream still does one zero-byte pass.
                        count = 0
                        Do
                            If iUploadCanceled Then
                                sw.Stop()
                                Throw New ProcessStoppedByUserException("Upload was canceled by user")
                            Else
                                Dim abuffer As Byte() = r.ReadBytes(5000)
                                req.Write(abuffer)
                                count += abuffer.Length
                                ' Set through the property, so every chunk raises OnProgress on
                                ' the form's thread and waits for its handlers.
                                Me.TotalBytesSent += abuffer.Length
                                iTotalmilliSeconds = sw.ElapsedMilliseconds
                            End If
                        Loop While (count < r.BaseStream.Length)
                        r.Close()
                    Next r

                    If Not iUploadCanceled Then
                        If VideoUrlFound(request) Then
                            ' Invoke waits until the OnUploadDone handlers and then the OnCleanup
                            ' handlers have run.
                            SyncFrm.Invoke(New RaiseUploadDoneEvent_Invoker(AddressOf RaiseUploadDoneEvent))
                        Else
                            Throw New Uploader.UploadException("Video url was not found!")
                        End If
                    End If
                End Using

            End Using
        Catch ex As Exception
            ' The only place that raises OnCleanup for a failure. A cancel ends as
            ' ProcessStoppedByUserException, also when closing the unfinished request stream throws
            ' in its place. Any other error is replaced by an UploadException carrying only its
            ' message.
            If iUploadCanceled Then
                ' ThrowException raises OnCleanup and rethrows; on the asynchronous path the
                ' thread's empty Catch then absorbs it.
                ThrowException(New ProcessStoppedByUserException("Upload was canceled by user"))
            Else
                ThrowException(New Uploader.UploadException(ex.Message))
            End If
        Finally
            If sw IsNot Nothing Then sw.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' OnCleanup handlers run on the form's thread before the exception leaves Upload.
    ''' </summary>
    Private Sub ThrowException(ByVal ex As Exception)
        SyncFrm.Invoke(New RemoveHandlers_Invoker(AddressOf RemoveHandlers))
        Throw ex
    End Sub

    Private Sub RetrieveUrl()
        RaiseEvent OnRetrieveURl()
    End Sub

    ''' <summary>
    ''' OnRetrieveURl is raised before the blocking GetResponse call. The reply is kept in the
    ''' Shared responseString, and the result tells whether it contains a video id.
    ''' </summary>
    Private Function VideoUrlFound(ByVal req As HttpWebRequest) As Boolean
        '''' NOTE: This function actually uploads the video, even though I am
        'checking to see if the URL is returned.  I could not find a better
        ' method than this one since GetResponse() does not seem to use a Stream.
        SyncFrm.Invoke(New RetrieveUrl_Invoker(AddressOf RetrieveUrl))
        Using dataStream As Stream = req.GetResponse().GetResponseStream()
            responseString = New StreamReader(dataStream).ReadToEnd()
        End Using

        Return Regex.IsMatch(responseString, videoNamePattern, RegexOptions.IgnoreCase)
    End Function

    Private Sub Progress()
        RaiseEvent OnProgress(Me, New YouTubeUploadEventsArgs)
    End Sub

    Private Delegate Sub Progress_Invoker()

    ''' <summary>
    ''' Each write also raises OnProgress through the form, so the counter and the event stay in
    ''' step.
    ''' </summary>
    Private Property TotalBytesSent() As Long
        Get
            Return iTotalBytesSent
        End Get
        Set(ByVal value As Long)
            iTotalBytesSent = value
            SyncFrm.Invoke(New Progress_Invoker(AddressOf Progress))
        End Set
    End Property
    Private Delegate Sub RaiseUploadDoneEvent_Invoker()
    ''' <summary>
    ''' Runs on the form's thread, where the nested Invoke runs RemoveHandlers at once, so OnCleanup
    ''' always follows OnUploadDone.
    ''' </summary>
    Private Sub RaiseUploadDoneEvent()
        RaiseEvent OnUploadDone(Me, New YouTubeUploadDoneEventArgs)
        SyncFrm.Invoke(New RemoveHandlers_Invoker(AddressOf RemoveHandlers))
    End Sub

    Private Delegate Sub RemoveHandlers_Invoker()
    Private Sub RemoveHandlers()
        RaiseEvent OnCleanup(Me)
    End Sub

    Private Delegate Sub RetrieveUrl_Invoker()

    ''' <summary>
    ''' Only sets the flag; the upload stops before its next chunk, not while it waits for the
    ''' reply.
    ''' </summary>
    Public Sub Cancel()
        iUploadCanceled = True
    End Sub

    ''' <summary>
    ''' Each property reads the Shared counters when it is called, so the values can move on between
    ''' calls.
    ''' </summary>
    Public Class YouTubeUploadEventsArgs
        Public ReadOnly Property TotalBytesSent() As Long
            Get
                Return iTotalBytesSent
            End Get
        End Property
        Public ReadOnly Property PercentDone() As Byte
            Get
                If iTotalBytesToSend >= 0 Then
                    ' 2,500,000 of 10,000,000 bytes gives 25.
                    Return CType(Math.Round(CType(iTotalBytesSent, Double) / CType(iTotalBytesToSend, Double) * 100), Byte)
                Else : Return Nothing
                End If
            End Get
        End Property
        Public ReadOnly Property TotalBytesToSend() As Long
            Get
                Return iTotalBytesToSend
            End Get
        End Property
        Public ReadOnly Property TransRate() As Double
            Get
                If iTotalmilliSeconds >= 0 Then
                    ' Bytes per millisecond to three decimals: 2,500,000 bytes in 5000 ms gives
                    ' 500.
                    Return Math.Round(CType(iTotalBytesSent, Double) / CType(iTotalmilliSeconds, Double), 3)
                Else : Return Nothing
                End If
            End Get
        End Property
        Public ReadOnly Property SecsRemaining() As Double
            Get
                ' Estimated total seconds minus elapsed seconds: 10,000,000 / (500 * 1000) = 20
                ' total, less 5 elapsed, leaves 15.
                Return Math.Round((iTotalBytesToSend / (Me.TransRate * 1000)) - (iTotalmilliSeconds / 1000), 0)
            End Get
        End Property
    End Class

    Public Class YouTubeUploadDoneEventArgs
        ReadOnly Property VideoUrl() As String
            Get
                ' Reads the Shared reply, so it gives the last upload's id and only the bare
                ' prefix if no id matched.
                Dim matches As Match = Regex.Match(responseString, videoNamePattern, RegexOptions.IgnoreCase)
                Return "http://www.youtube.com/watch?v=" & matches.Value
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Upload rethrows any failure other than a cancel as this type, carrying only the original
    ''' message.
    ''' </summary>
    Public Class UploadException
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

    ''' <summary>
    ''' Sent by Upload as the X-GData-Client header, with devCode as the X-GData-Key value after
    ''' "key=".
    ''' </summary>
    Protected Const clientCode As String = "YOUR_CLIENT_ID"
    Protected Const devCode As String = "YOUR_DEVELOPER_KEY"
End Class
End Namespace
