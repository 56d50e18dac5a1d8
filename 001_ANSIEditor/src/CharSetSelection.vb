' A WinForms control that lets the user pick a character set and previews, in twelve picture boxes
' labelled F1 to F12, the characters that set holds. ChrSetSelected turns a radio button's Tag
' into a set number and passes it to the SelectedCharSet setter. That setter syncs the radio
' buttons, redraws the previews through DrawFChars, invalidates and raises SelectedCharSetChanged.
' OnPaint draws a title strip and icon images along the top, and OnMouseMove uses rectangles kept
' from painting to show a hand cursor. OnInvalidated keeps calling DrawFChars until one draw
' succeeds and marks the control initialized.
Imports ANSI_Editor.GlobalSupport
Imports System.Drawing.Drawing2D
Imports ANSI_Editor.Fonts
Imports System.ComponentModel


Public Class CharSetSelection

#Region "Properties"

    Private WithEvents oPSetts As IPaintSettings
    Private WithEvents oCanvas As ICanvas
    Private WithEvents oKeysSet As KeysSet
#End Region

#Region "Types"

    Private CSLst As List(Of RadioButton)
    Private FChars As List(Of PictureBox)

#End Region

#Region "Fields"

    Private _SelectedCharSet As Byte
    Private _isInitialized As Boolean
    Private _isLoading As Boolean
    Private _FontEmbeded As Boolean
    ''' <summary>
    ''' Hover area for the title strip; it is rebuilt on every paint and stays empty until the first
    ''' paint, so it matches nothing before then.
    ''' </summary>
    Private EmbedRec As Rectangle
    Private DitchRec As Rectangle
    Private SetRec As Rectangle
#End Region

#Region "Events"

    Public Event SelectedCharSetChanged As SelectedCharSetChangedEventHandler
    Public Delegate Sub SelectedCharSetChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "EventHandlers"
#End Region

#Region "Public Properties"

    <System.ComponentModel.NotifyParentProperty(True),
     System.ComponentModel.DefaultValue(5),
     System.ComponentModel.EditorBrowsable(EditorBrowsableState.Always),
    Browsable(True)>
    Public Property SelectedCharSet As Byte
        Get
            Return _SelectedCharSet
        End Get
        Set(value As Byte)
            ' Assigning the current value does nothing at all: there is no redraw and no event.
            If Not _SelectedCharSet.Equals(value) Then
                _SelectedCharSet = value
                For Each rc As RadioButton In pCharsets.Controls
                    ' Radio buttons are matched by the text of their Tag, so a button tagged "5"
                    ' is checked only when the set is 5, and every other button is cleared.
                    If rc.Tag.ToString = _SelectedCharSet.ToString Then
                        If rc.Checked = False Then rc.Checked = True
                    Else
                        If rc.Checked = True Then rc.Checked = False
                    End If
                Next
                DrawFChars(_SelectedCharSet)
                Invalidate()
                RaiseEvent SelectedCharSetChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    <Browsable(False),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
     EditorBrowsable(EditorBrowsableState.Never)>
     Public ReadOnly Property FontEmbeded As Boolean
        Get
            Return _FontEmbeded
        End Get
    End Property

