' Holds the fixed option lists that the conversion profiles offer: audio bitrates, codecs, channel
' counts, sampling rates, output resolutions and accepted input file extensions, plus two message
' texts. Each list is a function that returns a string array. The set subs pass each list, with
' the matching shared combo box, to setLimit, so picking a profile's setter swaps the choices in
' the same controls. Four timers are also declared for tracking comskip, duration, demux and
' encode progress.
Imports Microsoft.VisualBasic
Imports KissDejaVu.XMLVersionControl
Imports System
Imports System.IO
Imports System.Array
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Threading
Imports System.Environment
Imports Microsoft.Win32
Imports System.Timers
Imports System.Management
Imports System.Runtime.CompilerServices

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    Private Function InProcessErrMsg() As String
        Return "File(s) cannot be added or removed when a process is running."
    End Function

    ''' <summary>
    ''' vbCrLf splits the confirmation text onto two lines.
    ''' </summary>
    Private Function CancelMsg() As String
        Return "Are you sure." & vbCrLf & "Stopping external processes may result in project data loss"
    End Function

    ''' <summary>
    ''' Each resolution list keeps "No Change" first and "Custom Resolution" last. The PAL and NTSC
    ''' lists differ only in height: 576 against 480, and 288 against 240.
    ''' </summary>
    Private Function PAL_Resolutions() As String()
        Return {"No Change", "720 x 576", "704 x 576", "352 x 576", _
                "352 x 288", "Custom Resolution"}
    End Function

    Private Function NTSC_Resolutions() As String()
        Return {"No Change", "720 x 480", "704 x 480", "352 x 480", _
                "352 x 240", "Custom Resolution"}
    End Function

    ''' <summary>
    ''' Extensions include the leading dot, the form Path.GetExtension returns. .vob is accepted
    ''' here but not in ComskipFileTypes.
    ''' </summary>
    Private Function DemuxFileTypes() As String()
        Return {".mpg", ".vob", ".ts"}
    End Function

    Private Function ComskipFileTypes() As String()
        Return {".mpg", ".ts"}
    End Function

    Private Function WPD_Resolutions() As String()
        Return {"No Change", "160 x 128", "208 x 176", "320 x 240", "480 x 272", _
                "Custom Resolution"}
    End Function

    Private Function CustomResolution() As String()
        Return {"Custom Resolution"}
    End Function

    Private Function dvdSamplingFreqs() As String()
        Return {"48000"}
    End Function

    ''' <summary>
    ''' Every bitrate list puts "1:1 Copy" at index 0, ahead of the numeric values in ascending
    ''' order.
    ''' </summary>
    Private Function dvdAudioBitrates() As String()
        Return {"1:1 Copy", _
                "48", "56", "64", _
                "96", "112", "128", _
                "160", "256", "384", _
                "448"}
    End Function

    Private Function dvdAudioCodec() As String()
        Return {"AC3", "MP2"}
    End Function

    Private Function dvdCHs() As String()
        Return {"1", "2", "6"}
    End Function

    ''' <summary>
    ''' Fills only the four audio combo boxes and leaves cmbResolution as it is. The DVD resolutions
    ''' are split into the separate PAL and NTSC lists instead.
    ''' </summary>
    Private Sub setDvdAudioComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, dvdAudioBitrates())
            setLimit(.cmbAudioCodec, dvdAudioCodec())
            setLimit(.cmbCHs, dvdCHs())
            setLimit(.cmbSamplingFreq, dvdSamplingFreqs())
        End With
    End Sub

    ''' <summary>
    ''' Each call builds a new array, so a caller that alters the returned list does not change what
    ''' later calls return.
    ''' </summary>
    Private Function flvSamplingFreq() As String()
        Return {"11025", "22050", "44100"}
    End Function

    Private Function flvCHs() As String()
        Return {"1", "2"}
    End Function

    Private Function flvAudioBitrate() As String()
        Return {"1:1 Copy", _
                "32", "48", "56", _
                "64", "96", "112", _
                "128", "160"}
    End Function

    Private Function flvAudioCodec() As String()
        Return {"MP3"}
    End Function

    Private Function flvResolutions() As String()
        Return {"No Change", "320 x 240", "Custom Resolution"}
    End Function

    ''' <summary>
    ''' Follows the same pattern as the DVD setter, but also replaces the cmbResolution items.
    ''' </summary>
    Private Sub setFlv_AV_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, flvAudioBitrate())
            setLimit(.cmbAudioCodec, flvAudioCodec())
            setLimit(.cmbCHs, flvCHs())
            setLimit(.cmbSamplingFreq, flvSamplingFreq())
            setLimit(.cmbResolution, flvResolutions())
        End With
    End Sub

    Private Function YouTubeSamplingFreq() As String()
        Return {"11025", "22050"}
    End Function

    Private Function YouTubeCHs() As String()
        Return {"1"}
    End Function

    Private Function YouTubeAudioBitrate() As String()
        Return {"1:1 Copy", "32", "48", "56", "64"}
    End Function

    Private Function YouTubeAudioCodec() As String()
        Return {"MP3"}
    End Function

    Private Function YouTubeResolutions() As String()
        Return {"No Change", "320 x 240", "Custom Resolution"}
    End Function

    ''' <summary>
    ''' The YouTube lists narrow the FLV options to mono only, with no 44100 Hz rate and bitrates
    ''' capped at 64.
    ''' </summary>
    Private Sub setYouTube_AV_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, YouTubeAudioBitrate())
            setLimit(.cmbAudioCodec, YouTubeAudioCodec())
            setLimit(.cmbCHs, YouTubeCHs())
            setLimit(.cmbSamplingFreq, YouTubeSamplingFreq())
            setLimit(.cmbResolution, YouTubeResolutions())
        End With
    End Sub
    'End Profile Sub

    'HD YouTube

    Private Function hdYouTubeSamplingFreq() As String()
        ' HD YouTube repeats the FLV sampling rates, channels and bitrates. Only the codec, AAC,
        ' differs.
        Return {"11025", "22050", "44100"}
    End Function

    Private Function hdYouTubeCHs() As String()
        Return {"1", "2"}
    End Function

    Private Function hdYouTubeAudioBitrate() As String()
        Return {"1:1 Copy", _
                "32", "48", "56", _
                "64", "96", "112", _
                "128", "160"}
    End Function

    Private Function hdYouTubeAudioCodec() As String()
        Return {"AAC"}
    End Function
    'End Profile Sub

    Private WithEvents comskipProgressTimer As System.Timers.Timer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these timers' Elapsed events. System.Timers.Timer
    ''' raises Elapsed on a thread-pool thread unless SynchronizingObject is set, so handlers that
    ''' touch form controls cannot assume they run on the UI thread.
    ''' </summary>
    Private WithEvents durationProgressTimer As System.Timers.Timer
    Private WithEvents demuxProgressTimer As System.Timers.Timer
    Private WithEvents encodeProgressTimer As System.Timers.Timer
End Class
