' Erases cells of a text-mode canvas under a square brush, optionally only cells whose colors
' match the current paint colors. The brush size and the mask flag are tracked properties that
' stay in step with the txtBrushSize and chkMaskColor controls through the handlers wired in
' GlobalInit. ToolSelected restores tracked values and subscribes to the paint settings' color
' events, and ToolDeSelected removes those subscriptions. Each size change rebuilds the tool
' cursor. MouseEventHandler turns the mouse position into a clamped cell rectangle, resets the
' matching cells and asks the canvas to redraw them.
Imports System.Drawing.Text
Imports ANSI_Editor
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Media

Namespace MyEditTools
	Public Class EraserTool
		Inherits EditToolTemplate

		''' <summary>
		''' Copies of the paint settings' colors, taken in ToolSelected and kept current by the
		''' color-change handlers while the tool is selected.
		''' </summary>
		Private _ForeColor As Short = 7, _BackColor As Short = 0

		Const _ID As String = "{CEA1886E-DB6F-479F-BBDC-5CF7AFCD0A76}"
		Public Overrides ReadOnly Property ID As String
			Get
				Return _ID
			End Get
		End Property

		Private _BrushSize As Integer = 1
		Public Property BrushSize As Integer
			Get
				Return _BrushSize
			End Get
			Set(value As Integer)
				_BrushSize = value
			End Set
		End Property

		Private _chkUseMask As Boolean = False
		Public Property chkUseMask As Boolean
			Get
				Return _chkUseMask
			End Get
			Set(value As Boolean)
				_chkUseMask = value
			End Set
		End Property


		Public Sub New()
			' This call is required by the Windows Form Designer.
			InitializeComponent()
			' Add any initialization after the InitializeComponent() call.
			ToolboxIcon = My.Resources.toolsEraser
			ToolLabel = "Eraser"
			DefaultToolCursor = CreatePaintRollerBrushCursor(_BrushSize)
			Priority = 20
		End Sub

		''' <summary>
		''' These names match the keys that ToolSelected reads back from trackedvalues, so renaming
		''' a property means changing both places.
		''' </summary>
		Public Overrides ReadOnly Property TrackedPropertes As String()
			Get
				Return {"BrushSize", "chkUseMask"}
			End Get
		End Property

		Public Overrides Sub GlobalInit()
			AddHandler txtBrushSize.ValueChanged, AddressOf BrushSizeChanged
			AddHandler chkMaskColor.CheckedChanged, AddressOf MaskOnOffChanged
		End Sub

		''' <summary>
		''' NewBrushSize starts at -1 to mean no tracked size was supplied. Setting the controls
		''' here raises their change events, and those handlers then update the backing fields.
		''' </summary>
		Public Overrides Sub ToolSelected(ByVal p As ICanvas, ByRef s As IPaintSettings, Optional ByVal trackedvalues As Dictionary(Of String, Object) = Nothing)
			Dim NewBrushSize As Integer = -1

			_ForeColor = s.ForeColor
			_BackColor = s.BackColor

			AddHandler s.ForeColorChanged, AddressOf Handler_ForeColorChanged
			AddHandler s.BackColorChanged, AddressOf Handler_BackColorChanged
			If trackedvalues IsNot Nothing Then
				If trackedvalues.ContainsKey("chkUseMask") AndAlso chkUseMask <> CType(trackedvalues("chkUseMask"), Boolean) Then
					Try
						chkMaskColor.Checked = CType(trackedvalues("chkUseMask"), Boolean)
					Catch ex As Exception
					End Try
				End If
				If trackedvalues.ContainsKey("BrushSize") AndAlso BrushSize <> CType(trackedvalues("BrushSize"), Integer) Then
					NewBrushSize = CType(trackedvalues("BrushSize"), Integer)
					txtBrushSize.Value = CType(trackedvalues("BrushSize"), Integer)
				End If
			End If
			' With no tracked size, the size in the control is used, so the cursor is always
			' rebuilt on selection.
			If NewBrushSize = -1 Then NewBrushSize = CInt(txtBrushSize.Value)
			PaintCursorChange(NewBrushSize)

		End Sub

		''' <summary>
		''' Removes the handlers added in ToolSelected, so a deselected tool stops following color
		''' changes and reselection does not stack subscriptions.
		''' </summary>
		Public Overrides Sub ToolDeSelected(ByVal p As ICanvas, ByRef s As IPaintSettings)
			RemoveHandler s.ForeColorChanged, AddressOf Handler_ForeColorChanged
			RemoveHandler s.BackColorChanged, AddressOf Handler_BackColorChanged
		End Sub

		Private Sub Handler_BackColorChanged(ByVal oldBC As Short, ByVal newBC As Short)
			_BackColor = newBC
		End Sub
		Private Sub Handler_ForeColorChanged(ByVal oldFC As Short, ByVal newFC As Short)
			_ForeColor = newFC
		End Sub

		Private Sub MaskOnOffChanged(sender As Object, e As EventArgs)
			' The comparison skips a tracked-property update when the control already agrees with
			' the stored flag.
			If chkMaskColor.Checked <> chkUseMask Then
				chkUseMask = chkMaskColor.Checked
				TriggerTrackedPropertiesUpdate()
			End If
		End Sub

		Private Sub BrushSizeChanged(sender As Object, e As EventArgs)
			Dim sz As Integer = CInt(txtBrushSize.Value)

			If _BrushSize <> sz Then
				_BrushSize = sz
				TriggerTrackedPropertiesUpdate()
				PaintCursorChange(BrushSize)
			End If
		End Sub


		''' <summary>
		''' Any size below 1 is raised to 1 before the cursor is built, so 0 or a negative value
		''' gives a one-cell cursor.
		''' </summary>
		Private Sub PaintCursorChange(ByVal iSize As Integer)
			_BrushSize = Math.Max(1, iSize)
			DefaultToolCursor = CreatePaintRollerBrushCursor(_BrushSize)
			TriggerToolCursorUpdated()
		End Sub

		''' <summary>
		''' The cursor bitmap spans Size font cells in each direction. It is filled with the first
		''' palette color unless colval is non-negative, and is edged white on the top and left and
		''' gray on the bottom and right.
		''' </summary>
		Private Function CreatePaintRollerBrushCursor(ByVal Size As Integer, Optional ByVal colval As Integer = -1) As System.Windows.Forms.Cursor
			If Size < 1 Then Size = 1
			Dim c As Color = If(colval < 0, FntMgr.aColors(0), Color.FromArgb(colval))
			Try
				Using b As New Bitmap(FntMgr.CurrFont.Width * Size, FntMgr.CurrFont.Height * Size)
					Dim r As New Rectangle(0, 0, b.Width, b.Height)
					Using cbrush As New SolidBrush(c), g As Graphics = Graphics.FromImage(b)
					g.FillRectangle(cbrush, r)

					Using backpen As New Pen(Color.White, 1), forepen As New Pen(Color.Gray, 1)
						g.DrawLines(backpen, {New Point(b.Width - 2, 0), New Point(0, 0), New Point(0, b.Height - 2)})
						g.DrawLines(forepen, {New Point(b.Width - 1, 0), New Point(b.Width - 1, b.Height - 1), New Point(0, b.Height - 1)})
					End Using
					End Using


					' The hotspot is the bitmap's center, so the brush square is centered on the
					' pointer.
					Return CreateCursor(b, b.Width / 2, b.Height / 2)

				End Using
			Catch ex As Exception
				' Any failure while building the bitmap or cursor falls back to the standard arrow
				' cursor.
				Return Cursors.Default
			End Try
		End Function

		Public Overrides Sub MouseEventHandler(sender As Object, ByVal evtType As Integer, ByVal pos As System.Drawing.Point, ByVal button As System.Windows.Forms.MouseButtons, ByVal c As ANSI_Editor.IScreenCharPage, ByRef s As ANSI_Editor.IPaintSettings)

			Dim Redrawrequest As New List(Of Point), action As MouseAction = CType(evtType, MouseAction), ScrX As Short = 0, ScrY As Short = 0
			Dim BrushSize As Int32 = 1
			Dim BrushXOfs As Int32 = 0, BrushYOfs As Int32 = 0
			Dim BrushXWidth As Int32 = 0, BrushYHeight As Int32 = 0
			Dim PaintXC As Int32 = 0, PaintYC As Int32 = 0
			Dim PaintXH As Int32 = 0, PaintXL As Int32 = 0
			Dim PaintYH As Int32 = 0, PaintYL As Int32 = 0
			Dim UseMask As Boolean = False, forecolor As Short = 0, backcolor As Short = 0, charcode As Short = 0
			Dim ScreenX As Int64 = 0, ScreenY As Int64 = 0

			Dim targetCanvas As ICanvas = CType(sender, ICanvas)
			' Pixel to cell, e.g. pos.X 85, AutoScrollPos.X -40, font width 8 gives (85+40)/8 =
			' 15.6, floored to column 15.
			ScreenX = CLng(Math.Floor((pos.X - targetCanvas.AutoScrollPos.X) / targetCanvas.FontSize.Width))
			ScreenY = CLng(Math.Floor((pos.Y - targetCanvas.AutoScrollPos.Y) / targetCanvas.FontSize.Height))

			ScrX = 0
			ScrY = 0

			BrushSize = 1
			BrushXOfs = 0
			BrushYOfs = 0
			BrushSize = CInt(txtBrushSize.Value)

			' Centers the brush on the cell. Size 3 at column 10 gives 9..11, and size 4 gives
			' 8..11, so even sizes reach one cell further left and up.
			PaintXL = CInt(ScreenX - Math.Floor(BrushSize / 2) + BrushXOfs)
			PaintYL = CInt(ScreenY - Math.Floor(BrushSize / 2) + BrushYOfs)
			PaintXH = PaintXL + (BrushSize - 1) - BrushXWidth
			PaintYH = PaintYL + (BrushSize - 1) - BrushYHeight

			If PaintXL < 0 Then
				PaintXL = 0
			End If
			If PaintYL < 0 Then PaintYL = 0
			' Only the low edge is clamped to 0 and only the high edge to the page, so a brush
			' fully off the page gives an empty loop.
			If PaintXH > targetCanvas.PageSize.Width - 1 Then
				PaintXH = targetCanvas.PageSize.Width - 1
			End If
			If PaintYH > targetCanvas.PageSize.Height - 1 Then
				PaintYH = targetCanvas.PageSize.Height - 1
			End If


			UseMask = False
			forecolor = 0 : backcolor = 0 : charcode = 0
			Select Case action
				Case MouseAction.Mousedown, MouseAction.Mousedrag, MouseAction.Mouseup
					If button = System.Windows.Forms.MouseButtons.Left Then
						For Y = PaintYL To PaintYH
							For X = PaintXL To PaintXH
								Try
									' Cells are reset only when isInit is false. With the mask on,
									' a cell must also match both colors in s.
									If Not targetCanvas.Scr(X, Y).isInit AndAlso (Not chkMaskColor.Checked Or (chkMaskColor.Checked And targetCanvas.Scr(X, Y).ForeColor = s.ForeColor And targetCanvas.Scr(X, Y).BackColor = s.BackColor)) Then
										targetCanvas.Scr(X, Y).Reset()
										Redrawrequest.Add(New Point(X, Y))
									End If
								Catch ex As Exception
								End Try
							Next
						Next
					End If
					' Runs for every button, so a non-left press sends an empty redraw list.
					targetCanvas.RedrawCollection(Redrawrequest, targetCanvas.CursorLocation)
					' The text cursor follows the brush cell on press and drag but stays put on
					' release.
					If action <> MouseAction.Mouseup And action <> MouseAction.MouseUpOtherElement Then targetCanvas.CursorLocation = New Point(ScreenX, ScreenY)
				' Moving without a button and leaving the canvas erase nothing.
				Case MouseAction.Mousemove


				Case MouseAction.MouseLeave
			End Select

		End Sub


	End Class
End Namespace
