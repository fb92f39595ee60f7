Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms
''' <summary>
''' Streams one URI to a local file in 8000-byte blocks. Progress and done events run on the calling
''' thread, or with StartAsync are marshalled to a form's UI thread.
''' </summary>
Public Class FileDownloader
    Private SaveAsFilename As String
    Private iUri As Uri
    Private Credential As NetworkCredential
    Private SyncForm As Form
    Private Const byteSize As Integer = 8000
    Private iCacheType As System.Net.Cache.RequestCacheLevel = System.Net.Cache.RequestCacheLevel.Revalidate

    Event OnProgress(ByVal e As DownloadEventsArgs)
    Event OnDownloadDone(ByVal sender As Object, ByVal e As DownloadDoneEventArgs)
    Event DownloadStarted()
    ''' <summary>
    ''' Progress state is Shared, so every instance sees one set of values and only one download can
    ''' be tracked at a time. Constructing another instance resets it.
    ''' </summary>
    Protected Shared iTotalBytesToReceive As Long
    Protected Shared iTotalBytesReceived As Long
    Protected Shared iTotalmilliSeconds As Long
    Protected Shared iFilename As String = String.Empty
    Protected Shared iSuccessMessage As String
    Protected Shared iWebError As WebException
    Protected Shared iDownloadOk As Boolean
    Protected Shared iDownloadCanceled As Boolean

    Protected Sub ResetSharedVariables()
        iTotalBytesToReceive = 0
        iTotalBytesReceived = 0
        iTotalmilliSeconds = 0
        iFilename = String.Empty
        iSuccessMessage = String.Empty
        iWebError = Nothing
        iDownloadOk = False
        iDownloadCanceled = False
    End Sub

    Public Sub New(ByVal uri As String, ByVal SaveAs As String, ByVal Credential As NetworkCredential)
        ResetSharedVariables()
        iUri = New Uri(uri)
        ' The last URI segment is the name shown in progress events. A trailing slash stays part
        ' of it.
        iFilename = iUri.Segments(iUri.Segments.Length - 1)
        SaveAsFilename = SaveAs
        Me.Credential = Credential
    End Sub

    Protected Sub GetFile()
        Try
            Dim getFileRequest As WebRequest = WebRequest.Create(iUri)
            getFileRequest.CachePolicy = New System.Net.Cache.RequestCachePolicy(iCacheType)
            If Credential IsNot Nothing Then getFileRequest.Credentials = Credential

            Using rqsResponse As WebResponse = getFileRequest.GetResponse
                Using responseStream As Stream = getFileRequest.GetResponse.GetResponseStream
                    iTotalBytesToReceive = rqsResponse.ContentLength
                    Using responseReader As New BinaryReader(responseStream)
                        Using InStream As New FileStream(SaveAsFilename, FileMode.Create)
                            Using WriteBinary As New BinaryWriter(InStream)
                                Dim sWatch As Stopwatch = Stopwatch.StartNew
                                Dim block() As Byte

                                ' The loop always reads at least one block and stops once the file
                                ' length reaches ContentLength. When the server sends no length
                                ' (-1, as Mono's ftp download response does), it stops at a short block.
                                ' A connection that ends before ContentLength is a WebException.
                                Do
                                    If iDownloadCanceled Then
                                        InStream.Dispose()
                                        ' Cancelling leaves the partial file on disk.
                                        ' DownloadCanceled is True in the done event that Finally raises.
                                        Exit Sub
                                    Else

                                        block = responseReader.ReadBytes(byteSize)
                                        If block.Length = 0 AndAlso InStream.Length < iTotalBytesToReceive Then Throw New WebException("The connection closed before the whole file was received.", WebExceptionStatus.ConnectionClosed)
                                        WriteBinary.Write(block)
                                        iTotalBytesReceived = InStream.Length
                                        iTotalmilliSeconds = sWatch.ElapsedMilliseconds
                                        If Me.SyncForm Is Nothing Then
                                            FireOnProgressEvent()
                                        Else
                                            ' Invoke blocks the worker until the UI thread has
                                            ' handled the progress event.
                                            Me.SyncForm.Invoke(New FireOnProgressEvent_Invoker(AddressOf FireOnProgressEvent))
                                        End If
                                    End If
                                Loop While iTotalBytesReceived < iTotalBytesToReceive OrElse (iTotalBytesToReceive < 0 AndAlso block.Length = byteSize)

                                sWatch.Stop()
                            End Using
                        End Using
                    End Using
                End Using
            End Using
            ' Only a WebException is recorded as the error. The Finally block raises the done
            ' event whatever the outcome.
            iDownloadOk = True
            iWebError = Nothing
        Catch ex As WebException
            iWebError = ex
            iDownloadOk = False
        Finally
            If Me.SyncForm Is Nothing Then
                FireOnDownloadDoneEvent()
            Else
                Me.SyncForm.Invoke(New FireOnDownloadDoneEvent_Invoker(AddressOf FireOnDownloadDoneEvent))
            End If
        End Try
    End Sub

    Public WriteOnly Property CacheType() As Net.Cache.RequestCacheLevel
        Set(ByVal value As Net.Cache.RequestCacheLevel)
            iCacheType = value
        End Set
    End Property

    ''' <summary>
    ''' Exceptions from a disposed or closing form are swallowed so that a closed window does not
    ''' stop the worker.
    ''' </summary>
    Protected Sub FireOnDownloadDoneEvent() 'Should be called from main form
        Try
            RaiseEvent OnDownloadDone(Me, New DownloadDoneEventArgs)
        Catch ex As ObjectDisposedException

        Catch ex As InvalidOperationException
            ' if user call syncfunction in the threaded function
        End Try
    End Sub

    ''' <summary>
    ''' If the target form is gone, progress falls back to signalling done.
    ''' </summary>
    Protected Sub FireOnProgressEvent() ' Should be called from main form
        Try
            RaiseEvent OnProgress(New DownloadEventsArgs)
        Catch ex As ObjectDisposedException
            FireOnDownloadDoneEvent()
        Catch ex As InvalidOperationException
            FireOnDownloadDoneEvent()
        End Try
    End Sub

    Public Sub Start()
        RaiseEvent DownloadStarted()
        GetFile()
    End Sub

    ''' <summary>
    ''' GetFile runs on a new thread and its events are invoked on SyncForm's thread, so the form
    ''' must stay alive until done; once it is gone, the download stops without its done event.
    ''' </summary>
    Public Sub StartAsync(ByVal SyncForm As Form)
        RaiseEvent DownloadStarted()
        Me.SyncForm = SyncForm
        ' An exception that escaped GetFile would end the program, as nothing on the new thread
        ' handles it: the done event has told the failure, or the form is gone.
        Dim vThread As New Thread(Sub()
                                      Try
                                          GetFile()
                                      Catch ex As Exception
                                      End Try
                                  End Sub)
        vThread.Start()
    End Sub

    ''' <summary>
    ''' Sets the shared flag that is checked before each block, so the download stops at the next
    ''' block boundary.
    ''' </summary>
    Public Sub Abort()
        iDownloadCanceled = True
    End Sub

    Public Class DownloadDoneEventArgs
        Public ReadOnly Property DownloadSuccessful() As Boolean
            Get
                Return iDownloadOk
            End Get
        End Property
        Public ReadOnly Property DownloadError() As WebException
            Get
                Return iWebError
            End Get
        End Property
        Public ReadOnly Property DownloadCanceled() As Boolean
            Get
                Return iDownloadCanceled
            End Get
        End Property
    End Class

    Public Class DownloadEventsArgs
        Public ReadOnly Property TotalBytesReceived() As Long
            Get
                Return iTotalBytesReceived
            End Get
        End Property

        ''' <summary>
        ''' Returns 0 when the total size is unknown. For example, 4,000 of 16,000 bytes gives 25.
        ''' </summary>
        Public ReadOnly Property PercentDone() As Integer
            Get
                If iTotalBytesToReceive > 0 Then
                    Return CInt((iTotalBytesReceived / iTotalBytesToReceive) * 100)
                End If
            End Get
        End Property

        Public ReadOnly Property TotalBytesToReceive() As Long
            Get
                Return iTotalBytesToReceive
            End Get
        End Property

        Public ReadOnly Property Filename() As String
            Get
                Return iFilename
            End Get
        End Property

        Public Sub AbortDownload()
            iDownloadCanceled = True
        End Sub

        ''' <summary>
        ''' Bytes per millisecond, which is kilobytes per second with 1 KB = 1000 bytes. The value
        ''' is 0 before any time has passed. For example, 500,000 bytes in 2,000 ms gives 250.
        ''' </summary>
        Public ReadOnly Property TransRate() As Double
            Get
                If iTotalmilliSeconds > 0 Then
                    Return Math.Round(((iTotalBytesReceived / iTotalmilliSeconds)), 3)
                End If
            End Get
        End Property

        Public ReadOnly Property SecsRemaining() As Double
            Get
                ' Total time at the current rate minus time elapsed. For example, 1,000,000 bytes
                ' at 250 per ms takes 4 s, so after 2 s, 2 remain. A rate of 0 gives 0.
                If TransRate() = 0 Then Return 0
                Return Math.Round((iTotalBytesToReceive / (TransRate() * 1000)) - (iTotalmilliSeconds / 1000), 0)
            End Get
        End Property
    End Class

    Protected Delegate Sub FireOnDownloadDoneEvent_Invoker()
    Protected Delegate Sub FireOnProgressEvent_Invoker()
    Protected Delegate Sub GetFile_Invoker()
End Class
