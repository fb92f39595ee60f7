''' <summary>
''' Shows a thirty-second countdown and then calls XP_ShutDown.ShutDnSystem with the form, unless
''' Cancel is pressed first. Load starts a one-second timer and a stopwatch together. Each tick
''' measures the stopwatch against the limit, rather than counting ticks, and writes the remaining
''' seconds, rounded by CLng, to the label. Cancel stops both and closes.
''' </summary>
Public Class CountDown
    Const CountDnTimer As Byte = 30

    Dim tCountDn As New System.Windows.Forms.Timer()
    Dim SW As New System.Diagnostics.Stopwatch
    Private Const msg As String = " - Second(s) left till shutdown"

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Cancel_Button.Click
        tCountDn.Stop()
        SW.Stop()
        Me.Close()
    End Sub

    Private Sub tCountDn_Tick(ByVal sender As Object, ByVal e As EventArgs)
        If SW.Elapsed.TotalSeconds >= CountDnTimer Then
            SW.Stop()
            tCountDn.Stop()
            XP_ShutDown.ShutDnSystem(Me)
        End If
        lblCountDn.Text = (CountDnTimer - CLng(SW.Elapsed.TotalSeconds)) & msg
    End Sub

    Private Sub CountDown_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        tCountDn.Interval = 1000
        AddHandler tCountDn.Tick, AddressOf tCountDn_Tick
        tCountDn.Start()
        SW.Start()
        Dim thm As New Theme

        lblCountDn.Text = CountDnTimer & msg
    End Sub
End Class
