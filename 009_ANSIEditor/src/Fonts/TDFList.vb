' Shows the contents of a TheDraw font file as a split view: the top pane stacks one clickable
' strip per font under a title bar, and the bottom pane shows a label with the chosen font's name
' and characters above a read-only Page that draws that font. The file constructor builds one
' TDFPanel per entry of TDFList, stacks them using a running y offset, and wires each strip's
' Selected event to SelectFont. SelectFont marks only the clicked strip as selected, reloads the
' Page from the AFNTList entry at the same index and updates the label. The first font is selected
' when the file has any. Resize and splitter handlers keep the Page sized to the bottom pane.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports ZendedexFontTool.LibZendedex

Namespace Fonts

    Public Class TDFList
        Inherits System.Windows.Forms.SplitContainer
        ''' <summary>
        ''' Running top position for the next strip in Panel1; it starts below the 20-pixel title
        ''' label and becomes the recorded splitter location once all strips are placed.
        ''' </summary>
        Private yOff As Integer = 0
        Private oTDFF As TDFFontFile = Nothing
        Private oWorkerThread As Threading.Thread = Nothing
        Public bCancelPreviews As Boolean = False
        ''' <summary>
        ''' Fonts drawn in the preview, indexed the same way as the strips, so Panels(i) and
        ''' oAFnts(i) must describe the same font.
        ''' </summary>
        Private oAFnts As AnsiFonts = Nothing

        Private WithEvents CharsLabel As New Windows.Forms.Label
        Private WithEvents TitleLabel As New Windows.Forms.Label
        Private WithEvents Panels As New List(Of TDFPanel)
        Private WithEvents pg As New Page
        Sub New()
            MyBase.New()
            ' Horizontal orientation puts Panel1, which holds the font strips, above Panel2, which
            ' holds the preview.
            Orientation = Windows.Forms.Orientation.Horizontal
            Panel1Collapsed = False
            Panel2Collapsed = False
            Panel1.AutoScroll = False
            Me.BackColor = Color.Silver
            Panel1.BackColor = Color.Silver

            CharsLabel.Name = "CharsLabel"
            CharsLabel.AutoSize = False
            Panel2.Controls.Add(CharsLabel)
            CharsLabel.Font = New Font("Courier New", 11, FontStyle.Regular, GraphicsUnit.Pixel)
            CharsLabel.ForeColor = Color.Black
            CharsLabel.BackColor = Color.LightBlue
            CharsLabel.TextAlign = ContentAlignment.MiddleLeft
            CharsLabel.Padding = New Padding(3, 2, 0, 2)
            CharsLabel.Height = 20
            CharsLabel.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            CharsLabel.Dock = DockStyle.Top
            CharsLabel.Text = ""
            CharsLabel.UseCompatibleTextRendering = True    'ISSUE WITH CHARSET FOR HARDSPACE USE GLYPH
            CharsLabel.UseMnemonic = False

            pg.Name = "pg"
            pg.AutoSize = False
            Panel2.Controls.Add(pg)
            ' Placed at 22 so it sits just under the 20-pixel CharsLabel docked at the top of
            ' Panel2; the handlers below keep its width and height in step with Panel2.
            pg.Top = 22
            pg.Left = 0
            pg.Width = Panel2.Width - 5
            pg.Height = Panel2.Height - 27
            pg.AutoScroll = True
            pg.ReadOnly = True
            pg.ShowBaseLine = False
            pg.ASCIIMode = False
            pg.ShowGrid = False
            pg.ShowHardSpaces = False
            pg.Visible = True
            ' Starts as an empty 80 by 50 page; SelectFont swaps in a fresh page of the same size
            ' for each font.
            pg.Reset(New ScreenCharPage(80, 50))


            TitleLabel.Name = "TitleLabel1"
            TitleLabel.AutoSize = False
            Panel1.Controls.Add(TitleLabel)
            TitleLabel.Height = 20
            TitleLabel.ForeColor = Color.Yellow
            TitleLabel.BackColor = Color.Black
            TitleLabel.Font = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
            TitleLabel.TextAlign = ContentAlignment.MiddleLeft
            TitleLabel.Text = "TheDraw Fonts File Content"
            TitleLabel.Dock = DockStyle.Top

            SplitterWidth = 5
            SplitterIncrement = 10

            Panel2.AutoScroll = False

            Panel1.AutoScroll = True
            Panel1.Margin = New Padding(0)
            Panel1.Padding = Panel1.Margin
        End Sub

        ''' <summary>
        ''' Handles a strip's Selected event by clearing every other strip's selection and
        ''' rebuilding the preview from oAFnts(idx); an idx that matches no strip leaves all strips
        ''' unselected.
        ''' </summary>
        Private Sub SelectFont(ByVal idx As Integer)
            For f As Integer = 0 To Panels.Count - 1
                If idx = f Then
                    Panels(f).isSelected = True
                Else
                    Panels(f).isSelected = False
                End If
            Next
            Panel2.BackColor = Color.Black
            pg.Reset(New ScreenCharPage(80, 50))
            pg.LoadAnsiFont(oAFnts(idx), True)
            ' DoEvents lets the page paint and lets queued clicks run, and those clicks can
            ' re-enter SelectFont before this call finishes.
            Windows.Forms.Application.DoEvents()
            ' If such a nested call picked another strip, this call stops here, so the label keeps
            ' the newer font's details and is not overwritten with this one's.
            If Not Panels(idx).isSelected Then Exit Sub
            ' Spaces in the character list become bullets so that a space glyph stays visible; a
            ' list "AB !" shows as "AB•!".
            CharsLabel.Text = "Font: " & oAFnts(idx).Name.Trim & ", Chars: " & oAFnts(idx).AvailableCharList.Replace(" ", "•")
            Panel2.AutoScrollPosition = New Point(0, 0)
            Panel1.Focus()
        End Sub
        ''' <summary>
        ''' The parameterless constructor runs first to lay out the labels and the page, then one
        ''' strip is added per font in the file.
        ''' </summary>
        Sub New(ByVal oTDFfile As TDFFontFile)
            Me.New()

            oTDFF = oTDFfile
            oAFnts = oTDFF.AFNTList

            ' Skips the 20-pixel title label plus a 2-pixel gap before the first strip.
            yOff += 22
            Dim cFonts = oTDFF.TDFList
            Dim i As Integer
            If cFonts.Count > 0 Then
                For i = 0 To cFonts.Count - 1
                    ' Each strip's index is its list position, which SelectFont later uses for
                    ' both Panels and oAFnts.
                    Dim pnl As New TDFPanel(i, cFonts(i))
                    AddHandler pnl.Selected, AddressOf SelectFont
                    pnl.Name = "TDFPanel_" & i.ToString
                    pnl.AutoSize = False
                    pnl.Dock = Windows.Forms.DockStyle.None
                    Panel1.Controls.Add(pnl)
                    Panels.Add(pnl)
                    pnl.Left = 0
                    ' Strips are 18 pixels high, so they stack without gaps: with three fonts
                    ' their tops are 22, 40 and 58, and yOff ends at 76.
                    pnl.Top = yOff
                    yOff += 18
                Next i
            End If
            ' Adds 10 pixels below the last strip, so three fonts give a recorded splitter
            ' location of 86 and an empty file gives 32.
            yOff += 10
            Me.Dock = DockStyle.None
            _Count = cFonts.Count
            _SpliterLocation = yOff
            ' Produces, for example, "TheDraw Fonts File Content (3 Fonts) : fonts.tdf", using
            ' only the file-name part of FontFileName.
            TitleLabel.Text &= " (" & Count.ToString & " Fonts) : " & IO.Path.GetFileName(oTDFF.FontFileName)
            Me.IsSplitterFixed = False

            ' An empty file selects nothing and leaves the page blank and the label empty.
            If cFonts.Count > 0 Then SelectFont(0)
            Panel1.Update()
        End Sub

        Private Sub onresizechangedpanel(sender As Object, e As SplitterEventArgs) Handles Me.SplitterMoved
            pg.Height = Panel2.Height - 24
            pg.Width = Panel2.Width - 5
        End Sub
        ''' <summary>
        ''' The whole control can resize without the splitter moving, which still changes Panel2, so
        ''' the page is sized again here as well.
        ''' </summary>
        Private Sub onresizepanel(sender As Object, e As EventArgs) Handles MyBase.Resize
            pg.Height = Panel2.Height - 24
            pg.Width = Panel2.Width - 5
        End Sub

        ''' <summary>
        ''' A single font strip: its text is drawn once into a background bitmap, its colour shows
        ''' the normal, hover or selected state, and a click reports its Index through Selected.
        ''' </summary>
        Public Class TDFPanel
            Inherits System.Windows.Forms.Panel

            Public Event Selected(ByVal Idx As Integer)
            Private _Index As Integer
            Private _NormalBackColor As System.Drawing.Color = Color.FromArgb(255, 50, 50, 50)
            Private _HoverBackColor As System.Drawing.Color = Color.DarkBlue
            Private _SelectedBackColor As System.Drawing.Color = Color.Blue
            Public Property Index() As Integer
                Get
                    Return _Index
                End Get
                Set(ByVal value As Integer)
                    _Index = value
                End Set
            End Property

            ''' <summary>
            ''' Renders the strip's text into a 640 by 18 bitmap that matches the strip's size, so
            ''' painting needs only the background image.
            ''' </summary>
            Sub New(ByVal idx As Integer, ByVal oTDF As TDFFont)
                Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Me.BackColor = _NormalBackColor
                Me.Height = 18
                Me.Width = 640

                Me.BackgroundImageLayout = Windows.Forms.ImageLayout.None

                Me.Cursor = Windows.Forms.Cursors.Hand
                _Index = idx

                Dim tImg As New Bitmap(640, 18)
                Dim tImgG As Graphics = Graphics.FromImage(tImg)
                tImgG.CompositingQuality = CompositingQuality.HighQuality

                Dim titleFont As New Font("Courier New", 11, FontStyle.Bold, GraphicsUnit.Pixel)
                Dim infoFont As New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                Dim infoFontSmall As New Font("Courier New", 8, FontStyle.Regular, GraphicsUnit.Pixel)
                Dim s As String = ""
                Dim x As Integer = 3
                Dim y As Integer = 1
                Dim hAli As StringAlignment = Nothing
                hAli = StringAlignment.Near
                Dim DrawFormat = New StringFormat(StringFormatFlags.FitBlackBox)
                DrawFormat.Alignment = hAli
                DrawFormat.LineAlignment = StringAlignment.Near

                Using objBrush = New SolidBrush(Color.Yellow)
                    ' Title column with a two-digit number and the trimmed title padded to 18
                    ' characters, plus a space; font 0 titled "Blocky" gives "01. Blocky" followed
                    ' by spaces up to 19 characters.
                    s = ((idx + 1).ToString.PadLeft(2, "0"c) & ". " & oTDF.Title.Trim).PadRight(18, " "c) & " "

                    Dim strSz As System.Drawing.SizeF
                    strSz = tImgG.MeasureString(s, titleFont, -1, DrawFormat)
                    tImgG.DrawString(s, titleFont, objBrush, New PointF(x, y), DrawFormat)
                    ' The type column always starts 180 pixels further right, whatever the
                    ' measured width of the title.
                    x += 180
                End Using

                Using objBrush = New SolidBrush(Color.White)
                    ' Type names are right-aligned in ten characters, so Block is drawn as five
                    ' spaces followed by "Block".
                    Select Case oTDF.Type
                        Case TDFFont.eFontType.Block
                            s = "Block".PadLeft(10, " "c)
                        Case TDFFont.eFontType.Color
                            s = "Color".PadLeft(10, " "c)
                        Case TDFFont.eFontType.Outline
                            s = "Outline".PadLeft(10, " "c)
                    End Select
                    Dim strSz As System.Drawing.SizeF
                    strSz = tImgG.MeasureString(s, infoFont, -1, DrawFormat)
                    tImgG.DrawString(s, infoFont, objBrush, New PointF(x, y), DrawFormat)
                    x += strSz.Width + 10

                    ' Tabs is shown as the spacing value, right-aligned in two characters, 10
                    ' pixels after the measured end of the type name.
                    s = ", Spacing: " & oTDF.Tabs.ToString.PadLeft(2, " "c)
                    strSz = tImgG.MeasureString(s, infoFont, -1, DrawFormat)
                    tImgG.DrawString(s, infoFont, objBrush, New PointF(x, y), DrawFormat)
                    x += strSz.Width + 2
                End Using
                titleFont.Dispose()
                infoFont.Dispose()
                infoFontSmall.Dispose()
                DrawFormat.Dispose()
                tImgG.Dispose()
                ' A copy is kept as the background so the drawing bitmap can be disposed right
                ' away.
                Me.BackgroundImage = tImg.Clone
                tImg.Dispose()
            End Sub
            Private _isSelected As Boolean = False
            ''' <summary>
            ''' The colour changes only when the value actually changes, so setting the same value
            ''' leaves a hover colour in place.
            ''' </summary>
            Public Property isSelected() As Boolean
                Get
                    Return _isSelected
                End Get
                Set(ByVal value As Boolean)
                    If value.Equals(_isSelected) = False Then
                        _isSelected = value
                        If _isSelected = True Then
                            Me.BackColor = _SelectedBackColor
                        Else
                            Me.BackColor = _NormalBackColor
                        End If
                    End If
                End Set
            End Property

            ''' <summary>
            ''' While the pointer is over the strip, the hover colour replaces the selected colour.
            ''' </summary>
            Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
                MyBase.OnMouseEnter(e) ' this calls the base

                Me.BackColor = _HoverBackColor

            End Sub

            ''' <summary>
            ''' When the pointer leaves, the colour is restored to match the current selection
            ''' state.
            ''' </summary>
            Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
                MyBase.OnMouseLeave(e) ' this calls the base
                If _isSelected Then
                    Me.BackColor = _SelectedBackColor
                Else
                    Me.BackColor = _NormalBackColor
                End If


            End Sub

            Protected Overrides Sub OnClick(e As EventArgs)
                MyBase.OnClick(e)
                RaiseEvent Selected(_Index)
            End Sub
        End Class
        Private _Count As Integer
        Public Property Count() As Integer
            Get
                Return _Count
            End Get
            Set(ByVal value As Integer)
                _Count = value
            End Set
        End Property

        Private _SpliterLocation As Integer = 50

        Public Property SpliterLocation() As Integer
            Get
                Return _SpliterLocation
            End Get
            Set(ByVal value As Integer)
                _SpliterLocation = value
            End Set
        End Property
    End Class

End Namespace
