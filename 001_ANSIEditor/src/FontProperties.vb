''' <summary>
''' The ANSI font properties dialog of the Font Manager: name, creator, type, spacing, case and,
''' for an existing font (pDates shown), its dates and ID. TabStripPage fills the controls,
''' shows it and reads them back after OK (AddNewFont, UpdateFontProperties). The values start at
''' a new AnsiFont's defaults.
''' </summary>
Public Class FontProperties
    Inherits DialogFormTemplate

    ''' <summary>
    ''' These controls are Friend so that FontManager's EditFontProperties can fill them before
    ''' ShowDialog and read them back after OK.
    ''' </summary>
    Friend WithEvents lblHeader As New Label
    Friend WithEvents txtFontName As New TextBox
    Friend WithEvents txtCreatedBy As New TextBox
    Friend WithEvents rAnsi As New RadioButton
    Friend WithEvents rASCII As New RadioButton
    Friend WithEvents txtLetterSpacing As New NumericUpDown
    Friend WithEvents txtSpaceWidth As New NumericUpDown
    Friend WithEvents txtEmptyLineHeight As New NumericUpDown
    Friend WithEvents txtBaseLineHeight As New NumericUpDown
    Friend WithEvents txtLineSpacing As New NumericUpDown
    Friend WithEvents txtAllowOverLap As New CheckBox
    Friend WithEvents chkUpperEqLower As New CheckBox
    Friend WithEvents rUpper As New RadioButton
    Friend WithEvents rLower As New RadioButton
    Friend WithEvents pType As New Panel
    Friend WithEvents pCase As New Panel
    Friend WithEvents pDates As New Panel
    Friend WithEvents txtDateCreated As New TextBox
    Friend WithEvents txtLastChanged As New TextBox
    Friend WithEvents lblFontID As New Label

    Sub New()
        MyBase.New()
        ' The rows are laid out from the top down. y grows by 28 for each row, so the Font Type
        ' row lands at 106, Allow Overlap at 274 and pDates at 334, which ends at 382 inside the
        ' 420-pixel client height.
        Me.ClientSize = New Size(480, 420)
        Me.Text = "Font Properties"

        lblHeader.SetBounds(5, 10, 460, 30)
        lblHeader.Font = New Font("Segoe UI", 14.25!, FontStyle.Bold)
        lblHeader.ForeColor = Color.Cyan
        lblHeader.BackColor = Color.Transparent
        lblHeader.Text = "ANSI Font Properties"
        Me.Controls.Add(lblHeader)

        Dim y As Integer = 50
        AddRow("Font Name:", txtFontName, y) : txtFontName.MaxLength = 25 : y += 28
        AddRow("Created By:", txtCreatedBy, y) : txtCreatedBy.MaxLength = 35 : y += 28

        ' rAnsi starts checked because EditFontProperties sets only rASCII. A non-ASCII font
        ' therefore leaves rAnsi checked.
        rAnsi.Text = "ANSI" : rAnsi.SetBounds(0, 0, 80, 22) : rAnsi.Checked = True
        rASCII.Text = "ASCII" : rASCII.SetBounds(90, 0, 80, 22)
        pType.Controls.AddRange(New Control() {rAnsi, rASCII})
        AddRow("Font Type:", pType, y) : y += 28

        ' The three arrays are matched by index, so their order must stay aligned.
        Dim numbers As NumericUpDown() = {txtLetterSpacing, txtSpaceWidth, txtEmptyLineHeight, txtBaseLineHeight, txtLineSpacing}
        Dim labels As String() = {"Letter Spacing:", "Space Width:", "Empty Line Height:", "Base Line Height:", "Line Spacing:"}
        Dim defaults As Integer() = {1, 3, 1, 5, 0}
        For i As Integer = 0 To numbers.Length - 1
            ' Only Letter Spacing accepts negative values. Minimum and Maximum are set before
            ' Value because NumericUpDown rejects a Value outside its range.
            numbers(i).Minimum = If(i = 0, -30, 0)
            numbers(i).Maximum = 30
            numbers(i).Value = defaults(i)
            AddRow(labels(i), numbers(i), y)
            ' The width is narrowed after AddRow, which always gives the control 290 pixels.
            numbers(i).Width = 60
            y += 28
        Next

        txtAllowOverLap.Text = "Allow Overlap"
        AddRow("", txtAllowOverLap, y) : y += 28
        ' The check box is placed by hand in the caption column. pCase is then added on the same
        ' row at x 170 with no caption label.
        chkUpperEqLower.Text = "Upper = Lower Case:"
        chkUpperEqLower.SetBounds(10, y, 160, 22)
        chkUpperEqLower.ForeColor = Color.White
        chkUpperEqLower.BackColor = Color.Transparent
        Me.Controls.Add(chkUpperEqLower)
        ' rUpper starts checked for the same reason as rAnsi: only rLower is set from the font.
        rUpper.Text = "Upper-Case" : rUpper.SetBounds(0, 0, 100, 22) : rUpper.Checked = True
        rLower.Text = "Lower-Case" : rLower.SetBounds(110, 0, 100, 22)
        pCase.Controls.AddRange(New Control() {rUpper, rLower})
        AddRow("", pCase, y) : y += 32

        pDates.SetBounds(10, y, 460, 48)
        pDates.BackColor = Color.Transparent
        Dim dateLabels As String() = {"Created:", "Changed:"}
        Dim dateBoxes As TextBox() = {txtDateCreated, txtLastChanged}
        For i As Integer = 0 To 1
            Dim l As New Label With {.Text = dateLabels(i), .ForeColor = Color.White, .BackColor = Color.Transparent}
            ' The two label and box pairs are 230 pixels apart, so the boxes start at 62 and 292.
            l.SetBounds(i * 230, 0, 60, 20)
            dateBoxes(i).SetBounds(i * 230 + 62, 0, 150, 20)
            ' The dates are read-only, and EditFontProperties does not read them back.
            dateBoxes(i).ReadOnly = True
            pDates.Controls.AddRange(New Control() {l, dateBoxes(i)})
        Next
        lblFontID.SetBounds(0, 26, 450, 20)
        lblFontID.ForeColor = Color.Silver
        lblFontID.BackColor = Color.Transparent
        pDates.Controls.Add(lblFontID)
        Me.Controls.Add(pDates)
        For Each c As Control In New Control() {rAnsi, rASCII, rUpper, rLower, txtAllowOverLap}
            c.ForeColor = Color.White
            c.BackColor = Color.Transparent
        Next
    End Sub

    ''' <summary>
    ''' Draws a right-aligned caption label from x 10 to 160 and places the control at 170. An empty
    ''' caption adds no label, and the caller advances y itself.
    ''' </summary>
    Private Sub AddRow(ByVal caption As String, ByVal ctrl As Control, ByVal y As Integer)
        If caption <> "" Then
            Dim l As New Label With {.Text = caption, .ForeColor = Color.White, .BackColor = Color.Transparent, .TextAlign = ContentAlignment.MiddleRight}
            l.SetBounds(10, y, 150, 22)
            Me.Controls.Add(l)
        End If
        ctrl.SetBounds(170, y, 290, 22)
        Me.Controls.Add(ctrl)
    End Sub

End Class
