' Lets the user edit a palette of 16 base colours, or 256 colours in all, and load it from or save
' it to a plain-text file. InitPal pushes a colour array into two sets of swatch controls.
' ColorButtons_Click records which swatch is selected and loads its colour into ColorPicker1, and
' ColorChanged writes picker edits back to that swatch. The OK and export handlers read the
' palette back out of the swatches, so those controls hold the palette's only working copy. Text
' contrast for each swatch comes from either a luminance test or a green-channel threshold.
Partial Public Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    Private Sub InitPal(pal() As Color)
        ' Any array longer than 16 switches the form to 256-colour mode. Shorter arrays leave it
        ' in 16-colour mode.
        If pal.Length > 16 Then
            Me.r256Colors.Checked = True
        Else
            Me.r16Colors.Checked = True
        End If
        Dim ColorCount As Integer = 0
        ' The loop always visits all 256 slots. Slots past the end of pal are set to black, so a
        ' 16-entry palette also blanks every extra swatch.
        For i As Integer = 0 To 255
            Dim c As Color = Color.Black
            If i < pal.Length Then c = pal(i)
            If i <= 15 Then
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).NormalColorA = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).NormalColorB = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).HoverColorA = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).HoverColorB = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).CheckedColorA = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).CheckedColorB = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).ClickedColorA = c
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).ClickedColorB = c
                If BlackText(c) Then
                    InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3).ForeColor = Color.Black
                Else
                    InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3).ForeColor = Color.White
                End If
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).ClickedForeColor = InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3).ForeColor
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).HoverForeColor = InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3).ForeColor
                CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).CheckedForeColor = InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3).ForeColor
                Me.ToolTip1.SetToolTip(CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton), "ID: " & i & ", R: " & c.R & ", G: " & c.G & ", B: " & c.B)
            End If
            If i > 15 Then
                ' Extra swatches are reached by position in pAddColors.Controls, not by name.
                ' Their order must therefore match Color_16, Color_17 and so on, which is how
                ' btnOkay_Click and btnExport_Click read them back.
                Me.pAddColors.Controls(ColorCount).BackColor = c
                CType(Me.pAddColors.Controls(ColorCount), TorvoNor.ButtonWithBorder).BorderColor = DetermineTextColor(c)
                Me.ToolTip1.SetToolTip(Me.pAddColors.Controls(ColorCount), "ID: " & i & ", R: " & c.R & ", G: " & c.G & ", B: " & c.B)
                ColorCount += 1
            End If
        Next
        ' Reselects base swatch 1 so the picker and ID box show a colour from the newly loaded
        ' palette.
        ColorButtons_Click(Me.rBC1, EventArgs.Empty)
    End Sub
    Private Sub CustomPaletteEditor_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ColorButtons_Click(Me.rBC1, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Remembers the clicked swatch for ColorChanged and shows its numeric ID by stripping the name
    ''' prefix. For example, "Color_37" gives "37" and "rBC5" gives "5". The colour comes from
    ''' NormalColorA for base buttons and from BackColor for extra swatches.
    ''' </summary>
    Private Sub ColorButtons_Click(sender As Object, e As System.EventArgs)
        Dim ColorID As String = ""
        Me.SelectedControl = CType(sender, Control)
        SelectedControlName = sender.Name
        If TypeOf (sender) Is TorvoNor.SpecialButton Then
            ColorID = StringExtensions.Replace(CStr(sender.Name), "rBC", "", 1, 1, CompareMethod.Text)
            ColorPicker1.Color = CType(Me.SelectedControl, TorvoNor.SpecialButton).NormalColorA
        ElseIf TypeOf (sender) Is TorvoNor.ButtonWithBorder Then
            ColorID = StringExtensions.Replace(CStr(sender.Name), "Color_", "", 1, 1, CompareMethod.Text)
            ColorPicker1.Color = Me.SelectedControl.BackColor
        End If
        txtColorID.Text = ColorID
    End Sub
    Private Sub ColorChanged(sender As Object, col As Color) Handles ColorPicker1.ColorChanged
        Dim ID As Integer = 0
        ' Extra swatches only need their back colour, border and tooltip updated. Comparing with
        ' the current colour first makes repeated or echoed picker values a no-op.
        If Me.SelectedControl IsNot Nothing AndAlso TypeOf (Me.SelectedControl) Is TorvoNor.ButtonWithBorder Then
            If Not col.Equals(Me.SelectedControl.BackColor) Then
                Me.SelectedControl.BackColor = col
                ID = CInt(StringExtensions.Replace(Me.SelectedControl.Name, "Color_", "", 1, 1, CompareMethod.Text))
                CType(Me.SelectedControl, TorvoNor.ButtonWithBorder).BorderColor = DetermineTextColor(col)
                Me.ToolTip1.SetToolTip(Me.SelectedControl, "ID: " & ID & ", R: " & col.R & ", G: " & col.G & ", B: " & col.B)
            End If
            Exit Sub
        ElseIf Me.SelectedControlName <> "" Then
            ' Base buttons are looked up again by their stored name before any of their state
            ' colours are set.
            Me.SelectedControl = InterfaceRoutines.ControlByName(Me.SelectedControlName, Me.pBaseColors, 3)
            ID = CInt(StringExtensions.Replace(Me.SelectedControl.Name, "rBC", "", 1, 1, CompareMethod.Text))
            ' All normal, hover, checked and clicked shades are set to one colour so the button
            ' looks flat in every state. The text colour is copied to each state as well.
            If Not col.Equals(CType(Me.SelectedControl, TorvoNor.SpecialButton).NormalColorA) Then
                CType(Me.SelectedControl, TorvoNor.SpecialButton).NormalColorA = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).NormalColorB = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).HoverColorA = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).HoverColorB = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).CheckedColorA = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).CheckedColorB = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).ClickedColorA = col
                CType(Me.SelectedControl, TorvoNor.SpecialButton).ClickedColorB = col
                If BlackText(col) Then
                    CType(Me.SelectedControl, TorvoNor.SpecialButton).ForeColor = Color.Black
                Else
                    CType(Me.SelectedControl, TorvoNor.SpecialButton).ForeColor = Color.White
                End If
                CType(Me.SelectedControl, TorvoNor.SpecialButton).HoverForeColor = CType(Me.SelectedControl, TorvoNor.SpecialButton).ForeColor
                CType(Me.SelectedControl, TorvoNor.SpecialButton).CheckedForeColor = CType(Me.SelectedControl, TorvoNor.SpecialButton).ForeColor
                CType(Me.SelectedControl, TorvoNor.SpecialButton).ClickedForeColor = CType(Me.SelectedControl, TorvoNor.SpecialButton).ForeColor
                Me.ToolTip1.SetToolTip(InterfaceRoutines.ControlByName(Me.SelectedControlName, Me.pBaseColors, 3), "ID: " & ID & ", R: " & col.R & ", G: " & col.G & ", B: " & col.B)
                InterfaceRoutines.ControlByName(Me.SelectedControlName, Me.pBaseColors, 3).Refresh()
            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Converts each 0–255 channel to 0–1 and linearises it, dividing small values by 12.92 and
    ''' applying a 2.4 power curve above 0.03928. The three results are then weighted, with green
    ''' weighted most. For example, grey 128 gives about 0.502, which linearises to about 0.216, so
    ''' that is its luminance.
    ''' </summary>
    Public Function ColorLuminosity(ByVal C As Color) As Single
        Dim lum As Double
        Dim nR As Double
        Dim nG As Double
        Dim nB As Double
        Dim R As Double = C.R / 255
        Dim G As Double = C.G / 255
        Dim B As Double = C.B / 255
        nR = IIf(R <= 0.03928, R / 12.92, ((R + 0.055) / 1.055) ^ 2.4)
        nG = IIf(G <= 0.03928, G / 12.92, ((G + 0.055) / 1.055) ^ 2.4)
        nB = IIf(B <= 0.03928, B / 12.92, ((B + 0.055) / 1.055) ^ 2.4)
        lum = ((0.2126 * nR) + (0.7152 * nG) + (0.0722 * nB))
        Return CType(lum, Single)
    End Function
    ''' <summary>
    ''' Text is black only above luminance 0.5. Mid grey at 0.216 therefore gets white text, and
    ''' white at 1.0 gets black.
    ''' </summary>
    Public Function BlackText(ByVal c As Color) As Boolean
        Dim l As Double = ColorLuminosity(c)
        Return (l > 0.5)
    End Function
    ''' <summary>
    ''' Looks only at green. G = 103 gives a black border, while G = 102 or less gives silver.
    ''' </summary>
    Public Function DetermineTextColor(ByVal c As Color) As Color
        If c.G > 102 Then Return Color.Black
        Return Color.Silver
    End Function
    Private Sub pPalSizeSelect_Changed(sender As Object, e As System.EventArgs) Handles r16Colors.CheckChanged, r256Colors.CheckChanged
        If Me.r256Colors.Checked Then
            Me.pAddColors.Visible = True
            Me.lblAddColors.Enabled = True
        Else
            Me.pAddColors.Visible = False
            Me.lblAddColors.Enabled = False
            ' When switching to 16 colours while an extra swatch (ID above 15) is selected, the
            ' selection falls back to base swatch 1. This keeps the picker from editing a swatch
            ' that is hidden.
            If Me.txtColorID.Text <> "" Then
                If CInt(Me.txtColorID.Text) > 15 Then
                    ColorButtons_Click(Me.rBC1, EventArgs.Empty)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' While the extra-colour panel is hidden, a grey outline is drawn where it sits.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        If Not Me.pAddColors.Visible Then
            Using br As New SolidBrush(Color.FromArgb(96, 96, 96)), pn As New Pen(br, 1)
                e.Graphics.DrawRectangle(pn, Me.pAddColors.Bounds)
            End Using
        End If
    End Sub
    Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOkay.Click
        ' The palette's size follows the radio buttons, not the array InitPal was given. In
        ' 16-colour mode any extra swatch values are dropped.
        If Me.r256Colors.Checked Then
            ReDim UpdatedPalette(255)
        Else
            ReDim UpdatedPalette(15)
        End If
        For i As Integer = 0 To UpdatedPalette.Length - 1
            If i <= 15 Then
                UpdatedPalette(i) = CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).NormalColorA
            Else
                UpdatedPalette(i) = CType(InterfaceRoutines.ControlByName("Color_" & i, Me.pAddColors, 3), TorvoNor.ButtonWithBorder).BackColor
            End If
        Next
        ' Compares the rebuilt palette with OrgPalette and records whether it differs, before
        ' closing with OK.
        Me.PaletteChanged = Not CompareTwoArrays(Me.OrgPalette, Me.UpdatedPalette)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' The Pal subfolder of AppFolder is used only when no starting directory is set yet.
        If Me.SaveFileDialog1.InitialDirectory = "" Then
            Me.SaveFileDialog1.InitialDirectory = System.IO.Path.Combine(AppFolder, "Pal")
        End If
        If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim ColorData As Color
            Dim PalSize As Integer
            Dim PalData As String = ""
            Dim file As String = Me.SaveFileDialog1.FileName
            ' The file's first line is the colour count. Each following line is one colour as
            ' "R,G,B", for example "255,255,255" for white. Every line ends with CRLF, including
            ' the last, and the text is written as ASCII.
            If Me.r256Colors.Checked Then
                PalData = "256" & Chr(13) & Chr(10)
                PalSize = 256
            Else
                PalData = "16" & Chr(13) & Chr(10)
                PalSize = 16
            End If
            For i As Integer = 0 To PalSize - 1
                If i <= 15 Then
                    ColorData = CType(InterfaceRoutines.ControlByName("rBC" & i, Me.pBaseColors, 3), TorvoNor.SpecialButton).NormalColorA
                Else
                    ColorData = CType(InterfaceRoutines.ControlByName("Color_" & i, Me.pAddColors, 3), TorvoNor.ButtonWithBorder).BackColor
                End If
                PalData = PalData & ColorData.R & "," & ColorData.G & "," & ColorData.B & Chr(13) & Chr(10)
            Next
            Try
                System.IO.File.WriteAllText(file, PalData, New System.Text.ASCIIEncoding)
                MsgBox("Palette Saved at " & file, , "Saved")
            Catch ex As Exception
                MsgBox("Unable to Save Palette at " & file, , "Error Saving Palette")
            End Try
        End If
    End Sub
    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
        If Me.OpenFileDialog1.InitialDirectory = "" Then
            Me.OpenFileDialog1.InitialDirectory = System.IO.Path.Combine(AppFolder, "Pal")
        End If
        If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK AndAlso _
            System.IO.File.Exists(Me.OpenFileDialog1.FileName) Then
            ' Splitting on CRLF leaves an empty element after the final line break. A 16-colour
            ' export therefore splits into 18 elements: the header, 16 colours and one empty
            ' string.
            Dim PalData() As String = Split(System.IO.File.ReadAllText(Me.OpenFileDialog1.FileName), Chr(13) & Chr(10))
            ' The header must be exactly "16" or "256", with enough lines after it. Any other
            ' header is rejected before parsing.
            If (PalData.Length > 15) AndAlso _
                ((PalData(0) = "16" And PalData.Length >= 17) Or _
                (PalData(0) = "256" And PalData.Length >= 256)) Then
                Dim PalSize As Integer
                Dim P() As Color
                Dim RGBData() As String
                ' The whole file is parsed into P before InitPal is called. A bad number or a
                ' short line throws and is caught, so the swatches stay unchanged on failure.
                Try
                    PalSize = CInt(PalData(0))
                    ReDim P(PalSize - 1)
                    For i As Integer = 0 To PalSize - 1
                        RGBData = Split(PalData(i + 1), ",")
                        P(i) = Color.FromArgb(CInt(RGBData(0)), CInt(RGBData(1)), CInt(RGBData(2)))
                    Next
                    Me.InitPal(P)
                    MsgBox("Palette Imported Successfully", , "Palette Imported")
                Catch ex As Exception
                    MsgBox("Failed to Import Pallette", , "Error Importing")
                End Try
            Else
                MsgBox("Not a Valid Palette File", , "Palette Import")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a 256-entry palette. The first 16 colours come from Fonts.FntMgr.aColors.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim p(255) As Color
        For i As Integer = 0 To 15
            p(i) = Fonts.FntMgr.aColors(i)
        Next
        ' Six levels per channel in steps of 51 give a 6×6×6 cube of 216 colours at indices 16 to
        ' 231. The index is 16 + 36r + 6g + b, so r=1, g=2, b=3 lands at 67 with colour
        ' (51,102,153). Indices 232 to 255 keep the default Color value, whose R, G and B are
        ' zero.
        Dim n() As Integer = {0, 51, 102, 153, 204, 255}
        Dim cnt As Integer = 16
        For r As Integer = 0 To n.Length - 1
            For g As Integer = 0 To n.Length - 1
                For b As Integer = 0 To n.Length - 1
                    p(cnt) = Color.FromArgb(&HFF, n(r), n(g), n(b))
                    cnt += 1
                Next
            Next
        Next
        ' Because the array has 256 entries, InitPal switches the form to 256-colour mode.
        InitPal(p)
    End Sub
End Class
