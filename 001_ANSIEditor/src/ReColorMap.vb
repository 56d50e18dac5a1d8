' A dialog that lets the user build a list of colour remappings, each either foreground or
' background and from one palette index to another, for the caller to read after it closes. Two
' colour pickers fill the From and To swatches, which keep the chosen index in their Tag, or -1
' once reset. Adding a mapping appends it to oCMaps and adds a matching ColMapItem to pMaps.
' Removing or clearing changes both collections by position. Apply returns OK only when at least
' one mapping exists, and the caller then reads ColorMapps.
Imports NorviVio.ZendedexEx.Windows.Forms
Imports RentaZa.Math
Imports ANSI_Editor.ANSIEditorSDK
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables


Public Class ReColorMap
	''' <summary>
	''' The entry at position i pairs with the ColMapItem whose displayed Idx is i + 1, and
	''' RemoveMapItem relies on that pairing.
	''' </summary>
	Private oCMaps As New List(Of IColorMapping)

	Private Sub ReColorMap_Load(sender As Object, e As EventArgs) Handles Me.Load
		' hide buttons not used
		Me.btnOkay.Visible = False
		Me.btnCancel.Visible = False

		' init colorMap's
		oCMaps = New List(Of IColorMapping)()
	End Sub

	Private Sub FromColorSelected(sender As Object, colt As eColorType, c As Byte, col As Color) Handles colSelFrom.ColorSelected
		' select color from
		selFromCol.BackColor = col
		' Tag holds the palette index that btnAdd_Click and the background check read back, with
		' -1 meaning nothing is selected.
		selFromCol.Tag = c
		selFromCol.Text = ""
		ToolTip1.SetToolTip(selFromCol, "Selected Color: " & vbNewLine & _
			aColorNames(c) & " (" & Hex(c) & ")")
	End Sub

	Private Sub ToColorSelected(sender As Object, colt As eColorType, c As Byte, col As Color) Handles ColSelTo.ColorSelected
		' select color to 
		selToCol.BackColor = col
		selToCol.Tag = c
		selToCol.Text = ""
		ToolTip1.SetToolTip(selToCol, "Selected Color: " & vbNewLine & _
			aColorNames(c) & " (" & Hex(c) & ")")
	End Sub

	Private Sub rBack_CheckedChanged(sender As Object, e As EventArgs) Handles rFore.CheckedChanged, rBack.CheckedChanged
		If Me.rFore.Checked Then
			Me.colSelFrom.ColorType = eColorType.Foreground
			Me.ColSelTo.ColorType = eColorType.Foreground
			' do not chg existing numbers
		Else
			Me.colSelFrom.ColorType = eColorType.Background
			Me.ColSelTo.ColorType = eColorType.Background
			' now adjust colors if required
			' from
			If CInt(selFromCol.Tag) > &H7 Then
				selFromCol.BackColor = Color.FromArgb(0, 0, 64)
				selFromCol.Tag = -1
				selFromCol.Text = "Select"
				ToolTip1.SetToolTip(selFromCol, "Click to Select From Color")
				selFromCol.Invalidate()
			End If
			' to
			If CInt(selToCol.Tag) > &H7 Then
				selToCol.BackColor = Color.FromArgb(0, 0, 64)
				selToCol.Tag = -1
				selToCol.Text = "Select"
				ToolTip1.SetToolTip(selToCol, "Click to Select To Color")
				selToCol.Invalidate()
			End If
		End If
	End Sub

	Private Sub AddMapItem(ct As eColorType, fc As Byte, tc As Byte)
		' add to our list and to the FlowLayoutPanel here
		oCMaps.Add(New ColorMapping(ct, fc, tc))
		' new map item user control add
		Dim m As New ColMapItem(oCMaps.Count, ct, fc, tc, ToolTip1)
		AddHandler m.RemoveClicked, AddressOf Rem_Click
		pMaps.Controls.Add(m)
	End Sub
	Private Sub Rem_Click(Sender As Object, e As EventArgs)
		' remove map item event handler
		Try
			' RemoveMapItem treats this value as the zero-based list position, and any failure
			' here is caught and ignored.
			Dim idx As Integer = Sender.Tag  ' get index of item clicked on
			RemoveMapItem(idx)
		Catch ex As Exception

		End Try
	End Sub
	Private Sub RenumberMaps()
		' renumbers display of map items (after one removed)
		If Me.pMaps.Controls.Count > 0 Then
			For i As Integer = 0 To Me.pMaps.Controls.Count - 1
				If TypeOf (Me.pMaps.Controls(i)) Is ColMapItem Then
					' Numbers follow panel order, so after item 2 of 3 is removed, the old item 3
					' becomes 2 and again matches its shifted list position.
					CType(Me.pMaps.Controls(i), ColMapItem).Idx = i + 1
				End If
			Next
			Me.pMaps.Invalidate()
		End If
	End Sub

	Private Sub AddNewPanelMouseLeave(Sender As Object, e As EventArgs) Handles pAddNew.MouseLeave
		' hide select control if showing
		ColSelTo.Visible = False
		colSelFrom.Visible = False
	End Sub
	Private Sub RemoveMapItem(idx As Integer)
		' removes item from FlowLayoutPanel
		' not the same as removing from oCMaps!!
		If ((pMaps.Controls.Count > 0) And (idx >= 0) And (idx < pMaps.Controls.Count)) Then
			Dim ri As Boolean = False
			' Finds the control labelled idx + 1; for idx 1 that is the item showing 2.
			For i As Integer = Me.pMaps.Controls.Count - 1 To 0 Step -1
				If TypeOf (Me.pMaps.Controls(i)) Is ColMapItem Then
					If CType(Me.pMaps.Controls(i), ColMapItem).Idx = idx + 1 Then
						ri = True
						pMaps.Controls.RemoveAt(i)
						Exit For
					End If
				End If
			Next
			' The list entry is removed only when a matching control was found, so the panel and
			' the list change together.
			If ri Then oCMaps.RemoveAt(idx)
			RenumberMaps()
			pMaps.Invalidate()	' force update indexes on listbox
		End If
	End Sub
	Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
		' check vars
		Me.ColSelTo.Visible = False
		Me.colSelFrom.Visible = False
		' Both swatches must hold a chosen index before the Byte conversions below run.
		If ((CInt(selFromCol.Tag) <> -1) And (CInt(selToCol.Tag) <> -1)) Then
			Dim fci As Byte = CType(selFromCol.Tag, Byte)
			Dim tci As Byte = CType(selToCol.Tag, Byte)
			' A mapping from a colour to itself would change nothing, so it is refused.
			If fci = tci Then
				MsgBox("FROM and TO Colors are the same", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
			Else
				' add to list of mappings
				AddMapItem(IIf(Me.rFore.Checked, eColorType.Foreground, eColorType.Background),
					fci, tci)
			End If
		Else
			MsgBox("Please select FROM and TO Colors", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Error")
		End If
	End Sub

	Private Sub selFromCol_Click(sender As Object, e As EventArgs) Handles selFromCol.Click
		Me.ColSelTo.Visible = False
		' Both pickers open at the same fixed position, so the other one is hidden first.
		Me.colSelFrom.Top = 285
		Me.colSelFrom.BringToFront()
		Me.colSelFrom.Visible = True
	End Sub

	Private Sub selToCol_Click(sender As Object, e As EventArgs) Handles selToCol.Click
		Me.colSelFrom.Visible = False
		Me.ColSelTo.Top = 285
		Me.ColSelTo.BringToFront()
		Me.ColSelTo.Visible = True
	End Sub

	Private Sub btnMyCancel_Click(sender As Object, e As EventArgs) Handles btnMyCancel.Click
		MyBase.btnCancel_Click(sender, e)
	End Sub

	Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
		' removes all colour mapping options
		oCMaps.Clear()
		For i As Integer = pMaps.Controls.Count - 1 To 0 Step -1
			Dim c As Control = pMaps.Controls(i)
			' The handler is detached before each item is disposed, and the panel is then emptied.
			If TypeOf c Is ColMapItem Then RemoveHandler CType(c, ColMapItem).RemoveClicked, AddressOf Rem_Click
			c.Dispose()
		Next
		pMaps.Controls.Clear()
	End Sub
	Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
		' apply current settings
		If oCMaps.Count > 0 Then
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Else
			' Abort tells the caller there is nothing to apply.
			Me.DialogResult = System.Windows.Forms.DialogResult.Abort
		End If
		Me.Close()
	End Sub

	''' <summary>
	''' Returns the form's own list, so whatever the caller does to it also changes oCMaps.
	''' </summary>
	Public ReadOnly Property ColorMapps As List(Of IColorMapping)
		Get
			Return oCMaps
		End Get
	End Property
End Class
