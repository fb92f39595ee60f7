' Holds the main form's shared state: tool paths from settings, a background worker for jobs,
' stopwatches for timing, a list of integers, and lists of paths, descriptions and check flags for
' files to delete afterwards.
Imports System.Windows.Forms
Imports System.Management
Imports System.ComponentModel
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    Dim addDotL As String = ""
    Dim addDotR As String = ""
    Private WithEvents runJobsBGW As New BackgroundWorker
    Private EP1 As New ErrorProvider(Me)
    ''' <summary>
    ''' Both paths are copied from My.Settings once, when the form is created, so later changes to
    ''' the settings are not seen unless these fields are reassigned.
    ''' </summary>
    Dim MediaPlayer As String = My.Settings.sMediaPlayer, ScriptEditor As String = My.Settings.sScriptEditor
    Dim SecondPass As Boolean = False, cmbItem1 As New ComboBox, cmbItem2 As New ComboBox
    Dim BGW1_IsWorking As Boolean = False, processStoppedByUser As Boolean = False
    Dim encodeSw As New Stopwatch, demuxSw As New Stopwatch, TotalTimeSw As New Stopwatch
    Dim processesRunning As New List(Of Integer)
    Dim SrcLengthInSecs As Double = 1.0, JobQueDone As Boolean = False, JobsCompleted As Integer = 0
    ''' <summary>
    ''' Fixed from the working directory at construction; the trailing separator lets file names be
    ''' appended directly.
    ''' </summary>
    Friend EngFolder As String = IO.Path.Combine(CurDir(), "Engines") & IO.Path.DirectorySeparatorChar

    Private postDeleteFiles As New List(Of String)
    Private postDeleteFilesDesc As New List(Of String)
    Private postDeleteFilesChecked As New List(Of Boolean)
    Private cmiDG1 As New ContextMenuStrip

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit dispose, not from finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
End Class
