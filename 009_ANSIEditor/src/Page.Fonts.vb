Partial Public Class Page

    ''' <summary>
    ''' Cells written by each letter typed with an ANSI font on this line (left, top, width,
    ''' height), so Backspace can take the last one back.
    ''' </summary>
    Private _FontDrawHistory As New Stack(Of Rectangle)

    ''' <summary>
    ''' Typing with an ANSI font (Fonts > Select ANSI Font): draws the font's letter for c at the
    ''' cursor and moves the cursor past it. Space moves by the font's space width, 13 (Enter)
    ''' starts a new line of letters below, 8 (Backspace) removes the last letter drawn. ANSI fonts
    ''' keep their colours, others use the current colours; with Transparency on, spaces in the
    ''' current background colour leave the page as it is.
    ''' </summary>
    Public Sub DrawCharFromFont(fnt As Object, c As Byte) Implements ICanvas.DrawCharFromFont
        Dim f As Fonts.AnsiFont = TryCast(fnt, Fonts.AnsiFont)
        If f Is Nothing Then Exit Sub
        Dim pt As Point = CursorLocation

        Select Case c
            Case 8
                If _FontDrawHistory.Count > 0 Then
                    Dim r As Rectangle = _FontDrawHistory.Pop()
                    For y As Integer = r.Top To r.Bottom - 1
                        For x As Integer = r.Left To r.Right - 1
                            If x < PageSize.Width And y < PageSize.Height Then
                                _SCR.CharAtCursorPosition(y, x, 32, CByte(GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor),
                                                          CByte(GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor), False, False, CursorLocation)
                            End If
                        Next
                    Next
                    CursorLocation = New Point(r.Left, r.Top)
                End If
            Case 13
                Dim h As Integer = f.GetMaxCharDimensions().Height
                If h = 0 Then h = f.EmptyLineHeight
                _FontDrawHistory.Clear()
                CursorLocation = New Point(0, Math.Min(PageSize.Height - 1, pt.Y + h + f.LineSpacing))
            Case 32
                _FontDrawHistory.Push(New Rectangle(pt.X, pt.Y, 0, 0))
                CursorLocation = New Point(Math.Min(PageSize.Width - 1, pt.X + f.SpaceWidth), pt.Y)
            Case 33 To 126
                Dim idx As Integer = c - 33
                ' Fonts with one set of letters for both cases hold them in the set AllCase names.
                If f.UpperEqLower Then
                    If f.AllCase = eLetterCase.UpperCase AndAlso idx >= 64 AndAlso idx <= 89 Then idx -= 32
                    If f.AllCase = eLetterCase.LowerCase AndAlso idx >= 32 AndAlso idx <= 57 Then idx += 32
                End If
                Dim chr As Fonts.AnsiFontCharacter = f.Characters(idx)
                If Not chr.Defined Then Exit Sub

                Dim x0 As Integer = pt.X
                If f.AllowOverLap AndAlso _FontDrawHistory.Count > 0 Then
                    ' Overlapping letters move left until their outlines are LetterSpacing apart.
                    Dim prev As Rectangle = _FontDrawHistory.Peek()
                    If prev.Width > 0 AndAlso prev.Right + f.LetterSpacing = pt.X AndAlso prev.Top = pt.Y Then
                        Dim prevChr As Fonts.AnsiFontCharacter = _LastFontChar
                        If prevChr IsNot Nothing Then
                            x0 = Math.Max(prev.Left, prev.Right - CalcXSmush(prevChr.HSmushPoints, chr.HSmushPoints, f.LetterSpacing))
                        End If
                    End If
                End If

                Dim fc, bc As Byte
                Dim transparent As Boolean = GlobalSupport.GlobalSupport_Variables.oPaintSettings.Transparency
                For sl As Integer = 0 To chr.MaxHeight - 1
                    For el As Integer = 0 To chr.MaxWidth - 1
                        Dim cell As ScreenChar = chr.CharData(sl)(el)
                        If f.FontType = eAnsiFontTypes.AnsiFont Then
                            fc = CByte(cell.ForeColor)
                            bc = CByte(cell.BackColor)
                        Else
                            fc = CByte(GlobalSupport.GlobalSupport_Variables.oPaintSettings.ForeColor)
                            bc = CByte(GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor)
                        End If
                        If x0 + el < PageSize.Width AndAlso pt.Y + sl < PageSize.Height AndAlso
                           Not (transparent AndAlso cell.DosChar = 32 AndAlso bc = GlobalSupport.GlobalSupport_Variables.oPaintSettings.BackColor) Then
                            _SCR.CharAtCursorPosition(pt.Y + sl, x0 + el, cell.DosChar, fc, bc, False, False, CursorLocation)
                        End If
                    Next
                Next
                _FontDrawHistory.Push(New Rectangle(x0, pt.Y, chr.MaxWidth, chr.MaxHeight))
                _LastFontChar = chr
                CursorLocation = New Point(Math.Min(PageSize.Width - 1, x0 + chr.MaxWidth + f.LetterSpacing), pt.Y)
        End Select
        UnsavedChanges = True
        Invalidate()
    End Sub

    Private _LastFontChar As Fonts.AnsiFontCharacter

End Class
