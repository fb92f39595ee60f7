Imports System.IO

Public Class ProcessConsole
    Private Sub frmProcessViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler ConsoleData.DataRecieved, AddressOf CallUpdate
    End Sub

    Private Sub frmProcessViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler ConsoleData.DataRecieved, AddressOf CallUpdate
    End Sub

    Private Sub CallUpdate(ByVal OutputData As String)
        ' Invoke needs a created window handle, so lines raised before the form is shown are
        ' dropped, not queued.
        If TextBoxReady = True Then  'It's not defined until Show method run.
            ' DataRecieved is raised on process and watcher threads, so the append is marshalled
            ' to the UI thread. Invoke blocks the caller until the text is added.
            txtConsoleOutput.Invoke(New UpdateConsole_Invoker(AddressOf UpdateConsole), OutputData)
        End If
    End Sub

    Private Sub UpdateConsole(ByVal OutputData As String)
        ' A Nothing line, as sent when ffmpeg's stream closes, appends only a line break.
        txtConsoleOutput.AppendText(OutputData + vbNewLine)
    End Sub

    Private Sub btnCopyToClpBrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClpBrd.Click
        If txtConsoleOutput.Text IsNot Nothing Then
            My.Computer.Clipboard.SetText(txtConsoleOutput.Text)
        End If
    End Sub

    Public Sub Clear()
        txtConsoleOutput.Clear()
    End Sub

    Public Property ConsoleText() As String
        Get
            Return txtConsoleOutput.Text
        End Get
        Set(ByVal value As String)
            txtConsoleOutput.Text = value
        End Set
    End Property

    Private ReadOnly Property TextBoxReady() As Boolean
        Get
            ' False when the box is Nothing or its window handle does not exist yet.
            Return If(IsNothing(txtConsoleOutput) OrElse (txtConsoleOutput.IsHandleCreated = False), False, True)
        End Get
    End Property
    Private Delegate Sub UpdateConsole_Invoker(ByVal OutputData As String)
End Class

