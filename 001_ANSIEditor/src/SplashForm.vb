' Shows a splash window that fades in and then plays a fixed sequence of bitmap frames.
' FadeInTimer raises opacity until it reaches 1.0 and then starts Timer1, which steps Idx through
' the frames at varying speeds. After the last frame it starts SplashTimer. The checkbox writes
' the show-splash setting straight to the shared settings object.
Imports ANSI_Editor.GlobalSupport

Public Class SplashForm
	Private WithEvents btn As New Button
	Private WithEvents imgs As New List(Of Bitmap)
	Private WithEvents FadeInTimer As New Timer
	''' <summary>
	''' Index into imgs of the frame on screen; 28 is the last valid index because 29 frames are
	''' loaded.
	''' </summary>
	Public Idx As Int32 = 0

	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		DoubleBuffered = True
		' Required for the Opacity fade driven by FadeInTimer.
		AllowTransparency = True
		SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
		 ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
		SetStyle(ControlStyles.StandardDoubleClick, False)
		UpdateStyles()

		btnOkay.Visible = False
		btnCancel.Visible = False

		' At 20 ms per tick and 0.05 per step, the fade from 0 to 1 takes about 20 ticks, roughly
		' 400 ms.
		FadeInTimer.Interval = 20
		FadeInTimer.Stop()
		AddHandler FadeInTimer.Tick, AddressOf FadeInTimer_Tick

		imgs.Add(My.Resources.ANIM00)
		imgs.Add(My.Resources.ANIM01)
		imgs.Add(My.Resources.ANIM02)
		imgs.Add(My.Resources.ANIM03)
		imgs.Add(My.Resources.ANIM04)
		imgs.Add(My.Resources.ANIM05)
		imgs.Add(My.Resources.ANIM06)
		imgs.Add(My.Resources.ANIM07)
		imgs.Add(My.Resources.ANIM08)
		imgs.Add(My.Resources.ANIM09)
		imgs.Add(My.Resources.ANIM10)
		imgs.Add(My.Resources.ANIM11)
		imgs.Add(My.Resources.ANIM12)
		imgs.Add(My.Resources.ANIM13)
		imgs.Add(My.Resources.ANIM14)
		imgs.Add(My.Resources.ANIM15)
		imgs.Add(My.Resources.ANIM16)
		imgs.Add(My.Resources.ANIM17)
		imgs.Add(My.Resources.ANIM18)
		imgs.Add(My.Resources.ANIM19)
		imgs.Add(My.Resources.ANIM20)
		imgs.Add(My.Resources.ANIM21)
		imgs.Add(My.Resources.ANIM22)
		imgs.Add(My.Resources.ANIM23)
		imgs.Add(My.Resources.ANIM24)
		imgs.Add(My.Resources.ANIM25)
		imgs.Add(My.Resources.ANIM26)
		imgs.Add(My.Resources.ANIM27)
		imgs.Add(My.Resources.ANIM28)

		' Frame 0 is held for this half second before the first tick moves on.
		Timer1.Interval = 500

		btn.Visible = False
		Me.Size = New Point(650, 500)
		' Enter is bound to this hidden button instead of the form's visible buttons.
		Me.AcceptButton = btn
		Me.BackgroundImage = imgs(0)
	End Sub

	Private Sub SplashForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Me.Opacity = 0.0

		FadeInTimer.Start()
	End Sub

	Private Sub chkShowSplash_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSplash.CheckedChanged
		' Each toggle is saved at once, so there is no separate confirm step.
		oSettings.ShowSplash = chkShowSplash.Checked

		oSettings.Save()
	End Sub

	Private Sub FadeInTimer_Tick(sender As Object, e As EventArgs)
		If Me.Opacity < 1.0 Then
			Me.Opacity = Me.Opacity + 0.05!
			Me.Invalidate()
		Else
			FadeInTimer.Stop()

			Timer1.Start()
		End If
	End Sub

	Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
		' The frame set in the last tick stays on screen for the whole interval that tick chose.
		' For example, at Idx 16 the interval becomes 1000 ms and Idx becomes 17, so frame 17 is
		' held for one second. At 28 the animation stops, and frame 28 is simply assigned again.
		If Idx = 28 Then
			Timer1.Stop()
			SplashTimer.Start()
		ElseIf Idx = 0 Then
			Timer1.Interval = 100
			Idx += 1
		ElseIf Idx = 10 Then
			' Frame 11 is held for 500 ms, and the checkbox and labels appear at the same moment.
			Timer1.Interval = 500
			chkShowSplash.Visible = True
			Label1.Visible = True
			LinkLabel1.Visible = True
			Idx += 1
		ElseIf Idx = 11 Then
			Timer1.Interval = 200
			Idx += 1
		ElseIf Idx = 16 Then
			Timer1.Interval = 1000
			Idx += 1
		ElseIf Idx = 17 Then
			Timer1.Interval = 100
			Idx += 1
		Else
			Idx += 1
		End If

		Me.BackgroundImage = imgs(Idx)
		Me.Invalidate()
	End Sub

	Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		LinkLabel1.LinkVisited = True

		' Starts an external browser process on a fixed web page.
		System.Diagnostics.Process.Start("IExplore", "http://www.ansitools.example/ansi-text-editor.html")
	End Sub
End Class
