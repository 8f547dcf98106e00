' Shows an activity indicator as an item added to a tool strip and makes it flash a requested
' number of times. Blink switches the item to the blink color and starts a timer. Each tick
' toggles the color, counting down one blink each time it switches back to the resting color, and
' stops the timer at zero. StopBlinking cuts a sequence short. The constructor must run first,
' since it creates both the item and the timer.
Imports System.Windows.Forms

Public Class TActivityLed

	'''''''''''''''''''''''''''''''''''''''''
	'''' Attributtes
	Private FBlinkTimer As Timer
	Private FLed As ToolStripItem
	Private FBackColor As Color
	Private FBlinkColor As Color
	Private FBlinkTime As Integer

	Private FPendingBlinks As Integer
	Private FBlinking As Boolean

	Public ReadOnly Property Led() As ToolStripItem
		Get
			Return FLed
		End Get
	End Property
	''' <summary>
	''' Setting this also repaints the item, so TurnOff later restores the new color.
	''' </summary>
	Public Property BackColor() As Color
		Get
			Return FBackColor
		End Get
		Set(ByVal aValue As Color)
			FBackColor = aValue
			FLed.BackColor = aValue
		End Set
	End Property
	Public Property BlinkColor() As Color
		Get
			Return FBlinkColor
		End Get
		Set(ByVal aValue As Color)
			FBlinkColor = aValue
		End Set
	End Property
	Public ReadOnly Property BlinkTime() As Integer
		Get
			Return FBlinkTime
		End Get
	End Property

	Private Sub Initialize()

		FBlinkColor = Color.Red
		FBlinkTime = 0

		FPendingBlinks = 0
		FBlinking = False
	End Sub

	Private Sub Setup(ByVal aText As String, ByVal aBlinkColor As Color, ByVal aBackColor As Color, ByVal aBlinkTime As Integer)

		FBlinkColor = aBlinkColor
		FBackColor = aBackColor
		FBlinkTime = aBlinkTime


		FLed.Name = aText
		FLed.ToolTipText = "Activity in live area [" + aText + "]"

		FBlinkTimer = New Timer
		FBlinkTimer.Interval = aBlinkTime

		AddHandler FBlinkTimer.Tick, AddressOf OnBlinkTimer

	End Sub

	Private Sub TurnOn()
		FLed.BackColor = FBlinkColor
		FBlinking = True
	End Sub

	Private Sub TurnOff()
		FLed.BackColor = FBackColor
		FBlinking = False
	End Sub

	Private Sub OnBlinkTimer(ByVal sender As Object, ByVal e As System.EventArgs)
		If FBlinking Then
			TurnOff()
			' With Blink(2) the item turns on at the start, off at tick 1 (one left), on at tick 2
			' and off at tick 3 (zero, timer stops), so n blinks take 2n-1 ticks.
			FPendingBlinks -= 1
			If FPendingBlinks = 0 Then FBlinkTimer.Stop()
		Else
			TurnOn()
		End If
	End Sub

	Public Sub New(ByVal aLedBar As ToolStrip, ByVal aText As String, ByVal aBlinkColor As Color, ByVal aBlinkTime As Integer, Optional ByVal IncludeSeparator As Boolean = False)
		Initialize()

		FLed = aLedBar.Items.Add(aText)
		' Tag holds the item's index at the moment it was added, before any separator is appended.
		FLed.Tag = aLedBar.Items.Count - 1
		If IncludeSeparator Then
			Dim wSeparator As New ToolStripSeparator
			aLedBar.Items.Add(wSeparator)
		End If
		Setup(aText, aBlinkColor, FLed.BackColor, aBlinkTime)
	End Sub

	Public Sub Blink(Optional ByVal aNumberOfBlinks As Integer = 1)
		If aNumberOfBlinks > 0 Then

			FPendingBlinks = aNumberOfBlinks
			TurnOn()
			FBlinkTimer.Start()
		End If
	End Sub

	Public Sub StopBlinking()

		If FBlinking Then TurnOff()
		FPendingBlinks = 0
		FBlinkTimer.Stop()

	End Sub

End Class
