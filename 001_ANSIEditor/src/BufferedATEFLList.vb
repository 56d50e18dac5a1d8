' Shows a list of font entries as owner-drawn rows, each with a row number, name, creator, font
' type and either the created and updated dates or a rendered preview, plus a strip marking the
' characters the font uses. For each paint pass, BeforeItemsPaint sets up the text format and, in
' preview mode, renders any missing previews for the visible rows into the oPreviews cache. For
' each row, PaintItemInitialize then stores strings, brushes, fonts and images in shared fields,
' and PaintItemFinalize draws from those fields, so the two must run in that order for the same
' row. The preview cache is keyed by row index, so anything that changes preview content or row
' order clears it. Keyboard input supports type-ahead search and navigation keys, and CtrlType
' records whether the last selection came from the keys or the mouse.
Imports System.ComponentModel
Imports System.Collections.Concurrent
Imports System.Drawing.Imaging

Public Class BufferedATEFLList
    Inherits CustomBufferedList
    ''' <summary>
    ''' Set through PreviewMode, which also switches ItemHeight between 60 and 30.
    ''' </summary>
    Private _PreviewMode As Boolean = False 'if in preview mode then dont show file manager data else show filemgr data but not preview
    ''' <summary>
    ''' When true, previews use the font's own preview characters; when false, CustomPreviewText is
    ''' converted to ASCII bytes and rendered instead.
    ''' </summary>
    Private _UseDefaultPreviewText As Boolean = True
    Private _CustomPreviewText As String = ""
    ''' <summary>
    ''' Typed view over the base collection; both accessors pass straight through to MyBase.Items.
    ''' </summary>
    Public Shadows Property Items() As SortableObservableCollectionOfATEFL
        Set(value As SortableObservableCollectionOfATEFL)
            MyBase.Items = value
        End Set
        Get
            Return MyBase.Items
        End Get
    End Property
    Public ReadOnly Property SelectedFontItem() As ATEFL
        Get
            ' selectedIdx is -1 when nothing is selected, which gives Nothing here.
            If selectedIdx <> -1 Then Return Me.Items(selectedIdx) Else Return Nothing
        End Get
    End Property
    Public Property UseDefaultPreviewText() As Boolean
        Get
            Return _UseDefaultPreviewText
        End Get
        Set(value As Boolean)
            ' Cached previews were rendered from the old text choice, so they are discarded and
            ' the list repainted, but only when the value really changes.
            If Not _UseDefaultPreviewText.Equals(value) Then
                _UseDefaultPreviewText = value
                ClearPreviews()
                Invalidate()
            End If
        End Set
    End Property
    Public Property CustomPreviewText() As String
        Get
            Return _CustomPreviewText
        End Get
        Set(value As String)
            If Not _CustomPreviewText.Equals(value) Then
                _CustomPreviewText = value
                ' An empty custom text cannot be rendered, so custom mode falls back to the
                ' default text. The field is set directly, so the setter of UseDefaultPreviewText
                ' does not run a second time.
                If _CustomPreviewText = "" And Not _UseDefaultPreviewText Then _UseDefaultPreviewText = True
                ClearPreviews()
                Invalidate()
            End If
        End Set
    End Property
    Public Property PreviewMode() As Boolean
        Get
            Return _PreviewMode
        End Get
        Set(value As Boolean)
            If Not value.Equals(_PreviewMode) Then
                _PreviewMode = value
                ' 60 pixels leaves room for the 59-pixel preview box drawn in PaintItemFinalize;
                ' 30 fits the single text line plus the character strip.
                If _PreviewMode Then Me.ItemHeight = 60 Else Me.ItemHeight = 30
                Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set to Keys by keyboard selection and to Mouse by wheel and click; OnInvalidateBuffer reads
    ''' it.
    ''' </summary>
    Private _CtrlType As eControlType = eControlType.Mouse
    Public Property CtrlType() As eControlType
        Set(value As eControlType)
            _CtrlType = value
        End Set
        Get
            Return _CtrlType
        End Get
    End Property
    Public Sub New()
        MyBase.New()
        Items = New SortableObservableCollectionOfATEFL
        Me.ItemHeight = 30
        BackColor = Color.Silver
        ' One pixel of bottom padding separates the rows.
        itemPadding = New System.Windows.Forms.Padding(0, 0, 0, 1)
    End Sub
    Public Overrides Sub OnInvalidateBuffer()
        ' During keyboard navigation the active row is also treated as selected, so it is drawn
        ' the same way.
        If CtrlType = eControlType.Keys Then ActiveIsSelected = True Else ActiveIsSelected = False
        MyBase.OnInvalidateBuffer()
    End Sub

    ''' <summary>
    ''' These fields carry one row's drawing state from PaintItemInitialize to PaintItemFinalize, so
    ''' they always hold the values of the row initialized most recently. ff is rebuilt once per
    ''' paint pass.
    ''' </summary>
    Dim ff As StringFormat = Nothing
    Dim PrintName As String = ""
    Dim PrintCreatedBy As String = ""
    Dim PrintNum As String = ""
    Dim PrintType As String
    Dim PrintChars As Image = Nothing
    Dim PrintCreateDate As String = ""
    Dim PrintUpdateDate As String = ""
    Dim PreviewImg As Bitmap = Nothing
    Dim brush1 As Brush = Nothing
    Dim brush2 As Brush = Nothing
    Dim fontreg As Font = Nothing
    Dim fontbold As Font = Nothing

    ''' <summary>
    ''' Runs once before the visible rows are painted. It prepares the shared StringFormat and, in
    ''' preview mode, makes sure every visible row has a cached preview before any row is drawn.
    ''' </summary>
    Public Overrides Sub BeforeItemsPaint(StartIndex As Integer, NumVisibleItems As Integer, OffsetPos As Integer)
        MyBase.BeforeItemsPaint(StartIndex, NumVisibleItems, OffsetPos)

        Dim sf_flags As StringFormatFlags = StringFormatFlags.NoWrap
        sf_flags = sf_flags Or StringFormatFlags.FitBlackBox 'allow text to stick out!

        ' The previous pass's format is disposed before it is replaced, so only one is alive at a
        ' time.
        If ff IsNot Nothing Then ff.Dispose()
        ff = New StringFormat(StringFormat.GenericTypographic)
        ff.Alignment = StringAlignment.Near
        ff.LineAlignment = StringAlignment.Near
        ff.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        ' Long text is cut with an ellipsis rather than wrapped, since NoWrap is also set.
        ff.Trimming = StringTrimming.EllipsisPath
        ff.FormatFlags = sf_flags

        If Not NumVisibleItems <= 0 Then
            ' lastpos holds the StartIndex (X) and NumVisibleItems (Y) of the last preview build,
            ' not a screen position. The cache is checked again only when that window changes.
            ' Example: after a build for rows 10..17, scrolling to start 11 with 8 visible queues
            ' only row 18, because rows 11..17 are already in oPreviews.
            If _PreviewMode = True And (Not lastpos.X = StartIndex Or Not lastpos.Y = NumVisibleItems) Then
                lastpos.X = StartIndex
                lastpos.Y = NumVisibleItems
                'load all previews
                Using bc As New BlockingCollection(Of Integer)
                    For idx As Integer = StartIndex To StartIndex + NumVisibleItems - 1
                        If Not oPreviews.ContainsKey(idx) Then bc.Add(idx)
                    Next
                    bc.CompleteAdding()
                    ' A single worker builds the previews one after another, and the paint thread
                    ' blocks on it below.
                    Using PreviewTask As Task = Task.Factory.StartNew(Sub()
                                                                          Dim tookIndex As Boolean = True
                                                                          While tookIndex
                                                                              Dim cur As Integer = -1
                                                                              If bc.Count > 0 Then
                                                                                  cur = bc.Take()
                                                                                  tookIndex = True
                                                                              Else
                                                                                  tookIndex = False
                                                                              End If
                                                                              If tookIndex Then
                                                                                  Try
                                                                                  ' Each row's font file is found by the item's sID
                                                                                  ' and read, the preview bytes are turned into a
                                                                                  ' screen page, and that page is rendered to a bitmap
                                                                                  ' stored under the row index.
                                                                                  Dim fontFile As String = Fonts.ATEFont.GetFontFileName(Me.Items.Item(cur).sID)
                                                                                  Dim oFont As New Fonts.ATEFont
                                                                                  oFont.ReadFontFile(fontFile)
                                                                                  Dim img As Bitmap = Nothing
                                                                                  Dim bytes() As Byte
                                                                                  ' The same setting applies to every row in the pass;
                                                                                  ' changing it clears the cache, so mixed previews
                                                                                  ' are not kept.
                                                                                  If _UseDefaultPreviewText Then
                                                                                      bytes = oFont.GetPreviewCharacters
                                                                                  Else
                                                                                      bytes = Bin.BinFunctions.ConvertStringToByteArray(_CustomPreviewText, "ascii")
                                                                                  End If
                                                                                  Dim sc As IScreenCharPage = GlobalSupport.GlobalSupport_Media.ScreenFromFont(oFont, bytes)
                                                                                  img = Fonts.FntMgr.ScreenToImage(sc, 0, -1, False, Nothing, Nothing)
                                                                                  oPreviews.Add(cur, img)
                                                                                  Catch ex As Exception
                                                                                      ' A row that cannot be built is skipped and the rest continue.
                                                                                  End Try
                                                                              End If
                                                                          End While
                                                                      End Sub)
                        Try
                            ' The paint waits here until all visible previews are built. If
                            ' building one throws, that row gets no preview and the remaining
                            ' indexes are still built.
                            Task.WaitAll(PreviewTask)
                        Catch ex As Exception

                        End Try
                    End Using
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds the first item whose sName starts with the given text, ignoring case, and returns -1
    ''' when nothing matches or the list is empty. Example: "ar" matches "Arrows" but not "Bar". An
    ''' exception during the scan also returns -1.
    ''' </summary>
    Public Function FindItemIndexForChar(letter As String) As Integer
        Dim idx As Integer = -1
        Try
            If MyBase.Items.Count > 0 Then
                For i As Integer = 0 To MyBase.Items.Count - 1
                    Dim obj As ATEFL = MyBase.Items.Item(i)
                    If Strings.Left(obj.sName, letter.Length).ToLower = letter.ToLower Then
                        idx = i
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
        Return idx
    End Function
    ''' <summary>
    ''' Reset to (-1,-1) by ClearPreviews, which cannot equal a real window, so the next
    ''' preview-mode paint rechecks the cache.
    ''' </summary>
    Public lastpos As Point
    ''' <summary>
    ''' Fills the shared row fields for one row. Fonts, brushes and the character strip from the
    ''' previous row are disposed here before new ones are made.
    ''' </summary>
    Public Overrides Sub PaintItemInitialize(ByRef g As System.Drawing.Graphics, bounds As Rectangle, index As Integer, bIsSelected As Boolean, bIsActive As Boolean)
        MyBase.PaintItemInitialize(g, bounds, index, bIsSelected, bIsActive)

        Dim fObj As ATEFL = MyBase.Items.Item(index)
        PrintType = IIf(fObj.eTyp = eAnsiFontTypes.AnsiFont, "ANSI", "ASCII")
        ' Row number is 1-based, padded to four digits and followed by a dot: index 6 gives
        ' "0007.". Strings.Right keeps only the last four digits, so index 12344 gives "2345.".
        PrintNum = Strings.Right("0000" & (index + 1).ToString, 4) & "."
        PrintName = fObj.sName
        PrintCreatedBy = fObj.sCreatedBy
        ' The "u" format gives a sortable date ending in Z; replacing Z with a space shows the
        ' stored value as it is, without a UTC marker.
        PrintCreateDate = fObj.dCreated.ToString("u").Replace("Z", " ")
        PrintUpdateDate = fObj.dUpdated.ToString("u").Replace("Z", " ")
        If PrintChars IsNot Nothing Then PrintChars.Dispose()
        ' Selected rows get white-on-transparent marks for used characters; other rows get black
        ' marks on gray.
        If bIsSelected Then PrintChars = UsedCharactersImagesSelected(fObj.sChars) Else PrintChars = UsedCharactersImagesNormal(fObj.sChars)
        ' PreviewImg is cleared first, so a row without a cached preview draws none. It points
        ' into the cache and is not disposed here.
        PreviewImg = Nothing
        If _PreviewMode = True Then
            If oPreviews.ContainsKey(index) Then
                PreviewImg = oPreviews(index)
            End If
        End If

        g.SmoothingMode = Drawing2D.SmoothingMode.None
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver

        If fontreg IsNot Nothing Then fontreg.Dispose()
        If fontbold IsNot Nothing Then fontbold.Dispose()
        fontreg = New Font("Lucida Console", 11, FontStyle.Regular, GraphicsUnit.Pixel)
        fontbold = New Font("Lucida Console", 11, FontStyle.Bold, GraphicsUnit.Pixel)

        If brush1 IsNot Nothing Then brush1.Dispose()
        If brush2 IsNot Nothing Then brush2.Dispose()
        ' brush2 colors only the type label: light blue on a selected row, otherwise blue for ANSI
        ' fonts and black for ASCII fonts.
        If bIsSelected Then
            brush1 = New System.Drawing.SolidBrush(Color.White)
            brush2 = New System.Drawing.SolidBrush(Color.LightBlue)
        Else
            brush1 = New System.Drawing.SolidBrush(Color.Black)
            brush2 = New System.Drawing.SolidBrush(IIf(fObj.eTyp = eAnsiFontTypes.AnsiFont, Color.Blue, Color.Black))
        End If
    End Sub

    ''' <summary>
    ''' The three per-state paint overrides only defer to the base class; the row's own text and
    ''' images are drawn in PaintItemFinalize.
    ''' </summary>
    Public Overrides Sub PaintSelectedItem(ByRef g As System.Drawing.Graphics, bounds As Rectangle, index As Integer)
        MyBase.PaintSelectedItem(g, bounds, index)
    End Sub

    Public Overrides Sub PaintActiveItem(ByRef g As System.Drawing.Graphics, bounds As Rectangle, index As Integer)
        MyBase.PaintActiveItem(g, bounds, index)
    End Sub

    Public Overrides Sub PaintNormalItem(ByRef g As System.Drawing.Graphics, bounds As Rectangle, index As Integer)
        MyBase.PaintNormalItem(g, bounds, index)
    End Sub

    Public Overrides Sub PaintItemFinalize(ByRef g As System.Drawing.Graphics, bounds As Rectangle, index As Integer, bIsSelected As Boolean, bIsActive As Boolean)
        MyBase.PaintItemFinalize(g, bounds, index, bIsSelected, bIsActive)

        ' The columns sit at fixed offsets from the row's left edge: number at +1, name at +41,
        ' creator at +221, type at +461, and then either the preview or the dates at +511
        ' (created) and +646 (updated).
        Dim top As Integer = bounds.Y + 5
        Dim left As Integer = bounds.X + 1

        g.DrawString(PrintNum, fontreg, brush1, New PointF(left, top), ff)
        left += 40
        g.DrawString(PrintName, fontbold, brush1, New PointF(left, top), ff)
        left += 180
        g.DrawString(PrintCreatedBy, fontreg, brush1, New PointF(left, top), ff)
        left += 240
        g.DrawString(PrintType, fontbold, brush2, New PointF(left, top), ff)
        left += 50
        If _PreviewMode Then
            If Not PreviewImg Is Nothing Then
                ' The preview box starts at the row's own top edge and is 500 by 59 on black; top
                ' is restored afterwards, so the strip below lands at the same height in both
                ' modes.
                top -= 5
                g.FillRectangle(Brushes.Black, New Rectangle(left, top, 500, 59))
                ' The image is scaled to fit inside 480 by 60 and keeps its aspect ratio. Example:
                ' a 640x200 image gives wscale 0.75 and hscale 0.3, so scale 0.3 draws it at
                ' 192x60. Fix truncates the fractional pixels.
                Dim wscale As Double = 480 / PreviewImg.Width
                Dim hscale As Double = 60 / PreviewImg.Height
                Dim scale As Double = Math.Min(wscale, hscale)
                Dim w As Integer = Fix(PreviewImg.Width * scale)
                Dim h As Integer = Fix(PreviewImg.Height * scale)
                g.DrawImage(PreviewImg, left, top, w, h)
                top += 5
            End If
        Else
            g.DrawString(PrintCreateDate, fontreg, brush1, New PointF(left, top), ff)
            left += 135
            g.DrawString(PrintUpdateDate, fontreg, brush1, New PointF(left, top), ff)
        End If
        top += 15
        ' The strip's left position is 45 in control coordinates, not relative to bounds.X, and
        ' its top is bounds.Y plus 20.
        left = 45
        If Not PrintChars Is Nothing Then
            g.DrawImageUnscaled(PrintChars, New Point(left, top))
        End If
    End Sub
    ''' <summary>
    ''' After the base dispose, the cached preview bitmaps are disposed and the dictionary is
    ''' released.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
        ClearPreviews()
        oPreviews = Nothing
    End Sub

    Public Overrides Sub AfterItemsPaint(StartIndex As Integer, NumVisibleItems As Integer, OffsetPos As Integer)
        MyBase.AfterItemsPaint(StartIndex, NumVisibleItems, OffsetPos)
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive ID match. First throws when nothing matches, and that exception is
    ''' turned into -1.
    ''' </summary>
    Public Function FindIdxByID(sID As String) As Integer
        Dim Idx As Integer = -1
        Try
            Idx = Items.IndexOf(Items.First(Function(o) o.sID.Equals(sID)))
        Catch ex As Exception
            Idx = -1
        End Try
        Return Idx
    End Function
    ''' <summary>
    ''' Same lookup by name, but both sides are lowered first, so the match ignores case.
    ''' </summary>
    Public Function FindIdxByName(sName As String) As Integer
        Dim Idx As Integer = -1
        Try
            Idx = Items.IndexOf(Items.First(Function(o) o.sName.ToLower.Equals(sName.ToLower)))
        Catch ex As Exception
            Idx = -1
        End Try
        Return Idx
    End Function
    ''' <summary>
    ''' Field and Dir must equal an eSortBy and an eSortDir member name exactly. Sorting moves rows
    ''' away from the indexes the preview cache is keyed on, so the cache is cleared. If sel holds
    ''' an item sID, that item is selected again at its new position after the update ends.
    ''' </summary>
    Public Sub SortList(Field As String, Dir As String, Optional sel As String = "")

        Me.BeginUpdate()
        Dim sortby As ATEFLSorter.eSortBy = [Enum].GetValues(GetType(ATEFLSorter.eSortBy)).Cast(Of ATEFLSorter.eSortBy).ToList.First(Function(e) e.ToString.Equals(Field))
        Dim sortdir As ATEFLSorter.eSortDir = [Enum].GetValues(GetType(ATEFLSorter.eSortDir)).Cast(Of ATEFLSorter.eSortDir).ToList.First(Function(e) e.ToString.Equals(Dir))
        MyBase.Items.Sort(sortby, sortdir)
        ClearPreviews()
        Me.EndUpdate()
        If Not sel = "" Then
            Dim idx As Integer = FindIdxByID(sel)
            If Not idx = -1 Then
                SelectIndex(idx)
            End If
        End If
    End Sub

    Public ReadOnly Property PageSize As Integer
        Get
            ' "/" is floating-point division, and assigning the result to an Integer rounds it.
            ' With Height 200 and fullitemheight 31 the quotient 6.45 gives 6.
            Dim result As Integer = Me.Height / fullitemheight
            Return result
        End Get
    End Property
    ''' <summary>
    ''' While true, non-letter keys go straight to the base class and are not mapped to navigation
    ''' here; letter type-ahead still works.
    ''' </summary>
    Private _DisableLocalCmdKeyProc As Boolean = True
    <Browsable(True), DefaultValue(True), RefreshProperties(RefreshProperties.Repaint),
     NotifyParentProperty(True),
     DisplayName("No Local CmdKeys"),
     EditorBrowsable(EditorBrowsableState.Always)>
    Property DisableLocalCmdKeyProc() As Boolean
        Get
            Return _DisableLocalCmdKeyProc
        End Get
        Set(value As Boolean)
            If Not value.Equals(_DisableLocalCmdKeyProc) Then
                _DisableLocalCmdKeyProc = value
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Type-ahead state: the letters typed so far and the tick count of the last letter.
    ''' </summary>
    Dim searchstr As String = ""
    Dim lLastLetterInput As Long = 0
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' Any message other than WM_KEYDOWN resets the type-ahead timer.
        If msg.Msg = MsgKbdMouseConstStructW32.WM_KEYDOWN Then
            ' Keys.A to Keys.Z have the same values as the uppercase ASCII codes, so Chr gives the
            ' letter. Keys held with a modifier carry extra high bits and fall outside this range.
            If keyData >= Keys.A And keyData <= Keys.Z Then

                Dim idx As Integer
                Dim letter As String = Chr(keyData)

                ' A letter typed within 500 ms of the previous one extends the search, and a later
                ' one starts a new search. Example: typing A then R 300 ms apart searches "AR".
                If Math.Abs(lLastLetterInput - Environment.TickCount) > 500 Then
                    searchstr = letter & ""
                Else
                    searchstr = searchstr & letter & ""
                End If
                lLastLetterInput = Environment.TickCount

                idx = FindItemIndexForChar(searchstr)
                ' If nothing matches, or the match is already selected, the key falls through to
                ' the base handler.
                If Not idx = -1 Then
                    If Not idx = selectedIdx Then
                        CtrlType = eControlType.Keys
                        SelectIndex(idx)
                        Return True
                    End If
                End If

            Else
                ' A non-letter key ends the current type-ahead sequence, so the next letter starts
                ' a new search.
                lLastLetterInput = 0
                If _DisableLocalCmdKeyProc Then Return MyBase.ProcessCmdKey(msg, keyData)
                Select Case keyData
                    Case Keys.Down : ProcessKey(eControlKeys.KeyArrowDown) : Return True
                    Case Keys.Up : ProcessKey(eControlKeys.KeyArrowUp) : Return True
                    ' Left and Right are listed so they take no local action and pass to the base
                    ' handler.
                    Case Keys.Right, Keys.Left
                    Case Keys.Home : ProcessKey(eControlKeys.KeyHome) : Return True
                    Case Keys.End : ProcessKey(eControlKeys.KeyEnd) : Return True
                    Case Keys.PageUp : ProcessKey(eControlKeys.KeyPageUp) : Return True
                    Case Keys.PageDown : ProcessKey(eControlKeys.KeyPageDown) : Return True
                    Case Keys.Space : ProcessKey(eControlKeys.KeySpace) : Return True
                End Select
            End If
        Else
            lLastLetterInput = 0
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Computes the target index from the current selection and keeps the result within 0 to
    ''' Count-1 for arrow and page keys. Space moves the selection to the active row. From no
    ''' selection (-1), ArrowDown gives 0. The selection changes only when the target differs, and
    ''' the control takes focus in every case.
    ''' </summary>
    Public Sub ProcessKey(key As eControlKeys)

        Dim iSelIdx As Integer = selectedIdx

        Select Case key
            Case eControlKeys.KeyArrowDown
                iSelIdx += 1
                If iSelIdx > MyBase.Items.Count - 1 Then iSelIdx = MyBase.Items.Count - 1
            Case eControlKeys.KeyEnd
                iSelIdx = MyBase.Items.Count - 1
            Case eControlKeys.KeyHome
                iSelIdx = 0
            Case eControlKeys.KeyPageUp
                ' A page is PageSize rows. Example: with PageSize 6, PageUp from index 4 gives -2,
                ' which is clamped to 0.
                iSelIdx -= PageSize
                If iSelIdx < 0 Then iSelIdx = 0
            Case eControlKeys.KeyPageDown
                iSelIdx += PageSize
                If iSelIdx > MyBase.Items.Count - 1 Then iSelIdx = MyBase.Items.Count - 1
            Case eControlKeys.KeyArrowUp
                iSelIdx -= 1
                If iSelIdx < 0 Then iSelIdx = 0
            Case eControlKeys.KeySpace
                iSelIdx = activeIdx
        End Select

        If Not iSelIdx = selectedIdx Then
            CtrlType = eControlType.Keys
            SelectIndex(iSelIdx)
        End If
        If Not Me.Focused Then Me.Focus()

    End Sub
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        ' Mouse input switches back to mouse mode, so the next buffer invalidation stops treating
        ' the active row as selected.
        CtrlType = eControlType.Mouse
    End Sub
    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        CtrlType = eControlType.Mouse
    End Sub
    ''' <summary>
    ''' Builds a copy of the mini-font strip image that marks which characters appear in chars. The
    ''' loop maps palette index n to character code n+33, so indexes 0..93 cover codes 33..126. Used
    ''' characters become opaque white and all others transparent. Returns Nothing if any step
    ''' throws.
    ''' </summary>
    Private Function UsedCharactersImagesSelected(chars As String) As System.Drawing.Bitmap
        Dim img As Bitmap = Nothing

        Try
            Dim buffer() As Byte
            Dim dataSize As Integer
            Dim bmpReadData As BitmapData
            Dim palette As ColorPalette
            Dim f As PixelFormat
            ' The strip source is minifont3 in preview mode and minifont otherwise, but the
            ' palette always comes from minifont.
            Dim fontimg As System.Drawing.Bitmap = CType(If(_PreviewMode, My.Resources.minifont3.Clone, My.Resources.minifont.Clone), Bitmap)
            palette = My.Resources.minifont.Palette
            Dim bmpTemp As Bitmap = CType(fontimg.Clone(), Bitmap)
            f = bmpTemp.PixelFormat
            img = New Bitmap(bmpTemp.Width, bmpTemp.Height, f)
            For index As Integer = 0 To 93
                palette.Entries(index) = Color.FromArgb(0, 192, 192, 192)
            Next
            ' Palette entries 254 and 255 are made fully transparent.
            palette.Entries(254) = Color.FromArgb(0, 255, 255, 255)
            palette.Entries(255) = Color.FromArgb(0, 255, 255, 255)
            If Not chars = "" Then
                For i As Integer = 1 To chars.Length
                    ' Example: chars "AB" gives codes 65 and 66, so entries 32 and 33 become
                    ' opaque. Characters outside 33..126 are ignored.
                    Dim idx As Integer = Asc(Mid(chars, i, 1)) - 33
                    If idx >= 0 And idx <= 93 Then
                        palette.Entries(idx) = Color.FromArgb(255, 255, 255, 255)
                    End If
                Next
            End If
            img.Palette = palette
            ' The new bitmap gets the edited palette but has no pixels yet, so the pixel bytes are
            ' copied one by one from the clone in the same format. The pixels keep their indexes
            ' while the colors now come from the new palette.
            bmpReadData = bmpTemp.LockBits(New Rectangle(0, 0, bmpTemp.Width, bmpTemp.Height), ImageLockMode.ReadWrite, f)
            Dim bmpWriteData As BitmapData = img.LockBits(New Rectangle(0, 0, img.Width, img.Height), ImageLockMode.WriteOnly, f)

            dataSize = bmpReadData.Stride * bmpTemp.Height
            ReDim buffer(dataSize - 1)
            System.Runtime.InteropServices.Marshal.Copy(bmpReadData.Scan0, buffer, 0, dataSize - 1)

            For i As Integer = 0 To buffer.Length - 1
                System.Runtime.InteropServices.Marshal.WriteByte(bmpWriteData.Scan0, i, System.Runtime.InteropServices.Marshal.ReadByte(bmpReadData.Scan0, i))
            Next
            bmpTemp.UnlockBits(bmpReadData)
            img.UnlockBits(bmpWriteData)
            bmpTemp.Dispose()
            fontimg.Dispose()
        Catch ex As Exception

        End Try
        Return img
    End Function
    ''' <summary>
    ''' Same strip as the selected variant, except that unused characters are opaque gray and used
    ''' characters are opaque black, so it reads on a light row background.
    ''' </summary>
    Private Function UsedCharactersImagesNormal(chars As String) As System.Drawing.Bitmap
        Dim img As Bitmap = Nothing

        Try
            Dim buffer() As Byte
            Dim dataSize As Integer
            Dim bmpReadData As BitmapData
            Dim palette As ColorPalette
            Dim f As PixelFormat
            Dim fontimg As System.Drawing.Bitmap = Nothing
            ' The resource bitmap is cloned and then disposed by the Using block; only the clone
            ' is kept for copying.
            Using resimg As Bitmap = If(_PreviewMode, My.Resources.minifont3, My.Resources.minifont)
                fontimg = CType(resimg.Clone, Bitmap)
            End Using
            Using palimg As Bitmap = My.Resources.minifont
                palette = palimg.Palette
            End Using
            Dim bmpTemp As Bitmap = CType(fontimg.Clone(), Bitmap)
            f = bmpTemp.PixelFormat
            img = New Bitmap(bmpTemp.Width, bmpTemp.Height, f)
            For index As Integer = 0 To 93
                palette.Entries(index) = Color.FromArgb(255, 192, 192, 192)
            Next
            palette.Entries(254) = Color.FromArgb(0, 255, 255, 255)
            palette.Entries(255) = Color.FromArgb(0, 255, 255, 255)
            If Not chars = "" Then
                For i As Integer = 1 To chars.Length
                    Dim idx As Integer = Asc(Mid(chars, i, 1)) - 33
                    If idx >= 0 And idx <= 93 Then
                        palette.Entries(idx) = Color.FromArgb(255, 0, 0, 0)
                    End If
                Next
            End If
            img.Palette = palette
            bmpReadData = bmpTemp.LockBits(New Rectangle(0, 0, bmpTemp.Width, bmpTemp.Height), ImageLockMode.ReadWrite, f)
            Dim bmpWriteData As BitmapData = img.LockBits(New Rectangle(0, 0, img.Width, img.Height), ImageLockMode.WriteOnly, f)

            dataSize = bmpReadData.Stride * bmpTemp.Height
            ReDim buffer(dataSize - 1)
            System.Runtime.InteropServices.Marshal.Copy(bmpReadData.Scan0, buffer, 0, dataSize - 1)

            For i As Integer = 0 To buffer.Length - 1
                System.Runtime.InteropServices.Marshal.WriteByte(bmpWriteData.Scan0, i, System.Runtime.InteropServices.Marshal.ReadByte(bmpReadData.Scan0, i))
            Next
            bmpTemp.UnlockBits(bmpReadData)
            img.UnlockBits(bmpWriteData)
            bmpTemp.Dispose()
            fontimg.Dispose()
        Catch ex As Exception

        End Try
        Return img
    End Function

    ''' <summary>
    ''' Maps row index to its rendered preview. The worker in BeforeItemsPaint fills it,
    ''' PaintItemInitialize reads it, and ClearPreviews empties it.
    ''' </summary>
    Dim oPreviews As New Dictionary(Of Integer, Bitmap)

    ''' <summary>
    ''' Disposes every cached bitmap before clearing the dictionary, then resets lastpos so the next
    ''' preview-mode paint rebuilds the visible rows even if the window has not changed.
    ''' </summary>
    Private Sub ClearPreviews()
        For Each bmp As Bitmap In oPreviews.Values
            If bmp IsNot Nothing Then bmp.Dispose()
        Next
        oPreviews.Clear()
        lastpos = New Point(-1, -1)
    End Sub
End Class
