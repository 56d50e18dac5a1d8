' Lists the fonts of a TheDraw font file as clickable rows in the upper panel of a split
' container, and shows a rendered preview of the selected font in the lower panel under a label
' naming its characters. Previews are built two ways, and both store the finished bitmap on the
' shared AnsiFont. A worker thread, started by the file constructor, walks every font in order. A
' click builds its font's preview on demand. The PreviewUpdating flag, tested and set under a lock
' on the font list, lets one thread build a given preview while the other waits or skips it.
' Finished previews add a Preview Ready tag to their row, drawn on the UI thread.
Imports System.Drawing.Text
Imports System.IO
Imports System.Threading
Imports ANSI_Viewer.Fonts

Public Class TDFList
Inherits SplitContainer

    ''' <summary>
    ''' Running vertical position for the next row in Panel1, starting below the title label.
    ''' </summary>
    Private yOff As Integer = 0
    Private oTDFF As TDFFontFile = Nothing
    Private oWorkerThread As Thread = Nothing
    ''' <summary>
    ''' Read by the worker between steps and by GetPreviewImage; setting it to True stops preview
    ''' building at the next check and leaves unfinished fonts with PreviewInvalid set.
    ''' </summary>
    Public bCancelPreviews As Boolean = False
    ''' <summary>
    ''' Font list shared with the worker; it is also the object both threads lock while they claim a
    ''' font or store its preview.
    ''' </summary>
    Private oAFnts As AnsiFonts = Nothing
    ''' <summary>
    ''' Captured on the thread that builds the control; the worker posts row tags through it so they
    ''' run there.
    ''' </summary>
    Private oUiContext As SynchronizationContext = SynchronizationContext.Current

    Private WithEvents Preview As New PictureBox
    Private WithEvents CharsLabel As New Label
    Private WithEvents TitleLabel As New Label

    ''' <summary>
    ''' Rows in the same order as the font lists, so a row's position, its Index and the font index
    ''' all agree.
    ''' </summary>
    Private WithEvents Panels As New List(Of TDFPanel)
    Public Property Count As Integer = 0
    ''' <summary>
    ''' Set by the file constructor to the pixel height of the title plus all rows plus a 10-pixel
    ''' margin.
    ''' </summary>
    Public Property SpliterLocation As Integer = 50

    ''' <summary>
    ''' Builds the empty layout, with the title in Panel1 and the label and preview picture in
    ''' Panel2; the file constructor adds the rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.Orientation = Orientation.Horizontal
        Me.Panel1Collapsed = False
        Me.Panel2Collapsed = False

        Me.Panel1.AutoScroll = False
        Me.BackColor = Color.Silver
        Me.Panel1.BackColor = Color.Silver

        With CharsLabel
            .Name = "CharsLabel"
            .AutoSize = False
            Me.Panel2.Controls.Add(CharsLabel)
            .Font = New Font("Courier New", 11, FontStyle.Regular, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BackColor = Color.LightBlue
            .TextAlign = ContentAlignment.MiddleLeft
            .Padding = New Padding(3, 2, 0, 2)
            .Height = 20
            .BorderStyle = BorderStyle.Fixed3D
            .Dock = DockStyle.Top
            .Text = ""
            .UseCompatibleTextRendering = True
            ' Keeps an ampersand in a font's character list visible instead of treating it as an
            ' access key.
            .UseMnemonic = False
        End With

        With Preview
            .Name = "Preview"
            Me.Panel2.Controls.Add(Preview)
            ' Placed at y 22, just under the 20-pixel label docked at the top of Panel2; AutoSize
            ' makes the picture as large as the bitmap, so Panel2's scroll bars can reach all of
            ' it.
            .Location = New Point(0, 22)
            .SizeMode = PictureBoxSizeMode.AutoSize
        End With

        With TitleLabel
            .Name = "TitleLabel1"
            .AutoSize = False
            Me.Panel1.Controls.Add(TitleLabel)
            .Height = 20
            .ForeColor = Color.Yellow
            .BackColor = Color.Black
            .Font = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
            .TextAlign = ContentAlignment.MiddleLeft
            .Text = "TheDraw Fonts File Content"
            .Dock = DockStyle.Top
        End With

        Me.SplitterWidth = 5
        Me.SplitterIncrement = 10
        Me.Panel2.AutoScroll = True
        Me.Panel1.AutoScroll = True
        Me.Panel1.Margin = New Padding(0)
        Me.Panel1.Padding = Me.Panel1.Margin

    End Sub

    ''' <summary>
    ''' Handles a row's Selected event on the UI thread. It highlights that row alone, then shows
    ''' the cached preview, waits for a worker build, or builds the preview itself, and finally
    ''' updates the label. Because DoEvents runs inside, another click can re-enter this method
    ''' before it returns.
    ''' </summary>
    Private Sub SelectFont(ByVal idx As Integer)

        For i As Integer = 0 To Panels.Count - 1
            If idx = i Then
                Panels.Item(i).isSelected = True
            Else
                Panels.Item(i).isSelected = False
            End If
        Next

        ' PreviewInvalid means no usable preview is stored yet.
        If oAFnts.Item(idx).PreviewInvalid Then
            Dim bBusy As Boolean
            ' Test-and-set under the lock the worker uses, so the worker and this method never
            ' build the same font at once.
            SyncLock oAFnts
                bBusy = oAFnts.Item(idx).PreviewUpdating
                If Not bBusy Then oAFnts.Item(idx).PreviewUpdating = True
            End SyncLock
            If bBusy Then
                ' Polls every 150 ms while pumping messages, so the window keeps painting and
                ' accepting clicks while the worker finishes.
                Do While oAFnts.Item(idx).PreviewUpdating
                    Thread.Sleep(150)
                    Application.DoEvents()
                Loop
                ' A row clicked while waiting has taken over the preview and the label.
                If Not Panels.Item(idx).isSelected Then Exit Sub
                If oAFnts.Item(idx).PreviewInvalid Then
                    ' Reached when the other build failed and left the preview invalid; the
                    ' recursive call finds the flag clear and builds it here.
                    SelectFont(idx)
                Else
                    Me.Preview.Image = oAFnts.Item(idx).PreviewImage
                    Me.Preview.Invalidate()
                    Application.DoEvents()
                End If

            Else
                ' The placeholder is painted first because the build blocks this thread until the
                ' bitmap is ready.
                Me.Preview.Image = My.Resources.Loading
                Me.Preview.Invalidate()
                Application.DoEvents()

                Try
                    Using bmp As Bitmap = GetPreviewImage(oAFnts.Item(idx))
                        If bmp IsNot Nothing Then
                            ' Same lock the worker takes when it stores a preview. DoEvents stays
                            ' outside it: a click it runs may wait for the worker, which needs the
                            ' lock to finish.
                            SyncLock oAFnts
                                ' The cache and the picture box each get their own clone, because
                                ' bmp is disposed when the Using block ends.
                                oAFnts.Item(idx).PreviewImage = bmp.Clone()
                                oAFnts.Item(idx).PreviewInvalid = False
                            End SyncLock
                            ' A row clicked during the placeholder's DoEvents keeps its preview.
                            If Panels.Item(idx).isSelected Then Me.Preview.Image = bmp.Clone()
                            If Panels.Count > idx Then
                                Panels.Item(idx).SetPreviewReady()
                            End If

                            Me.Preview.Invalidate()
                            Application.DoEvents()
                        End If
                    End Using
                Catch ex As Exception
                Finally
                    ' Cleared even when the build throws, so waiting loops end. A failed build
                    ' leaves PreviewInvalid set, and the error is swallowed; the placeholder goes
                    ' unless another row was selected meanwhile.
                    oAFnts.Item(idx).PreviewUpdating = False
                    If oAFnts.Item(idx).PreviewInvalid AndAlso Panels.Item(idx).isSelected Then Me.Preview.Image = Nothing
                End Try
            End If

        Else
            ' Already built, so it is shown straight from the cache without taking the lock.
            Me.Preview.Image = oAFnts.Item(idx).PreviewImage
            Me.Preview.Invalidate()
            Application.DoEvents()
        End If

        ' A click run by DoEvents above has shown its own font, which keeps the label.
        If Not Panels.Item(idx).isSelected Then Exit Sub
        ' Spaces in the available-character list are shown as bullets so they stay visible; for
        ' example A B reads A•B.
        Me.CharsLabel.Text = "Font: " & oAFnts.Item(idx).Name.Trim() & ", Chars: " & oAFnts.Item(idx).AvailableCharList.Replace(" ", "•")

        ' Scrolls the preview back to its top-left corner and moves keyboard focus to the row
        ' list.
        Me.Panel2.AutoScrollPosition = New Point(0, 0)
        Me.Panel1.Focus()

    End Sub

    ''' <summary>
    ''' Adds a row for every font in the file and starts background preview building. Font index i
    ''' is used in both TDFList and AFNTList, so the two lists are expected to line up.
    ''' </summary>
    Public Sub New(ByVal oTDFfile As TDFFontFile)
        Me.New
        oTDFF = oTDFfile
        oAFnts = oTDFF.AFNTList

        ' The worker starts before any row exists, which is why MarkPreviewReady checks
        ' Panels.Count. It is not a background thread, so it keeps the process alive until the
        ' loop ends or bCancelPreviews is set.
        oWorkerThread = New Thread(AddressOf UpdatePreviewImages)
        oWorkerThread.Priority = ThreadPriority.Highest
        oWorkerThread.Start()

        ' Leaves 22 pixels for the 20-pixel title label docked at the top of Panel1.
        yOff += 22

        Dim olList As List(Of TDFFont) = oTDFF.TDFList
        If olList.Count > 0 Then
            For i As Integer = 0 To olList.Count - 1
                Dim oPnl As New TDFPanel(i, olList.Item(i))
                ' Each row reports its own index through Selected, which SelectFont uses to pick
                ' the font.
                AddHandler oPnl.Selected, AddressOf SelectFont
                With oPnl
                    .Name = "TDFPanel_" & i.ToString
                    .AutoSize = False
                    .Dock = DockStyle.None
                End With
                Me.Panel1.Controls.Add(oPnl)
                Me.Panels.Add(oPnl)
                ' A font whose preview is already valid at this point is tagged now;
                ' SetPreviewReady ignores a second call if a posted tag arrives later.
                If Not oAFnts.Item(i).PreviewInvalid Then
                    oPnl.SetPreviewReady()
                End If
                oPnl.Left = 0
                oPnl.Top = yOff
                ' Rows are 18 pixels tall and stacked with no gap.
                yOff += 18
            Next
        End If
        yOff += 10

        Me.Dock = DockStyle.None
        Me._Count = olList.Count
        ' With three fonts this gives 22 + 3 × 18 + 10 = 86 pixels.
        _SpliterLocation = yOff
        With Me.TitleLabel
            ' Appends the font count and the file name without its folder.
            .Text &= " (" & Count.ToString & " Fonts) : " & Path.GetFileName(oTDFF.FontFileName)
        End With
        Me.IsSplitterFixed = False
        Me.Panel1.Update()

    End Sub


    ''' <summary>
    ''' Worker loop that visits each font once in index order. It builds the previews that are still
    ''' invalid and not claimed by a click, and stores them under the lock. An error on one font is
    ''' swallowed and the loop moves on.
    ''' </summary>
    Private Sub UpdatePreviewImages()
        Dim af As AnsiFont = Nothing
        If oAFnts IsNot Nothing Then
            For idx As Integer = 0 To oAFnts.Count - 1
                Try
                    SyncLock oAFnts
                        af = oAFnts.Item(idx)
                    End SyncLock
                    If bCancelPreviews Then Exit For
                    Dim bClaimed As Boolean = False
                    ' Claims the font with the same test-and-set as SelectFont; a font already
                    ' valid or being built by a click is skipped, not waited for.
                    SyncLock oAFnts
                        If af.PreviewInvalid And Not af.PreviewUpdating Then
                            af.PreviewUpdating = True
                            bClaimed = True
                        End If
                    End SyncLock
                    If bClaimed Then
                        Try
                            Using bmp As Bitmap = GetPreviewImage(af)
                                ' Leaving here still runs the Finally below, clearing the claim,
                                ' and disposes bmp.
                                If bCancelPreviews Then Exit For
                                If bmp IsNot Nothing Then
                                    SyncLock oAFnts
                                        oAFnts.Item(idx).PreviewImage = bmp.Clone()
                                        oAFnts.Item(idx).PreviewInvalid = False
                                        ' Row tags are drawn on the UI thread.
                                        oUiContext.Post(AddressOf MarkPreviewReady, idx)
                                    End SyncLock
                                End If
                            End Using
                        Catch ex As Exception
                        Finally
                            ' Clears the claim even when the build threw, so a click waiting in
                            ' SelectFont stops looping.
                            oAFnts.Item(idx).PreviewUpdating = False
                        End Try
                    End If
                Catch ex As Exception
                    ' Catches failures outside the claimed build, such as reading the font from
                    ' the list, and clears the flag the same way.
                    oAFnts.Item(idx).PreviewUpdating = False
                End Try
                If bCancelPreviews Then Exit For
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through the posted callback, with state being the font index boxed by
    ''' Post. Repeats are harmless because SetPreviewReady returns early once the row is tagged.
    ''' </summary>
    Private Sub MarkPreviewReady(ByVal state As Object)
        Dim i As Integer = CInt(state)
        If Panels.Count > i Then
            Panels.Item(i).SetPreviewReady()
        End If
    End Sub

    ''' <summary>
    ''' Renders a font to a bitmap: MediaFiles.ScreenFromFont turns it into a screen, which the
    ''' shared font manager then draws. Cancellation is checked between the steps, and any exception
    ''' yields Nothing. The caller owns the returned clone.
    ''' </summary>
    Private Function GetPreviewImage(ByVal f As AnsiFont) As Bitmap
        Dim bmp As Bitmap = Nothing
        Try
            If bCancelPreviews Then Return Nothing
            Dim scrn As ArrayList = MediaFiles.ScreenFromFont(f, False)
            With scrn
                If bCancelPreviews Then Return Nothing
                If scrn IsNot Nothing Then
                    bmp = MainModule.oFntMgr.ScreenToImage(scrn, 0, -1L, False, Nothing, Nothing)
                    If bCancelPreviews Then
                        If bmp IsNot Nothing Then bmp.Dispose()
                        Return Nothing
                    End If
                    ' Frees the screen's contents once the bitmap has been drawn.
                    scrn.Clear()
                End If
            End With
        Catch ex As Exception
        End Try
        If bmp IsNot Nothing Then
            ' Returns a copy and disposes the rendered bitmap on leaving the Using block.
            Using bmp
                Return bmp.Clone()
            End Using
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' One 640 × 18 row of the list; its text is drawn once into a background bitmap, and clicking
    ''' raises Selected with the row's index.
    ''' </summary>
    Public Class TDFPanel
    Inherits Panel

        Public Event Selected(ByVal Idx As Integer)

        ''' <summary>
        ''' Set by the first SetPreviewReady call so the tag is drawn only once.
        ''' </summary>
        Private PreviewReady As Boolean = False

        Public Sub New(ByVal idx As Integer, ByVal oTDF As TDFFont)
            MyBase.New()
            Me.BorderStyle = BorderStyle.FixedSingle
            Me.BackColor = Color.DarkGray
            Me.Height = 18
            Me.Width = 640
            Me.BackgroundImageLayout = ImageLayout.None
            Me.Cursor = Cursors.Hand

            _Index = idx

            Const W As Integer = 640
            Const H As Integer = 18

            Using pnl As New Bitmap(W, H)
                Using grd As Graphics = Graphics.FromImage(pnl)
                    Using fnt1 As New Font("Courier New", 11, FontStyle.Bold, GraphicsUnit.Pixel)
                        Using fnt2 As New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                            Using fntc As New Font("Courier New", 8, FontStyle.Regular, GraphicsUnit.Pixel)
                                Dim sPush As String = ""
                                Dim xOri As Integer = 3
                                Dim yOri As Integer = 1
                                Dim sAlign As StringAlignment = Nothing
                                sAlign = StringAlignment.Near

                                Using fmt As New StringFormat(StringFormatFlags.FitBlackBox)
                                fmt.Alignment = sAlign
                                fmt.LineAlignment = StringAlignment.Near

                                Using sb As New SolidBrush(Color.Yellow)
                                    ' Two-digit number, then the title padded to 18 characters;
                                    ' index 0 with title Foo gives 01. Foo followed by spaces.
                                    sPush = (idx + 1).ToString.PadLeft(2, "0"c) & ". " & oTDF.Title.Trim().PadRight(18, " "c) & " "
                                    Dim sz1 As SizeF = grd.MeasureString(sPush, fnt1, -1, fmt)
                                    grd.DrawString(sPush, fnt1, sb, New Point(xOri, yOri), fmt)
                                    ' The type column starts a fixed 180 pixels further in,
                                    ' whatever the title's measured width.
                                    xOri += 180
                                End Using

                                Using sbw As New SolidBrush(Color.White)
                                    Select Case oTDF.Type
                                        Case TDFFont.eFontType.Block
                                            ' Right-aligned in 10 characters, so Block becomes
                                            ' five spaces then Block.
                                            sPush = "Block".PadLeft(10, " "c)
                                        Case TDFFont.eFontType.Color
                                            sPush = "Color".PadLeft(10, " "c)
                                        Case TDFFont.eFontType.Outline
                                            sPush = "Outline".PadLeft(10, " "c)
                                    End Select
                                    Dim sz2 As SizeF = grd.MeasureString(sPush, fnt2, -1, fmt)
                                    grd.DrawString(sPush, fnt2, sbw, New Point(xOri, yOri), fmt)
                                    ' The spacing text starts 10 pixels after the measured width
                                    ' of the type word.
                                    xOri += (sz2.Width + 10)
                                    sPush = ", Spacing: " & oTDF.Tabs.ToString.PadLeft(2, " "c)
                                    sz2 = grd.MeasureString(sPush, fnt2, -1, fmt)
                                    grd.DrawString(sPush, fnt2, sbw, New Point(xOri, yOri), fmt)
                                    xOri += (sz2.Width + 2)
                                End Using
                                End Using
                            End Using
                        End Using
                    End Using
                End Using

                ' A clone becomes the background because pnl is disposed when its Using block
                ' ends.
                Me.BackgroundImage = pnl.Clone()
            End Using

        End Sub

        ''' <summary>
        ''' Draws the green tag straight into the row's background bitmap at x 500, right of the
        ''' spacing text, then invalidates the row so it repaints.
        ''' </summary>
        Public Sub SetPreviewReady()
            If PreviewReady Then Return
            Me.PreviewReady = True

            Using grd As Graphics = Graphics.FromImage(Me.BackgroundImage)
                Using fnt1 As New Font("Courier New", 11, FontStyle.Bold, GraphicsUnit.Pixel)

                    Dim sAlign As StringAlignment = Nothing
                    sAlign = StringAlignment.Near

                    Using fmt As New StringFormat(StringFormatFlags.FitBlackBox)
                    fmt.Alignment = sAlign
                    fmt.LineAlignment = StringAlignment.Near

                    Using sb As New SolidBrush(Color.Green)
                        grd.DrawString("Preview Ready", fnt1, sb, New Point(500, 1), fmt)
                    End Using
                    End Using

                End Using
            End Using
            Me.Invalidate()


        End Sub

        Private _isSelected As Boolean = False
        Public Property isSelected As Boolean
            Get
                Return _isSelected
            End Get
            Set(value As Boolean)
                ' The color changes only when the value actually changes.
                If Not value.Equals(Me._isSelected) Then
                    Me._isSelected = value
                    If Me._isSelected Then
                        Me.BackColor = Color.Blue
                    Else
                        Me.BackColor = Color.DarkGray
                    End If
                End If
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            ' The hover color replaces the selection color until the mouse leaves.
            Me.BackColor = Color.DarkBlue
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            ' Restores the color that matches the selection state.
            If Me._isSelected Then
                Me.BackColor = Color.Blue
            Else
                Me.BackColor = Color.DarkGray
            End If
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            ' Handled by SelectFont in the owning list.
            RaiseEvent Selected(Me._Index)
        End Sub

        ''' <summary>
        ''' Its backing field _Index is set in the constructor to the row's position in the font
        ''' list.
        ''' </summary>
        Public Property Index As Integer
    End Class

End Class
