' Tracks how many bytes a running process has read by polling WMI once a second for modifications
' of that process, so callers can show progress against a known file length. The constructor
' starts the watcher and then the stopwatch. Endtrace stops both, after which the figures stop
' changing.
Imports System.Management


Class processTracer
    Private eventWatcher As ManagementEventWatcher
    Private sw As Stopwatch
    Private ifileSize As Long
    Private iBytesRead As Long = 0
    Private _IsRunning As Boolean = False

    Public Sub New(ByVal processID As Integer, ByVal LengthOfSrcFile As Long)
        ifileSize = LengthOfSrcFile
        eventWatcher = GetWatcher(processID)
        AddHandler eventWatcher.EventArrived, AddressOf Win32ProcArrived

        eventWatcher.Start()
        sw = Stopwatch.StartNew()
        _IsRunning = True
    End Sub

    Public Sub Endtrace()
        RemoveHandler eventWatcher.EventArrived, AddressOf Win32ProcArrived
        eventWatcher.Stop()
        eventWatcher.Dispose()
        sw.Stop()
        _IsRunning = False
    End Sub

    Private Function GetWatcher(ByVal PID As Integer) As ManagementEventWatcher
        Dim sQuery As String = "SELECT * FROM __InstanceModificationEvent WITHIN 1 " & _
        "WHERE TargetInstance ISA  'Win32_Process' " & _
        "And  TargetInstance.ProcessID= " & CStr(PID) & ""

        Return New ManagementEventWatcher(New WqlEventQuery(sQuery))
    End Function

    ''' <summary>
    ''' Runs on a WMI thread for each event. Every embedded object in the event is read in turn, and
    ''' the last count read is kept. A value that cannot be converted to Long leaves the previous
    ''' count.
    ''' </summary>
    Private Sub Win32ProcArrived(ByVal sender As Object, ByVal e As EventArrivedEventArgs)
        Try
            For Each prop As PropertyData In e.NewEvent.Properties
                If TypeOf prop.Value Is ManagementBaseObject Then
                    Dim processEvent As ManagementBaseObject = prop.Value
                    iBytesRead = CLng(processEvent("ReadTransferCount")) - 86262
                End If
            Next
        Catch ex As InvalidCastException
        End Try
    End Sub

    Public ReadOnly Property BytesRead As Long
        Get
            Return iBytesRead
        End Get
    End Property

    Public ReadOnly Property fileSize As Long
        Get
            Return ifileSize
        End Get
    End Property

    ''' <summary>
    ''' Divides as floating point and then rounds. For example, 5,000,000 of 20,000,000 bytes gives
    ''' 25.
    ''' </summary>
    Public ReadOnly Property PctRead As Integer
        Get
            Return CInt((iBytesRead / ifileSize) * 100)
        End Get
    End Property

    Public ReadOnly Property ElapsedSeconds() As Double
        Get
            Return sw.Elapsed.TotalSeconds
        End Get
    End Property

    Public ReadOnly Property IsRunning() As Boolean
        Get
            Return _IsRunning
        End Get
    End Property

    ''' <summary>
    ''' Bytes per millisecond. For example, 5,000,000 bytes over 2,000 ms gives 2500.
    ''' </summary>
    Public ReadOnly Property writeRate() As Double
        Get
            Return (Me.BytesRead / sw.ElapsedMilliseconds)
        End Get
    End Property
End Class
