''' <summary>
''' Provides a modal editor dialog around the rich text box rt, with menu commands to create, open,
''' save and format documents and to copy, cut and paste RTF. Three fields carry the editor state.
''' TextChanged sets Changed, and each successful load, save or new clears it. CurrentFile holds the
''' path that Save reuses and that becomes the window title. New and Open first reset Canceled, call
''' AskToSave while Changed is set, and go on only if Canceled is still False afterwards. The OK
''' button closes the form with DialogResult OK for the caller, and a nested Button subclass paints
''' its own gradient face.
''' </summary>
Public Class RTFEditor

    Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOkay.Click
        ' The code that showed this form with ShowDialog receives OK as its result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub RTFEditor_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ResizeRichText()
    End Sub

    Private Sub RTFEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "untitled.rtf"
        ' The form is laid out once here, because Resize may not have run yet for the first
        ' layout.
        ResizeRichText()
    End Sub

    Private Sub ResizeRichText()
        ' Sizes from the client area, so the box runs from below the menu down to the form's
        ' bottom edge.
        rt.Width = Me.Width
        ' For example, a client height of 400 and a menu bottom of 24 give the box a height of
        ' 376.
        rt.Height = Me.ClientSize.Height - MenuStrip1.Bottom
    End Sub

    Private Sub SaveToolStripButton_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        ' An empty path marks a document that was never saved, so the user is asked for a file
        ' name first. If they cancel, CurrentFile stays empty and the check below skips the save.
        If CurrentFile = "" Then
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CurrentFile = SaveFileDialog1.FileName
            End If
        End If
        If Not CurrentFile = "" Then
            ' SaveFile with only a path writes the content in RTF format.
            rt.SaveFile(CurrentFile)
            Me.Text = CurrentFile
            Changed = False
        End If
    End Sub

    ''' <summary>
    ''' Set by every text change and cleared after each load, save or new, so it records unsaved
    ''' edits and decides whether New and Open prompt.
    ''' </summary>
    Dim Changed As Boolean = False
    Dim Canceled As Boolean = False
    ''' <summary>
    ''' An empty string means no file is associated yet.
    ''' </summary>
    Dim CurrentFile As String = ""

    Private Sub OpenToolStripButton_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        Canceled = False
        If Changed Then
            AskToSave()
        End If
        If Canceled = False Then
            Dim result As DialogResult = OpenFileDialog1.ShowDialog()
            ' A file is loaded only when the dialog returns OK with a non-empty name. Otherwise
            ' the current document and path stay as they were.
            If result = Windows.Forms.DialogResult.OK AndAlso Not OpenFileDialog1.FileName = "" Then
                CurrentFile = OpenFileDialog1.FileName
                ' The extension check ignores case, so ".TXT" also loads as plain text. Any other
                ' extension goes through LoadFile with a path only, which expects RTF content.
                If System.IO.Path.GetExtension(CurrentFile).ToLower() = ".txt" Then
                    rt.LoadFile(CurrentFile, RichTextBoxStreamType.PlainText)
                Else
                    rt.LoadFile(CurrentFile)
                End If
                Me.Text = CurrentFile
                ' This is cleared after loading because filling rt raises TextChanged, which has
                ' just set Changed to True.
                Changed = False
            End If
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        saveas()
    End Sub
    Private Sub saveas()
        SaveFileDialog1.FileName = CurrentFile
        ' The dialog is pre-filled with the current path. On Cancel nothing is written and Changed
        ' keeps its value, which AskToSave uses to detect an aborted save.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not SaveFileDialog1.FileName = "" Then
            CurrentFile = SaveFileDialog1.FileName
            rt.SaveFile(CurrentFile)
            Me.Text = CurrentFile
            Changed = False
        End If
    End Sub

    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click
        Canceled = False
        If Changed Then
            AskToSave()
        End If
        If Canceled = False Then
            ' Clearing the text raises TextChanged, so Changed is reset afterwards, below.
            rt.Text = ""
            Me.Text = "Untitled"
            CurrentFile = ""
            Changed = False
        End If
    End Sub
    ''' <summary>
    ''' Sets Canceled on Cancel, or on Yes when the text is still unsaved; callers must reset it to
    ''' False first and check it afterwards.
    ''' </summary>
    Private Sub AskToSave()
        ' The repeated check makes a call with nothing unsaved do nothing.
        If Changed Then
            ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel button set, so the box
            ' offers Yes, No and Cancel. No lets the caller go on without saving.
            Dim r As MsgBoxResult = MsgBox("Do you want to save?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Save")
            If r = MsgBoxResult.Yes Then
                saveas()
            End If

            ' If Changed is still True after Yes, the Save As dialog was dismissed, so the caller
            ' is stopped just as it is for Cancel.
            If r = MsgBoxResult.Cancel Or (r = MsgBoxResult.Yes And Changed) Then
                Canceled = True
            End If
        End If
    End Sub

    Private Sub rt_TextChanged(sender As Object, e As EventArgs) Handles rt.TextChanged
        Changed = True
    End Sub

    Private Sub ToolStripBold_Click(sender As Object, e As EventArgs) Handles BoldToolStripMenuItem.Click, ItallicToolStripMenuItem.Click, RegularToolStripMenuItem.Click, UnderlineToolStripMenuItem.Click
        ' SelectionFont is Nothing when the selection mixes several fonts, and then no style is
        ' changed.
        If Not rt.SelectionFont Is Nothing Then
            Dim currentFont As Font = rt.SelectionFont
            Dim newFontStyle As Drawing.FontStyle
            Dim fontStyleB As FontStyle
            Dim fontStyleI As FontStyle
            Dim fontStyleS As FontStyle
            Dim fontStyleU As FontStyle


            ' The current bold, italic and underline flags are captured first, so that only the
            ' clicked style changes and the others are kept.
            If rt.SelectionFont.Bold Then fontStyleB = FontStyle.Bold
            If rt.SelectionFont.Italic Then fontStyleI = FontStyle.Italic
            If rt.SelectionFont.Underline Then fontStyleU = FontStyle.Underline
            fontStyleS = FontStyle.Regular
            If sender Is UnderlineToolStripMenuItem Then
                If rt.SelectionFont.Underline Then
                    fontStyleU = FontStyle.Regular
                Else
                    fontStyleU = FontStyle.Underline
                End If
            End If
            ' Regular clears all three captured flags, so the text is set back to plain style.
            If sender Is RegularToolStripMenuItem Then
                fontStyleB = FontStyle.Regular
                fontStyleI = FontStyle.Regular
                fontStyleU = FontStyle.Regular
            End If

            If sender Is BoldToolStripMenuItem Then
                If rt.SelectionFont.Bold Then
                    fontStyleB = FontStyle.Regular
                Else
                    fontStyleB = FontStyle.Bold
                End If
            End If

            If sender Is ItallicToolStripMenuItem Then
                If rt.SelectionFont.Italic Then
                    fontStyleI = FontStyle.Regular
                Else
                    fontStyleI = FontStyle.Italic
                End If
            End If
            ' Regular is 0, Bold 1, Italic 2 and Underline 4, so adding the distinct flags equals
            ' combining them with Or. For example, with bold and underline set and Italic clicked,
            ' the sum is 1 + 2 + 4 = 7.
            newFontStyle = CType((CInt(fontStyleB) + CInt(fontStyleI) + CInt(fontStyleU)), FontStyle)
            rt.SelectionFont = New Font( _
                    currentFont.FontFamily, _
                    currentFont.Size, _
                    newFontStyle)

        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' The selection goes to the clipboard in RTF format, so its fonts and styles are kept for
        ' pasting.
        My.Computer.Clipboard.SetData(DataFormats.Rtf, rt.SelectedRtf)
    End Sub


    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutToolStripMenuItem.Click
        My.Computer.Clipboard.SetData(DataFormats.Rtf, rt.SelectedRtf)
        ' Assigning empty RTF removes the selected text after it has been copied.
        rt.SelectedRtf = ""
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        rt.Paste()
    End Sub

    ''' <summary>
    ''' A button that draws its whole face itself: a vertical gradient, centred text and hatched
    ''' 3-pixel edges. A second set of colours is used while it is disabled.
    ''' </summary>
    Private Class LocalGButton
        Inherits Button

        ' Erweitert ein Button um einen Background Color-Gradient, für Click, Mouseover sowie disabled State
        '  Property Erweiterung für Gradient Color
        '  Property Erweiterung für Disabled Color
        '  OnPaint angepasst

        ' Variables
        Private cLeft As Color = SystemColors.ActiveCaption ' normaler State (link)
        ''' <summary>
        ''' The gradient runs from cLeft at the top to cRight at the bottom, so "left" and "right"
        ''' here mean top and bottom.
        ''' </summary>
        Private cRight As Color = SystemColors.Control      ' normaler State (rechts)
        Private cRightD As Color = Color.Black              ' disabled State (rechts)
        Private cLeftD As Color = Color.FromArgb(255, 204, 170, 170) ' disabled State (links)
        Private cForeD As Color = Color.DarkGray            ' disabled Font-Color

        ' Properties
        ' cRight public machen, Namen aus Originalpropertie wiederverwendet
        Public Property BeginColor() As Color
            Get
                ' BeginColor exposes cRight, the bottom colour of the gradient.
                Return cRight
            End Get
            Set(ByVal value As Color)
                cRight = value
            End Set
        End Property
        ' cLeft public machen, Namen aus Originalpropertie wiederverwendet
        Public Property EndColor() As Color
            Get
                ' EndColor exposes cLeft, the top colour of the gradient.
                Return cLeft
            End Get
            Set(ByVal value As Color)
                cLeft = value
            End Set
        End Property
        ' cRightD public machen, Namen angepasst
        Public Property BeginColorDisabled() As Color
            Get
                Return cRightD
            End Get
            Set(ByVal value As Color)
                cRightD = value
            End Set
        End Property

        ' cLeftD public machen
        Public Property EndColorDisabled() As Color
            Get
                Return cLeftD
            End Get
            Set(ByVal value As Color)
                cLeftD = value
            End Set
        End Property

        ' cForeD public machen
        Public Property ForeColorDisabled() As Color
            Get
                Return cForeD
            End Get
            Set(ByVal value As Color)
                cForeD = value
            End Set
        End Property

        ' new
        Public Sub New()
            MyBase.New()
        End Sub

        ' Methoden

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' Allocate definierte Variables
            Dim colOrgR As Color
            ' MyBase.OnPaint is never called, so every pixel of the button comes from the drawing
            ' below.
            Dim colOrgL As Color
            Dim intCoordX As Integer
            Dim intCoordY As Integer
            Dim brushFront As SolidBrush
            Dim lingradb As Drawing2D.LinearGradientBrush
            Dim hbShade As Drawing2D.HatchBrush
            Dim hbShade2 As Drawing2D.HatchBrush

            ' Frontbrush anpassen und Werte selektieren
            If (Me.Enabled = True) Then
                ' With X fixed at 0 and Y at the full height, the gradient line runs straight down
                ' and the colour changes only vertically.
                intCoordX = 0
                intCoordY = Me.Height
                colOrgL = cLeft
                colOrgR = cRight
                brushFront = New SolidBrush(ForeColor)
                ' The light hatch is used for the top and left edges and the dark hatch for the
                ' bottom and right edges, which gives a raised look.
                hbShade = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent90, Color.Gray)
                hbShade2 = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent90, Color.Black)
            Else
                intCoordX = 0
                intCoordY = Me.Height
                colOrgL = cLeftD
                colOrgR = cRightD
                brushFront = New SolidBrush(cForeD)
                hbShade = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent90, Color.DarkGray)
                hbShade2 = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent90, Color.Gray)
            End If

            ' Gradient aufbauen und Rechteck einfärben
            lingradb = New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(intCoordX, intCoordY), colOrgL, colOrgR)
            ' The gradient fill is inset by 2 pixels on each side, and the bevel strips drawn
            ' later overlap its rim.
            e.Graphics.FillRectangle(lingradb, New Rectangle(2, 2, Me.Width - 4, Me.Height - 4))

            ' Schrift bearbeiten
            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Center
            ' The text box starts half a font height above the middle. For example, a height of 30
            ' and a font height of 15 give a top of 7.5.
            Dim rf As New RectangleF(0, (((Me.Height / 2) - (Me.Font.Height / 2))), Me.Width, Me.Height)
            Dim txtOutput As String = Me.Text
            ' Only one leading ampersand, the mnemonic marker, is removed, so "&Save" is drawn as
            ' "Save". An ampersand elsewhere in the text is drawn as it is.
            If Strings.Left(txtOutput, 1) = "&" Then
                txtOutput = Strings.Right(txtOutput, txtOutput.Length - 1)
            End If
            ' Schrift zeichnen
            e.Graphics.DrawString(txtOutput, Me.Font, brushFront, rf, sf)

            ' Rectangle links/oben
            Dim rectShade As New Rectangle(0, 0, Me.Width - 3, 3)
            e.Graphics.FillRectangle(hbShade, rectShade)

            Dim rectShade2 As New Rectangle(0, 0, 3, Me.Height - 3)
            e.Graphics.FillRectangle(hbShade, rectShade2)

            ' Rectangle rechts/unten
            Dim rectShade3 As New Rectangle(0, Me.Height - 3, Me.Width, 3)
            ' The dark strips are drawn last, so they cover the corners where they meet the light
            ' ones.
            e.Graphics.FillRectangle(hbShade2, rectShade3)

            Dim rectShade4 As New Rectangle(Me.Width - 3, 0, 3, Me.Height)
            e.Graphics.FillRectangle(hbShade2, rectShade4)
            ' The brushes and the format are created on every paint, so they are disposed here to
            ' release their GDI resources.
            brushFront.Dispose()
            hbShade.Dispose()
            hbShade2.Dispose()
            lingradb.Dispose()
            sf.Dispose()

        End Sub

    End Class


End Class