#End Region

    Private Sub UpdateToolTips()

        ' The stored tooltip text holds a literal backslash-n, which is turned into a format slot
        ' and then filled with CR LF, so "A\nB" shows on two lines.
        ToolTip1.SetToolTip(rCS9, String.Format(oKeysSet.Tooltips(9).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS8, String.Format(oKeysSet.Tooltips(8).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS7, String.Format(oKeysSet.Tooltips(7).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS6, String.Format(oKeysSet.Tooltips(6).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS5, String.Format(oKeysSet.Tooltips(5).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS4, String.Format(oKeysSet.Tooltips(4).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS3, String.Format(oKeysSet.Tooltips(3).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS2, String.Format(oKeysSet.Tooltips(2).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS1, String.Format(oKeysSet.Tooltips(1).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))
        ToolTip1.SetToolTip(rCS0, String.Format(oKeysSet.Tooltips(0).Replace("\n", "{0}{1}"), Chr(13), Chr(10)))

    End Sub

#Region "Events"
    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' EmbedRec is tested first, and DitchRec counts only while a font is embedded, which is
        ' the only case in which OnPaint draws the ditch icon.
        If EmbedRec.Contains(e.Location) Then
            Cursor = Cursors.Hand
        ElseIf SetRec.Contains(e.Location) Then
            Cursor = Cursors.Hand
        ElseIf _FontEmbeded AndAlso DitchRec.Contains(e.Location) Then
            Cursor = Cursors.Hand
        Else
            Cursor = Cursors.Default
        End If

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        Using partbrush As New SolidBrush(Pens.Gray.Color),
                contrbrush As New SolidBrush(Pens.White.Color),
                titleFont As New System.Drawing.Font("Arial Narrow", 11, FontStyle.Regular, GraphicsUnit.Pixel)

            EmbedRec = New Rectangle(5, 0, 245, 15)
            e.Graphics.FillRectangle(partbrush, EmbedRec)
            e.Graphics.DrawString("Character Sets",
                                  titleFont,
                                  contrbrush, New Point(EmbedRec.Left + 2, EmbedRec.Top))

        End Using
        e.Graphics.CompositingMode = CompositingMode.SourceOver
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        ' Icons are placed from the right edge, so they follow resizing; at width 250 the sets
        ' icon lands at x=150 and the embed icon at x=210.
        If Not _FontEmbeded Then
            e.Graphics.DrawImage(My.Resources.embed, New Point(Me.Width - 40, 1))
        Else
            e.Graphics.DrawImage(My.Resources.edit, New Point(Me.Width - 70, 1))
            e.Graphics.DrawImage(My.Resources.ditch, New  _
                                   Point(Me.Width - 150, 1))
        End If
        e.Graphics.DrawImage(My.Resources.sets, New  _
                               Point(Me.Width - 100, 1))
    End Sub

    Private Sub ChrSetSelected(ByVal Sender As Object, ByVal e As EventArgs)
        ' The Tag must convert to a Byte (0 to 255), because it becomes an index into aCharSets.
        Dim csel As Byte = CByte(CType(Sender, RadioButton).Tag)
        SelectedCharSet = csel
    End Sub

    Protected Overrides Sub OnInvalidated(e As System.Windows.Forms.InvalidateEventArgs)
        ' Until a draw succeeds, every invalidation retries DrawFChars unless a load is in
        ' progress.
        If Not _isInitialized And Not _isLoading Then
            DrawFChars(_SelectedCharSet)
        End If
        MyBase.OnInvalidated(e)
    End Sub

    Private Sub DrawFChars(ByVal selSet As Byte)
        ' Becomes False only when both oCanvas and aCharSets are Nothing, which leaves the control
        ' uninitialized so that a later invalidation retries.
        Dim ok As Boolean = True
        For i As Integer = 0 To 11
            If oCanvas IsNot Nothing Then
                ' With a canvas present, previews are rendered with the canvas's custom font and
                ' palette; without one, the default rendering is used.
                FChars(i).Image = FntMgr.CharToImage(aCharSets(selSet)(i), , , , oCanvas.CustomFont, oCanvas.CustomPal)
            ElseIf aCharSets IsNot Nothing Then
                FChars(i).Image = FntMgr.CharToImage(aCharSets(selSet)(i))
            Else
                ok = False
            End If
            FChars(i).BorderStyle = BorderStyle.FixedSingle
            If aCharSets IsNot Nothing Then
                ' For i=0 this gives "F1, Char: " followed by the first entry of the selected set.
                ToolTip1.SetToolTip(FChars(i), "F" & (i + 1) & ", Char: " & aCharSets(selSet)(i))
            End If
        Next

        ' Setting the flag before calling Invalidate matters: the resulting OnInvalidated then
        ' skips DrawFChars instead of recursing.
        If ok And Not _isInitialized Then
            _isInitialized = True
            Invalidate()
        End If
    End Sub

#End Region


End Class
