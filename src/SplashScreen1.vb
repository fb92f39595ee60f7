''' <summary>
''' Splash screen that paints a white-to-light-blue horizontal gradient behind a label counting
''' timer ticks while the main GUI loads; the timer starts on Load and updates the label on every
''' Tick.
''' </summary>
Public NotInheritable Class SplashScreen1

    Private WithEvents frmTimer As New Timer
    ''' <summary>
    ''' Counts Tick events and is shown in the label next to ms.
    ''' </summary>
    Private tick As Integer = 0

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Double buffering with full user painting keeps the gradient from flickering when the
            ' label refreshes.
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            lblLoadGui.Text = "Loading " & My.Application.Info.ProductName & " GUI"
            frmTimer.Interval = 1
            frmTimer.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmTimer.Tick
        lblLoadGui.Text = "Loading " & My.Application.Info.ProductName & " GUI..." & vbCrLf & tick & " ms"
        tick += 1
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            ' The gradient runs from the left edge to the form's full width and fills the client
            ' area.
            Dim lgBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(Me.Width, 0), Color.White, Color.LightBlue)
            g.FillRectangle(lgBrush, Me.ClientRectangle)
            lgBrush.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
