' Cycles through a list of messages in MessageLabel, fading between them by painting the control's
' back colour over the label with a varying alpha. Start shows the first message and creates the
' timers, running only the display timer. When it elapses, the fade-out timer raises pAlphaValue
' one step per tick to 100, moves to the next message, and hands over to the fade-in timer. The
' fade-in timer lowers the alpha back to 0 and restarts the display timer. Stop halts and disposes
' all three timers.
Option Strict On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Timers
Imports System.ComponentModel


Public Class BillBoard
	Private WithEvents FadeOutTimer As Timers.Timer
	Private WithEvents FadeInTimer As Timers.Timer
	Private WithEvents pShowMessageTimer As Timers.Timer
	''' <summary>
	''' At field initialisation all three timers are still Nothing, so Stop rebuilds this array from
	''' the current fields.
	''' </summary>
	Private AllTimers() As Timers.Timer = {FadeOutTimer, FadeInTimer, pShowMessageTimer}

	''' <summary>
	''' pAlphaValue is a percentage from 0 (message fully visible) to 100 (fully covered by the back
	''' colour).
	''' </summary>
	Private pAlphaValue, pMsgIndex As Int32
	Private pItems() As String
    ''' <summary>
    ''' Milliseconds between fade steps; a full fade takes about 100 steps, so the default 10 gives
    ''' roughly one second per direction.
    ''' </summary>
    Private pFadeDelay As Double = 10.0
    ''' <summary>
    ''' Seconds each message stays fully visible; InitTimers multiplies it by 1000.
    ''' </summary>
    Private pShowMessageInterval As Int32 = 10

	Private Sub MessageLabel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
		'this is an "alphablend" brush
		'control.backcolor => the color to use
		'pAlpaValue => the alpha value to use for blend with back color
		Dim br As Color = Color.FromArgb(CInt(pAlphaValue * 255 / 100), Me.BackColor)
		Using brush As New SolidBrush(br)
			e.Graphics.FillRectangle(brush, e.ClipRectangle)
		End Using
	End Sub
	Public Sub New()
		InitializeComponent()

	End Sub
	Public Sub New(ByVal iMessages() As String, ByVal iDisplayFont As Font, ByVal iFadeDelay As Int32, ByVal iShowMessageInterval As Int32)
		InitializeComponent()
		MessageLabel.BorderStyle = BorderStyle.None
		pItems = iMessages
		Me.Font = iDisplayFont
		pFadeDelay = iFadeDelay
		pShowMessageInterval = iShowMessageInterval
	End Sub
	Public Sub Start()
		' Requires at least one message; pAlphaValue is not reset here.
		MessageLabel.Text = pItems(0)
		MessageLabel.BorderStyle = BorderStyle.None
		InitTimers()
	End Sub
	Public Sub [Stop]()
        AllTimers = New Timers.Timer() {FadeOutTimer, FadeInTimer, pShowMessageTimer}
        For Each t As Timers.Timer In AllTimers
            If t IsNot Nothing Then
                t.[Stop]()
                t.Dispose()
            End If
        Next
    End Sub

    <Category("Appearance")> _
    Public Property Messages() As String()
		Get
			Return pItems
		End Get
		Set(ByVal value As String())
			pItems = value
		End Set
	End Property
    <Category("Behavior")> _
    <Description("Get or set fade Duration.")> _
     Public Property FadeDuration() As Double
        Get
            Return pFadeDelay
        End Get
        Set(ByVal value As Double)
            pFadeDelay = value
        End Set
    End Property
    <Category("Behavior")> _
    Public Property ShowMessageDuration() As Int32
		Get
			Return pShowMessageInterval

		End Get
		Set(ByVal value As Int32)
			pShowMessageInterval = value
		End Set
	End Property
    <Category("Appearance")> _
    <DefaultValue("TopRight")> _
    Public Property TextAlign() As ContentAlignment
        Get
            Return MessageLabel.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            MessageLabel.TextAlign = value
        End Set
    End Property

	Private Sub InitTimers()
		' Setting SynchronizingObject makes Elapsed run on the control's thread, which the
		' handlers need because they touch MessageLabel.
		FadeInTimer = New Timers.Timer(pFadeDelay)
		FadeInTimer.SynchronizingObject = Me
		FadeOutTimer = New Timers.Timer(pFadeDelay)
		FadeOutTimer.SynchronizingObject = Me
		pShowMessageTimer = New Timers.Timer(1000 * pShowMessageInterval)
		pShowMessageTimer.SynchronizingObject = Me
		' The fade timers are created stopped; only the display timer starts the cycle.
		pShowMessageTimer.Start()
	End Sub
	Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles pShowMessageTimer.Elapsed
		StopStartTimer(FadeOutTimer, pShowMessageTimer)

	End Sub
	Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
		MyBase.OnResize(e)
		' Keeps the label covering the whole control.
		MessageLabel.Size = Me.Size
	End Sub
	Private Sub FadeOut_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles FadeOutTimer.Elapsed
		Dim iUpperBound As Int32
		Select Case pAlphaValue
			Case Is <= 99
				pAlphaValue += 1
				MessageLabel.Refresh()
			Case Else
				' Fading out has finished at alpha 100, so the next message is loaded while it is
				' hidden.
				iUpperBound = pItems.GetUpperBound(0)
				' Wraps to the start: with three messages the upper bound is 2, so index 2 goes
				' back to 0.
				If pMsgIndex >= iUpperBound Then
					pMsgIndex = 0
				Else
					pMsgIndex += 1
				End If
				MessageLabel.Text = pItems(pMsgIndex)
				StopStartTimer(FadeInTimer, FadeOutTimer)

		End Select
	End Sub

	Private Sub FadeIn_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles FadeInTimer.Elapsed
		Select Case pAlphaValue
			Case Is >= 1
				pAlphaValue -= 1
				MessageLabel.Refresh()
			Case Else
				' At alpha 0 the message is fully shown, so the display timer takes over again.
				StopStartTimer(pShowMessageTimer, FadeInTimer)

		End Select
	End Sub

	''' <summary>
	''' Stops the finished timer before starting the next one, so only one timer in the cycle runs
	''' at a time.
	''' </summary>
	Private Sub StopStartTimer(ByVal OnTimer As Timers.Timer, ByVal OffTimer As Timers.Timer)
		OffTimer.Stop()
		OnTimer.Start()
	End Sub

End Class