Public Module ConsoleData
    Friend Event DataRecieved As DataRecievedEventHandler
    Private iConsoleStr As String
    Private logOriginalPath As String
    Private logDestPath As String
    Private iProcess As Process

    ''' <summary>
    ''' The empty default paths compare equal, so no log is moved. Only one process is tracked at a
    ''' time: a later Start replaces the shared fields that earlier handlers read.
    ''' </summary>
    Public Sub Start(ByVal thisProcess As Process, Optional ByVal OriginalLogPath As String = "", Optional ByVal DestLogPath As String = "")
        logOriginalPath = OriginalLogPath
        logDestPath = DestLogPath
        iProcess = thisProcess
        Dim thrd As New Threading.Thread(AddressOf thrdCallProcessViewer)
        thrd.IsBackground = True
        thrd.Start()
        ' The handlers are hooked before the caller waits for the process, so that its
        ' WaitForExit also waits for the last lines of output.
        thrd.Join()
    End Sub

    Private Sub thrdCallProcessViewer()
        ' The constructor only hooks handlers and returns, so this thread ends at once. The object
        ' lives on through the delegates held by the process and the watcher.
        Dim GenerateTool As New GetProcessData
    End Sub

    Public ReadOnly Property ConsoleStr() As String
        Get
            Return iConsoleStr
        End Get
    End Property

    Private WriteOnly Property SetConsoleStr() As String
        Set(ByVal value As String)
            iConsoleStr = value
            RaiseEvent DataRecieved(value)
        End Set
    End Property

    Friend Delegate Sub DataRecievedEventHandler(ByVal OutputData As String)

    Private Class GetProcessData
        Private logFSW As New FileSystemWatcher
        Private comskipReader As StreamReader

        Public Sub New()
            ProcessScanner()
        End Sub

        Sub ProcessScanner()
            Try
                ' Names match exactly and case-sensitively, without ".exe", and any other process
                ' gets no handlers. The name is that of the started file, as Mono names a managed
                ' engine after its runtime. Comskip's name is matched in any case.
                If Path.GetFileNameWithoutExtension(iProcess.StartInfo.FileName) = "ffmpeg" Then
                    AddHandler iProcess.ErrorDataReceived, AddressOf ffmpegOutputHandler
                    AddHandler iProcess.Exited, AddressOf stopffmpeg
                    iProcess.EnableRaisingEvents = True
                    ' ffmpeg writes its progress to stderr, and StandardError must be redirected
                    ' for this call.
                    iProcess.BeginErrorReadLine()
                ElseIf Path.GetFileNameWithoutExtension(iProcess.StartInfo.FileName).ToLower = "comskip" Then
                    AddHandler iProcess.Exited, AddressOf stopComskip
                    AddHandler logFSW.Changed, AddressOf ComskipOutputHandler
                    iProcess.EnableRaisingEvents = True
                    logFSW.Path = My.Computer.FileSystem.GetFileInfo(logOriginalPath).DirectoryName
                    logFSW.Filter = Path.GetFileName(logOriginalPath)
                    ' A single write can raise several Changed events.
                    logFSW.NotifyFilter = IO.NotifyFilters.Size Or IO.NotifyFilters.LastWrite Or IO.NotifyFilters.LastAccess
                    logFSW.EnableRaisingEvents = True
                End If
            Catch ex As Exception
                Mods.ErrorLogger(ex, "")
            End Try
        End Sub

        Private Sub ffmpegOutputHandler(ByVal sendingProcess As Object, ByVal outLine As System.Diagnostics.DataReceivedEventArgs)
            Try
                ' Every line, including the closing Nothing, is forwarded before the error check.
                ConsoleData.SetConsoleStr = outLine.Data
                If IsNothing(outLine.Data) = False Then
                    ' Matching is case-sensitive, and a later matching line replaces the held
                    ' exception.
                    If outLine.Data.Contains("Incorrect frame rate") Or _
                        outLine.Data.Contains("no such file or directory") Or _
                        outLine.Data.Contains("Unknown target") Or _
                        outLine.Data.Contains("Unknown encoder") Or _
                        outLine.Data.Contains("unrecognized option") Or _
                        outLine.Data.Contains("Error while opening") Or _
                        outLine.Data.Contains("Output file does not") Or _
                        outLine.Data.Contains("Frame size must") Then
                        MyConst.exceptionHolder = New ffmpegOptionsException("ffmpeg error: " & outLine.Data)
                    End If
                End If
            Catch ex As NullReferenceException
                'PostProcessingWorker is still running.  However, UI is closed and closhing components awaiting the worker to finish now since first pass is complete.
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Private Sub ComskipOutputHandler(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
            Try
                ' The first change only opens the log. Its text is read from the start on the next
                ' change, and later reads continue where the previous one stopped.
                If IsNothing(comskipReader) Then
                    comskipReader = New IO.StreamReader(New FileInfo(logOriginalPath).Open(IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
                Else
                    SetConsoleStr = comskipReader.ReadToEnd()
                End If
            Catch ex As NullReferenceException
                'PostProcessingWorker is still running.  However, UI is closed and closhing components awaiting the worker to finish now since first pass is complete.
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Private Sub stopffmpeg(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The output handler stays until the output ends, as lines still come after the exit.
            RemoveHandler iProcess.Exited, AddressOf stopffmpeg
            iProcess.EnableRaisingEvents = False
        End Sub

        Private Sub stopComskip(ByVal sender As Object, ByVal e As System.EventArgs)
            RemoveHandler logFSW.Changed, AddressOf ComskipOutputHandler
            RemoveHandler iProcess.Exited, AddressOf stopComskip
            iProcess.EnableRaisingEvents = False
            logFSW.EnableRaisingEvents = False
            If comskipReader IsNot Nothing Then
                comskipReader.Close()
                comskipReader.Dispose()
            End If
            logFSW.Dispose()
            ' The comparison is case-sensitive, so paths differing only in case still move. The
            ' reader is closed first so the log is not held open. File.Move fails if the
            ' destination exists; that is logged, as this runs on a pool thread.
            If Not logOriginalPath = logDestPath Then
                Try
                    File.Move(logOriginalPath, logDestPath)
                Catch ex As IOException
                    Mods.ErrorLogger(ex, "")
                End Try
            End If
        End Sub
    End Class
End Module
