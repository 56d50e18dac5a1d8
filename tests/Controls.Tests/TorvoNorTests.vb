Imports TorvoNor
Imports RentaZa.Math

''' <summary>
''' Hosts SpecialButton alone or on forms and checks its clicks, the hand-off of DialogResult,
''' painting in every style, the checkable styles, mnemonics and the shared colour and shape
''' helpers.
''' </summary>
Public Class SpecialButtonTests

    <Fact>
    Public Sub ClickRaisesClickAndHandsDialogResultToItsForm()
        Dim b As New SpecialButton With {.DialogResult = DialogResult.Yes, .Size = New Size(100, 30)}
        Dim clicks As Integer = 0
        AddHandler b.Click, Sub() clicks += 1
        ' The host form is expected to take the button's DialogResult on a click, as a WinForms
        ' Button hands its own to its form.
        Using f = Host(b)
            Click(b, 10, 10)
            Assert.Equal(1, clicks)
            Assert.Equal(DialogResult.Yes, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub AcceptButtonPerformClickClosesAModalForm()
        ' No Host here: the form is shown modally so that the AcceptButton's PerformClick can end
        ' its modal loop.
        Dim b As New SpecialButton With {.DialogResult = DialogResult.OK}
        Dim f As New Form With {.AcceptButton = b, .ShowInTaskbar = False}
        f.Controls.Add(b)
        ' Called through IButtonControl, the interface AcceptButton takes; ShowDialog must return
        ' the button's OK.
        Assert.Equal(DialogResult.OK, ShowDialog(f, Sub() CType(b, IButtonControl).PerformClick()))
    End Sub

    <Fact>
    Public Sub PaintsEveryStyleInEveryStateWithTextAndImage()
        Dim img As New Bitmap(8, 8)
        For Each style As SpecialButton.ButtonStyles In [Enum].GetValues(GetType(SpecialButton.ButtonStyles))
            For Each grad As SpecialButton.GradientStyles In [Enum].GetValues(GetType(SpecialButton.GradientStyles))
                For Each st As SpecialButton.States In [Enum].GetValues(GetType(SpecialButton.States))
                    Dim b As New SpecialButton With {.Size = New Size(80, 30), .ButtonStyle = style, .GradientStyle = grad,
                        .State = st, .Text = "&Go", .Image = img, .ChromeEffect = True, .ShowFocus = True}
                    Paint(b).Dispose()
                    b.Enabled = False
                    Paint(b).Dispose()
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub FillsWithTheStateColour()
        ' Rectangle, no gradient, no border and no text leave the centre pixel (30,15) of the 60
        ' by 30 button to the fill colour alone.
        Dim b As New SpecialButton With {.Size = New Size(60, 30), .ButtonStyle = SpecialButton.ButtonStyles.Rectangle,
            .GradientStyle = SpecialButton.GradientStyles.None, .Borderwidth = 0, .Text = "",
            .NormalColorA = Color.Red, .HoverColorA = Color.Lime, .DisabledColorA = Color.Blue}
        Assert.Equal(Color.Red.ToArgb(), Paint(b).GetPixel(30, 15).ToArgb())
        ' MouseOver switches the fill to HoverColorA.
        b.State = SpecialButton.States.MouseOver
        Assert.Equal(Color.Lime.ToArgb(), Paint(b).GetPixel(30, 15).ToArgb())
        ' Disabled wins over the MouseOver state, which is still set: the fill becomes
        ' DisabledColorA.
        b.Enabled = False
        Assert.Equal(Color.Blue.ToArgb(), Paint(b).GetPixel(30, 15).ToArgb())
    End Sub

    <Fact>
    Public Sub APartialRepaintFillsTheUncoveredPartLikeTheWhole()
        Dim b As New SpecialButton With {.Size = New Size(60, 30), .ButtonStyle = SpecialButton.ButtonStyles.Rectangle,
            .GradientStyle = SpecialButton.GradientStyles.None, .Borderwidth = 0, .Text = "", .NormalColorA = Color.Red}
        Using bmp As New Bitmap(60, 30), g = Graphics.FromImage(bmp)
            ' The clip rectangle is the right half, x 30 to 59; the pixel at x 45 inside it must
            ' get the same red a full paint gives there.
            Raise(b, "OnPaint", New PaintEventArgs(g, New Rectangle(30, 0, 30, 30)))
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(45, 15).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CornerCurveDialogPaintLeavesTheGraphicsToItsOwner()
        ' CornerCurveStyleEditorDialog is a non-public nested type, so it is looked up with
        ' NonPublic and built with CreateInstance's nonPublic argument set to True.
        Dim t As Type = GetType(SpecialButton).GetNestedType("CornerCurveStyleEditorDialog", Reflection.BindingFlags.NonPublic)
        Using dlg = CType(Activator.CreateInstance(t, True), Form), bmp As New Bitmap(dlg.Width, dlg.Height), g = Graphics.FromImage(bmp)
            Raise(dlg, "OnPaint", New PaintEventArgs(g, dlg.ClientRectangle))
            ' Drawing on g after the dialog's OnPaint fails if OnPaint disposed it, so this call
            ' checks that the Graphics stays usable for its owner.
            g.FillRectangle(Brushes.Red, 0, 0, 2, 2)
            ' A new Bitmap starts fully transparent, so opaque black at the right edge can only
            ' come from the dialog's own paint.
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(dlg.ClientSize.Width - 1, 5).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ImageListImageIsDrawnWhereImageAlignPutsIt()
        Dim red As New Bitmap(10, 10)
        Using g = Graphics.FromImage(red) : g.Clear(Color.Red) : End Using
        Dim il As New ImageList With {.ImageSize = New Size(10, 10)}
        il.Images.Add(New Bitmap(10, 10))
        ' Index 0 is blank and index 1 red, so a red centre shows that ImageIndex picked the
        ' second image; the black fill rules out red coming from anything else.
        il.Images.Add(red)
        Dim b As New SpecialButton With {.Size = New Size(60, 40), .ButtonStyle = SpecialButton.ButtonStyles.Rectangle,
            .GradientStyle = SpecialButton.GradientStyles.None, .NormalColorA = Color.Black, .Text = "",
            .ImageList = il, .ImageIndex = 1, .ImageAlign = ContentAlignment.MiddleCenter}
        ' Centred on a 60 by 40 button, the 10 by 10 image covers x 25 to 34 and y 15 to 24, which
        ' holds (30,20).
        Assert.Equal(Color.Red.ToArgb(), Paint(b).GetPixel(30, 20).ToArgb())
    End Sub

    <Fact>
    Public Sub CheckBoxStyleTogglesOnEachClick()
        Dim b As New SpecialButton With {.ControlStyle = SpecialButton.eControlStyle.CheckBox}
        Dim changes As Integer = 0
        AddHandler b.CheckChanged, Sub() changes += 1
        Using Host(b)
            ' CheckBox style flips Checked on each click and raises CheckChanged for both flips.
            Click(b, 5, 5)
            Assert.True(b.Checked)
            Click(b, 5, 5)
            Assert.False(b.Checked)
            Assert.Equal(2, changes)
        End Using
    End Sub

    <Fact>
    Public Sub RadioStyleChecksOnlyTheClickedButtonOfItsGroup()
        Dim group As New Panel With {.Size = New Size(300, 50)}
        ' Three CheckableButtons 90 px apart, each naming the same panel as its RadioButtonGroup.
        Dim radios = Enumerable.Range(0, 3).Select(Function(i) New SpecialButton With {
            .ControlStyle = SpecialButton.eControlStyle.CheckableButton, .Left = i * 90, .RadioButtonGroup = group}).ToList()
        Using Host(group)
            Click(radios(0), 5, 5)
            Click(radios(2), 5, 5)
            ' Clicking the third unchecks the first, so only one button of the group stays
            ' checked.
            Assert.Equal({False, False, True}, radios.Select(Function(r) r.Checked).ToArray())
            ' Clicking the checked button again keeps it checked, unlike the CheckBox style, which
            ' flips.
            Click(radios(2), 5, 5)
            Assert.True(radios(2).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ReleaseWithoutPressAndDisabledButtonsDoNotClick()
        Dim b As New SpecialButton With {.ControlStyle = SpecialButton.eControlStyle.CheckBox, .DialogResult = DialogResult.OK}
        Dim clicks As Integer = 0
        AddHandler b.Click, Sub() clicks += 1
        Using f = Host(b)
            ' OnClick raised without a mouse press before it must not count as a click.
            Raise(b, "OnClick", EventArgs.Empty)
            b.Enabled = False
            ' While disabled, even PerformClick does nothing: no Click, no toggle of the CheckBox
            ' style and no DialogResult on the form.
            CType(b, IButtonControl).PerformClick()
            Assert.Equal(0, clicks)
            Assert.False(b.Checked)
            Assert.Equal(DialogResult.None, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub DialogResultNoneLeavesTheFormAndUnknownValuesAreDropped()
        Dim b As New SpecialButton
        Using f = Host(b)
            Click(b, 5, 5)
            ' DialogResult None on the button leaves the form's DialogResult at None.
            Assert.Equal(DialogResult.None, f.DialogResult)
        End Using
        ' 99 is no DialogResult member; the setter drops it and the property reads None.
        b.DialogResult = CType(99, DialogResult)
        Assert.Equal(DialogResult.None, b.DialogResult)
    End Sub

    <Fact>
    Public Sub MnemonicLetterClicksTheButton()
        Dim b As New SpecialButton With {.Text = "&Go", .DialogResult = DialogResult.Retry}
        ' ProcessMnemonic is protected on Control, so it is reached by reflection with Instance
        ' and NonPublic.
        Dim processMnemonic = GetType(SpecialButton).GetMethod("ProcessMnemonic", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using f = Host(b)
            ' A letter that is not the mnemonic returns False and hands nothing to the form.
            Assert.False(CBool(processMnemonic.Invoke(b, New Object() {"x"c})))
            Assert.Equal(DialogResult.None, f.DialogResult)
            ' G is the letter after the & in "&Go", so it clicks and hands Retry to the form.
            Assert.True(CBool(processMnemonic.Invoke(b, New Object() {"G"c})))
            Assert.Equal(DialogResult.Retry, f.DialogResult)
        End Using
        ' A trailing & has no letter after it, so no character is a mnemonic.
        b.Text = "Go&"
        Assert.False(CBool(processMnemonic.Invoke(b, New Object() {"g"c})))
    End Sub

    <Fact>
    Public Sub HiddenButtonIgnoresItsMnemonic()
        Dim b As New SpecialButton With {.Text = "&Go", .DialogResult = DialogResult.Retry}
        Dim clicks As Integer = 0
        AddHandler b.Click, Sub() clicks += 1
        Dim processMnemonic = GetType(SpecialButton).GetMethod("ProcessMnemonic", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using f = Host(b)
            ' Hidden after hosting: the button is still on the form but must not answer its
            ' letter.
            b.Visible = False
            Assert.False(CBool(processMnemonic.Invoke(b, New Object() {"g"c})))
            Assert.Equal(0, clicks)
            Assert.Equal(DialogResult.None, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub EnterOnTheFocusedButtonClicksIt()
        Dim b As New SpecialButton With {.DialogResult = DialogResult.Yes}
        Dim clicks As Integer = 0
        AddHandler b.Click, Sub() clicks += 1
        Using f = Host(b)
            ' Enter clicks the button once and hands on Yes, as a mouse click does.
            Raise(b, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal(1, clicks)
            Assert.Equal(DialogResult.Yes, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub ColourStringsRoundTripAndDimmingClamps()
        Dim c = Color.FromArgb(200, 10, 20, 30)
        ' The string form keeps alpha, so the 200 survives the round trip.
        Assert.Equal(c, SpecialButton.ConvertStringToColor(SpecialButton.ConvertColorToString(c)))
        ' DimTheColor adds the amount to each channel and clamps to 0..255: 200, 100, 10 minus 50
        ' give 150, 50, 0 (10 - 50 clamps to 0), and 250 plus 50 clamps to 255.
        Assert.Equal(Color.FromArgb(150, 50, 0), SpecialButton.DimTheColor(Color.FromArgb(200, 100, 10), -50))
        Assert.Equal(Color.FromArgb(255, 255, 255), SpecialButton.DimTheColor(Color.FromArgb(250, 250, 250), 50))
        ' Reads the {X=..,Y=..,Width=..,Height=..} text that Rectangle.ToString writes.
        Assert.Equal(New Rectangle(10, 20, 30, 40), SpecialButton.ConvertStringToRectangle("{X=10,Y=20,Width=30,Height=40}"))
    End Sub

    <Fact>
    Public Sub KnownColourStringsRoundTrip()
        ' Color equality also compares the known-colour identity, not only ARGB, so Color.Red must
        ' come back as the named colour rather than as a bare ARGB value.
        Assert.Equal(Color.Red, SpecialButton.ConvertStringToColor(SpecialButton.ConvertColorToString(Color.Red)))
    End Sub

    <Fact>
    Public Sub RoundedCornersFollowBorderRadius()
        Dim b As New SpecialButton With {.BorderRadius = New Radius(0)}
        ' Radius 0 gives a plain rectangle of four points; radius 10 adds the arc points of
        ' rounded corners.
        Assert.Equal(4, b.GetRoundedRectPath(New RectangleF(0, 0, 50, 20)).PointCount)
        b.BorderRadius = New Radius(10)
        Assert.True(b.GetRoundedRectPath(New RectangleF(0, 0, 50, 20)).PointCount > 4)
    End Sub
End Class

''' <summary>
''' The labels and buttons of these composite controls sit beside them on the parent, so the tests
''' look for those parts in the host form's or panel's Controls.
''' </summary>
Public Class InputControlTests

    <Fact>
    Public Sub LabeledTextBoxPutsItsLabelLeftOfTheBox()
        ' The label is a sibling on the form, not a child of the box, and is placed offset pixels
        ' to its left.
        Dim t As New LabeledTextBox With {.Left = 120, .Top = 10, .LabelText = "Name:", .offset = 5}
        Using f = Host(t)
            Dim lbl = f.Controls.OfType(Of Label)().Single()
            Assert.Equal("Name:", lbl.Text)
            ' Left = box Left - label Width - offset: with Left 120 and offset 5, the label ends 5
            ' px before the box.
            Assert.Equal(120 - lbl.Width - 5, lbl.Left)
            ' Moving the box moves the label, and hiding the box hides it too.
            t.Left = 200
            Assert.Equal(200 - lbl.Width - 5, lbl.Left)
            t.Visible = False
            Assert.False(lbl.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LabeledButtonTextBoxMovedToAPanelRaisesOneClickAndLeavesNothingBehind()
        Dim t As New LabeledButtonTextBox With {.Left = 50, .Width = 100, .LabelText = "Path:", .buttonText = "...", .drawButton = True}
        Dim clicks As Integer = 0
        AddHandler t.LabeledButtonClick, Sub() clicks += 1
        Dim p As New Panel With {.Size = New Size(300, 50)}
        Using f = Host(t, p)
            ' Added to the panel after the form, so the label and button must follow the box into
            ' p.
            p.Controls.Add(t)
            ' Single means the button is in p only once, and clicking it raises exactly one
            ' LabeledButtonClick.
            p.Controls.OfType(Of Button)().Single().PerformClick()
            Assert.Equal(1, clicks)
            ' Removing the box takes its label and button out of p as well.
            p.Controls.Remove(t)
            Assert.Empty(p.Controls.OfType(Of Label)())
            Assert.Empty(p.Controls.OfType(Of Button)())
        End Using
    End Sub

    <Fact>
    Public Sub LabeledButtonTextBoxShowsItsButtonAndRaisesItsClick()
        Dim t As New LabeledButtonTextBox With {.Left = 50, .Width = 100, .buttonText = "..."}
        Dim clicked As Boolean = False
        AddHandler t.LabeledButtonClick, Sub() clicked = True
        Using f = Host(t)
            Dim btn = f.Controls.OfType(Of Button)().Single()
            ' The button exists but stays hidden until drawButton is True.
            Assert.False(btn.Visible)
            t.drawButton = True
            Assert.True(btn.Visible)
            ' 155 = Left 50 + Width 100 + 5, a 5 px gap right of the box.
            Assert.Equal(155, btn.Left)
            btn.PerformClick()
            Assert.True(clicked)
        End Using
    End Sub

    <Fact>
    Public Sub InputFileFormatsSizes()
        ' 1024 is still shown in bytes, so KB starts above 1024; 1536 is 1.5 KB.
        Assert.Equal("1024 B", InputFile.FormatFileSize(1024))
        Assert.Equal("1.5 KB", InputFile.FormatFileSize(1536))
        Assert.Equal("2 GB", InputFile.FormatFileSize(2048000000))
    End Sub

    <Fact>
    Public Sub InputFileFormatsSizesWithADotUnderACommaCulture()
        Dim before = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes 1,5; the expected 1.5 shows the size is formatted without regard to the
        ' thread's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal("1.5 KB", InputFile.FormatFileSize(1536))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub

    <Fact>
    Public Sub InputOutputDirectoryTakesRootFolderByName()
        ' RootFolder takes an Environment.SpecialFolder name as a string and reads back the same
        ' name.
        Dim d As New InputOutputDirectory With {.RootFolder = "Desktop"}
        Assert.Equal("Desktop", d.RootFolder)
        d.RootFolder = "MyDocuments"
        Assert.Equal("MyDocuments", d.RootFolder)
        ' ThrowsAny also accepts exceptions derived from ArgumentException.
        Assert.ThrowsAny(Of ArgumentException)(Sub() d.RootFolder = "NoSuchFolder")
    End Sub

    <Fact>
    Public Sub OutputFileAndInputFilePlaceTheirButtons()
        Dim o As New OutputFile With {.Left = 20, .Width = 100}
        Dim i As New InputFile With {.Left = 20, .Top = 40, .Width = 100}
        Using f = Host(o, i)
            ' Both controls span x 20 to 120, and each must put its button right of 120 on the
            ' host form.
            Assert.Equal(2, f.Controls.OfType(Of Button)().Count(Function(b) b.Left > 120))
        End Using
    End Sub

    <Fact>
    Public Sub LabeledTextPassesTextToItsBox()
        ' MaxLength 3 is set after Text "hello" in the initializer, and TextBox.MaxLength limits
        ' only typing, so all five characters stay.
        Dim lt As New LabeledText With {.LabelText = "Title", .Text = "hello", .MaxLength = 3}
        Using f = Host(lt)
            Dim tb = lt.Controls.OfType(Of TextBox)().Single()
            Assert.Equal("hello", tb.Text)
            Assert.Equal(3, tb.MaxLength)
            ' Text set on the inner box is read back through lt.Text.
            tb.Text = "abc"
            Assert.Equal("abc", lt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LabeledTextShowsAllOfItsBoxAndTakesScrollbars()
        Dim lt As New LabeledText With {.LabelText = "Title", .offset = 5}
        Using Host(lt)
            Dim tb = lt.Controls.OfType(Of TextBox)().Single()
            ' The inner box must end inside lt's client width, so it is not cut off on the right.
            Assert.InRange(tb.Right, 0, lt.ClientSize.Width)
            lt.Multiline = True
            ' Scrollbars is a Boolean; True maps to ScrollBars.Both on the inner box.
            lt.Scrollbars = True
            Assert.Equal(ScrollBars.Both, tb.ScrollBars)
            Assert.True(lt.Scrollbars)
        End Using
    End Sub

    <Fact>
    Public Sub EnumDropDownBoxListsTheNamedEnumOfTheLibrary()
        ' EnumType names an enum of the library by its plain name, and the items list its names in
        ' declaration order.
        Dim box As New EnumDropDownBox With {.EnumType = "eLightSourcePosition"}
        Using Host(box)
            Assert.Equal({"TopLeft", "TopRight", "BottomLeft", "BottomRight"}, box.Items.Cast(Of String)().ToArray())
            box.SelectedIndex = 2
            ' GetSelectedEnumValue gives 2 for the third item, BottomLeft.
            Assert.Equal(2, box.GetSelectedEnumValue())
            ' An unknown name gives the single item Undefined instead of an exception, and no
            ' selection gives -1.
            box.EnumType = "NoSuchEnum"
            Assert.Equal({"Undefined"}, box.Items.Cast(Of String)().ToArray())
            box.SelectedIndex = -1
            Assert.Equal(-1, box.GetSelectedEnumValue())
        End Using
    End Sub

    <Fact>
    Public Sub ButtonWithBorderDrawsItsSingleBorderInItsColour()
        Dim bwb As New ButtonWithBorder With {.Text = "x", .Size = New Size(40, 20), .BorderStyle = BorderStyle.FixedSingle,
            .ButtonBorderStyle = ButtonBorderStyle.Solid, .BorderColor = Color.Red}
        Using Host(bwb)
            ' FixedSingle with a Solid red border colours the left edge at x 0; BorderStyle None
            ' must leave that pixel another colour.
            Assert.Equal(Color.Red.ToArgb(), Paint(bwb).GetPixel(0, 10).ToArgb())
            bwb.BorderStyle = BorderStyle.None
            Assert.NotEqual(Color.Red.ToArgb(), Paint(bwb).GetPixel(0, 10).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub XPTabPagePaintsOffWindows()
        Dim tabs As New TabControl With {.Size = New Size(100, 80)}
        tabs.TabPages.Add(New XPTabPage With {.Text = "one", .BackColor = Color.Lime})
        Using Host(tabs)
            ' XPTabPage must paint its BackColor also when not running on Windows.
            Assert.Equal(Color.Lime.ToArgb(), Paint(tabs.TabPages(0)).GetPixel(10, 10).ToArgb())
        End Using
    End Sub
End Class

Public Class PickerTests

    <Fact>
    Public Sub CustomPanelControlFollowsTheMouseAndReportsValue()
        ' At 101 px wide with MaxValue 200, x 50 is the middle and is expected to give 100.
        Dim bar As New CustomPanelControl With {.Size = New Size(101, 15), .MaxValue = 200,
            .BorderStyle = CustomPanelControl.eBorderStyle.Custom3DGradient, .ForeColorStyle = CustomPanelControl.ColorStyle.Gradient,
            .BackColorStyle = CustomPanelControl.ColorStyle.Gradient, .BackSigmaMode = CustomPanelControl.SigmaMode.SigmaBell}
        Dim reported As New List(Of Long)
        AddHandler bar.ValueChanged, Sub(v) reported.Add(v)
        Using Host(bar)
            Click(bar, 50, 5)
            ' A drag with the left button to x 500, past the right end, is clamped to MaxValue
            ' 200; the following move with no button pressed is ignored.
            Raise(bar, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 500, 5, 0))
            Raise(bar, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 0, 5, 0))
            Assert.Equal({100L, 200L}, reported.ToArray())
            ' Setting Value to 200, the value it already has, raises no ValueChanged, so the count
            ' stays 2.
            bar.Value = 200
            Assert.Equal(2, reported.Count)
            ' Each border style is painted only to check that none throws; the gradient and
            ' SigmaBell settings from construction stay on for all of them.
            For Each bs As CustomPanelControl.eBorderStyle In [Enum].GetValues(GetType(CustomPanelControl.eBorderStyle))
                bar.BorderStyle = bs
                Paint(bar).Dispose()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ColorPickerPicksFromTheFieldAndSyncsBoxesAndSliders()
        Dim cp As New ColorPicker
        Dim picked As New List(Of Color)
        ' Every ColorChanged colour is kept, and the last one must equal cp.Color.
        AddHandler cp.ColorChanged, Sub(s, c) picked.Add(c)
        Using Host(cp)
            ' Hue 0 at the left edge, full saturation at the top, lightness 128 from the start.
            Click(Find(Of PictureBox)(cp, "HueSatSel"), 0, 0)
            ' Hue 0 at full saturation and lightness 128 is expected to come out as 255, 1, 1,
            ' with the red box and slider at 255.
            Assert.Equal(Color.FromArgb(255, 1, 1).ToArgb(), cp.Color.ToArgb())
            Assert.Equal(cp.Color, picked.Last())
            Assert.Equal("255", Find(Of TextBox)(cp, "RValue").Text)
            Assert.Equal(255L, Find(Of CustomPanelControl)(cp, "RGB_RSlider").Value)
            ' A box clamps what is typed and moves its slider; a slider moves its box.
            Find(Of TextBox)(cp, "GValue").Text = "300"
            Assert.Equal(255L, Find(Of CustomPanelControl)(cp, "RGB_GSlider").Value)
            Click(Find(Of CustomPanelControl)(cp, "HSL_LSlider"), 0, 5)
            Assert.Equal("0", Find(Of TextBox)(cp, "HSL_LValue").Text)
            ' Painting the whole picker after these changes must not throw.
            Paint(cp).Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ColorPickerShowsTheHSLOfAColorSetInCode()
        Dim cp As New ColorPicker
        Using Host(cp)
            ' On 0..255 scales: max 100 and min 20 give L = (100 + 20) / 2 = 60; S = (100 - 20) /
            ' (100 + 20) = 2/3, times 255 = 170; blue is the max, so hue = 240 + 60 × (20 - 40) /
            ' 80 = 225 degrees, times 255/360 = 159.4, shown as 159.
            cp.Color = Color.FromArgb(20, 40, 100)
            Assert.Equal({"159", "170", "60"}, {"HSL_HValue", "HSL_SValue", "HSL_LValue"}.Select(Function(n) Find(Of TextBox)(cp, n).Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ColorPickerPicksTheColorUnderThePointer()
        Dim cp As New ColorPicker
        Using Host(cp)
            ' The field image is drawn centred, so the field's centre shows the image's centre pixel.
            Dim field = Find(Of PictureBox)(cp, "HueSatSel")
            Click(field, field.ClientSize.Width \ 2, field.ClientSize.Height \ 2)
            ' Compared as ARGB, so the picked colour must match the pixel exactly, alpha included.
            Assert.Equal(CType(field.BackgroundImage, Bitmap).GetPixel(128, 128).ToArgb(), cp.Color.ToArgb())
        End Using
    End Sub
End Class
