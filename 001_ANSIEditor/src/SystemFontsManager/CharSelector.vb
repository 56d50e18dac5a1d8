' Builds a grid of 256 buttons, one for each character code of a system font, each drawn from that
' font's glyph image. In selection mode, clicking a button sets SelectedCharacter and then runs
' the base form's OK handler. In view-only mode the buttons have no click handler and no hover or
' checked colours. The SelectedCharacter setter finds buttons by their "char_" name and moves the
' highlight from the old code to the new one.
Imports TorvoNor

Namespace SystemFontsManager
Public Class CharSelector
	''' <summary>
	''' -1 means no character is selected, and the setter then skips the unhighlight or highlight
	''' step.
	''' </summary>
	Dim _SelectedCharacter As Int32 = -1
	Public Property SelectedCharacter() As Int32
		Get
			Return _SelectedCharacter
		End Get
		Set(ByVal value As Int32)
			' Setting the current value again does nothing. Otherwise the previous button is
			' unchecked and redrawn plain before the new one is checked, redrawn highlighted and
			' focused.
			If Not value.Equals(_SelectedCharacter) Then
				If _SelectedCharacter <> -1 Then
					CType(InterfaceRoutines.ControlByName("char_" & _SelectedCharacter, pChars, 3), SpecialButton).Checked = False

					CType(InterfaceRoutines.ControlByName("char_" & _SelectedCharacter, pChars, 3), SpecialButton).Image = DrawCharImg(_SelectedCharacter, False)
					CType(InterfaceRoutines.ControlByName("char_" & _SelectedCharacter, pChars, 3), SpecialButton).Invalidate()
					CType(InterfaceRoutines.ControlByName("char_" & _SelectedCharacter, pChars, 3), SpecialButton).NormalColorA = Color.White
				End If

				If value <> -1 Then
					CType(InterfaceRoutines.ControlByName("char_" & value, pChars, 3), SpecialButton).Checked = True

					CType(InterfaceRoutines.ControlByName("char_" & value, pChars, 3), SpecialButton).Image = DrawCharImg(value, True)
					CType(InterfaceRoutines.ControlByName("char_" & value, pChars, 3), SpecialButton).Focus()
					CType(InterfaceRoutines.ControlByName("char_" & value, pChars, 3), SpecialButton).Invalidate()
					CType(InterfaceRoutines.ControlByName("char_" & value, pChars, 3), SpecialButton).NormalColorA = Color.Yellow
				End If

				' update
				_SelectedCharacter = value
			End If
		End Set
	End Property

	Dim _SysFont As ISystemFont = Nothing
	Dim bViewOnly As Boolean = False
	Public Sub New(Optional ByVal _viewonly As Boolean = False, Optional fnt As ISystemFont = Nothing)
		_SysFont = fnt
		' When no font is passed, the font manager's current font is used.
		If _SysFont Is Nothing Then _SysFont = Fonts.FntMgr.CurrFont

		' This call is required by the designer.
		InitializeComponent()

		' Must be set before the loop, because CreateChar reads bViewOnly and _SysFont.
		bViewOnly = _viewonly
		For i As Int32 = 0 To 255
			Dim oBtn As SpecialButton = CreateChar(i)

			If Not _viewonly Then
				AddHandler oBtn.Click, AddressOf charselection
			Else
				oBtn.Cursor = Cursors.Default
			End If

			pChars.Controls.Add(oBtn)
		Next
		If _viewonly Then
			lblHeader.Text = "System Font View"

			btnCancel.Text = "Close"
		Else
			lblHeader.Text = "Character Selector"

			btnCancel.Text = "Cancel"
		End If

		' Add any initialization after the InitializeComponent() call.
		btnOkay.Visible = False

		' For an 8-wide, 16-high font this gives a panel of (8/8)*460 = 460 by (16+6)*8 = 176, and
		' the form is then 488 by 276.
		pChars.Size = New Point((_SysFont.Width / 8) * 460, (_SysFont.Height + 6) * 8)
		Me.Size = New Point(pChars.Width + 28, pChars.Height + 100)
	End Sub

	Private Sub charselection(ByVal sender As Object, ByVal e As EventArgs)
		' The button's Tag holds the Byte code from CreateChar, which widens here to Int32.
		SelectedCharacter = sender.tag

		MyBase.btnOkay_Click(sender, e)
	End Sub

	Private Function DrawCharImg(ByVal c As Byte, ByVal checked As Boolean) As Image
		' A checked glyph passes 4 as the second argument instead of 0. Pixels matching palette
		' entry 7 are then made transparent, so the button's own colour shows through.
		Dim curImg As Bitmap = Fonts.FntMgr.CharToImage(c, IIf(checked, 4, 0), 7, 2, _SysFont)
		GlobalSupport.GlobalSupport_Media.ChangeImageColor(curImg, Fonts.FntMgr.aColors(7), Color.Transparent)

		Return curImg
	End Function
	Private Function CreateChar(ByVal num As Byte) As SpecialButton
		Dim oBtn As New SpecialButton
		With oBtn
			' This name is what the SelectedCharacter setter uses to find the button again.
			.Name = "char_" & num
			.Text = ""
			.GradientStyle = SpecialButton.GradientStyles.Half
			.ControlStyle = SpecialButton.eControlStyle.BasicOpaque
			.Borderwidth = 0
			.ButtonStyle = SpecialButton.ButtonStyles.Rectangular
			.NormalColorA = Color.White
			.HoverColorA = Color.Orange
			.BorderRadius = New RentaZa.Math.Radius(0)
			.Cursor = Cursors.Hand

			.Image = DrawCharImg(num, False)

			.CheckedColorA = Color.Yellow
			.CheckedColorB = Color.Red

			.ImageAlign = ContentAlignment.MiddleCenter
			.ShowFocus = False

			.Width = _SysFont.Width + 6
			.Height = _SysFont.Height + 6
			.Margin = New Padding(0)
			.Padding = New Padding(0)
			.NormalBorderColor = Color.Black
			.HoverBorderColor = Color.Yellow

			If bViewOnly Then
				' In view-only mode every interactive colour is copied from the normal colour, so
				' hovering or clicking changes nothing.
				.CheckedColorA = .NormalColorA
				.CheckedColorB = .NormalColorB
				.ClickedColorA = .NormalColorA
				.ClickedColorB = .NormalColorB
				.HoverColorA = .NormalColorA
				.HoverColorB = .NormalColorB

				.Cursor = Cursors.Default
			End If

			.Tag = num

			Me.ToolTip1.SetToolTip(oBtn, "Character: " & num)
		End With

		Return oBtn
	End Function

	Private Sub CharSelector_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Application.UseWaitCursor = False
		' Pumps pending messages only when input is waiting, and then puts focus on the
		' Cancel/Close button.
		If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
		btnCancel.Focus()
	End Sub
End Class
End Namespace
