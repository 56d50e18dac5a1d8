' A text-mode cursor drawn as a transparent Label showing an underscore and placed on a character
' grid. Column and row (X, Y, Coords) become a pixel Location by multiplying by the control's own
' width and height, so the cell size set by SetFont decides where a given column and row lands. A
' worker thread started in the constructor makes the underscore blink by swapping ForeColor on the
' UI thread until Dispose clears the shared _flash flag.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Public Class MyCursor
    Inherits Label

    ''' <summary>
    ''' Visibility phase flipped by CursorTimer_Tick; starts visible.
    ''' </summary>
    Private isOn As Boolean = True
    Private _X As Long = 0
    Private _Y As Long = 0
    Private con As Image
    Private coff As Image
    ''' <summary>
    ''' Loop flag read by the flash thread and cleared by Dispose; clearing it is the only way that
    ''' thread's loop ends.
    ''' </summary>
    Private _flash As Boolean = True
    Private aTimer As System.Timers.Timer

    'public properties x and y are columns and row.
    'the point representation in pixels is handled when they are set and returned
    Private _CursorPosition As Point

    Public Sub New()
        MyBase.New()
        ' SupportsTransparentBackColor must be set before BackColor is made Transparent, otherwise
        ' the control rejects the transparent colour with an ArgumentException.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.UpdateStyles()
        Me.isOn = True
        Me.BackColor = System.Drawing.Color.Transparent


        Me._flash = True

        ' The thread starts before the control has a window handle, so FlashLabel only marshals
        ' work once IsHandleCreated is true. It is not marked as a background thread, so it keeps
        ' running until Dispose ends its loop.
        Dim flashThread As New System.Threading.Thread(AddressOf FlashLabel)
        flashThread.Start()

        Me.Text = "_"
        Me.UseCompatibleTextRendering = True

        Me.TextAlign = ContentAlignment.BottomCenter

        Me.Font = New Font("Courier New", 10, FontStyle.Bold, GraphicsUnit.Pixel)

    End Sub


    ''' <summary>
    ''' Builds two images the size of the control: coff, filled with an almost fully transparent
    ''' black, and con, which adds a white line at y = Height and becomes the background. Both are
    ''' clones, so they stay usable after the working bitmap is disposed. The Bitmap constructor
    ''' throws if Width or Height is zero.
    ''' </summary>
    Private Sub CreateCursorImages()
        'this name is from back in the day when there was no transparency, 
        'the v scan line. I'll make 2 images one transparent, one with a v

        Dim b As Bitmap = New Bitmap(Me.Width, Me.Height)
        Dim G As Graphics = Graphics.FromImage(b)
        G.FillRectangle(New SolidBrush(System.Drawing.Color.FromArgb(1, 0, 0, 0)), New Rectangle(0, 0, Me.Width, Me.Height))
        Me.coff = CType(b.Clone, Image)
        G.DrawLine(New Pen(New SolidBrush(Drawing.Color.FromArgb(255, 255, 255, 255)), 1), New Point(0, Me.Height), New Point(Me.Width, Me.Height))
        Me.con = CType(b.Clone, Image)
        Me.BackgroundImage = Me.con
        Me.BackgroundImageLayout = ImageLayout.Center
        G.Dispose()
        b.Dispose()
    End Sub

    Property X() As Long
        Get
            Return (Me._X)
        End Get
        Set(ByVal value As Long)
            If value <> Me._X Then
                Me._X = value
                ' Column to pixels: with an 8-pixel-wide cell, X = 10 gives Left = 80, and Top is
                ' kept.
                Me.Location = New Point(CInt(Me._X * Me.Width), Me.Top)
                DoInvalidate()
            End If
        End Set
    End Property

    Property Y() As Long
        Get
            Return (Me._Y)
        End Get
        Set(ByVal value As Long)
            If value <> Me._Y Then
                Me._Y = value
                ' Row to pixels: with a 16-pixel-high cell, Y = 3 gives Top = 48.
                Me.Location = New Point(Me.Left, CInt(Me._Y * Me.Height))
                DoInvalidate()
            End If
        End Set
    End Property

    Property Coords() As Point

        'gets or sets in this file cursor position as XY column page, not pixel location
        Get
            Return New Point(CInt(Me._X), CInt(Me._Y))
        End Get

        Set(ByVal value As Point)
            'only if there is a change in value or the coordinates change do we do anything
            If value.X = Me._X And value.Y = Me._Y Then Exit Property
            Me._X = value.X
            Me._Y = value.Y
            ' Both axes come from the current cell size, e.g. (10, 3) at 8 by 16 gives Location
            ' (80, 48).
            Me.Location = New Point(CInt(Me._X * Me.Width), CInt(Me._Y * Me.Height))
            DoInvalidate()
        End Set
    End Property

    ''' <summary>
    ''' Holds whatever pixel point the caller assigns; nothing here keeps it in step with X and Y.
    ''' </summary>
    Property CursorPosition() As Point
        Get
            Return Me._CursorPosition
        End Get
        Set(ByVal value As Point)

            'point representation in pixels.
            Me._CursorPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Sizes the control to one cell of the chosen text mode, 8 by 16 for 80x25 and 8 by 8 for
    ''' 80x50, and leaves the size as it is for other values. Location is not recomputed here, only
    ''' when X, Y or Coords next receive a different value.
    ''' </summary>
    Public Sub SetFont(fnt As eDosFont)

        Select Case fnt
            Case eDosFont.DOS80x25
                Me.Size = New Point(8, 16)
            Case eDosFont.DOS80x50
                Me.Size = New Point(8, 8)
        End Select
        DoInvalidate()
    End Sub

    Private Sub Panel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles Me.SizeChanged

        Me.Width = Me.Width
        Me.Height = Me.Height
        Me.Invalidate()
    End Sub

    Private Sub Panel_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.ClientSizeChanged

        Me.Width = Me.Width
        Me.Height = Me.Height
        Me.Invalidate()
    End Sub

    Private Sub Panel_ReSizeFinished(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Resize

        Me.Width = Me.Width
        Me.Height = Me.Height
        Me.Invalidate()
    End Sub

    Private Sub OnPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        e.Graphics.CompositingMode = CompositingMode.SourceOver
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Dispose()
    End Sub

    Private Sub CursorTimer_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Each call flips between shown and hidden, so two calls make one blink.
        Me.isOn = Not Me.isOn

        If Me.isOn Then
            Me.Visible = True
        Else
            Me.Visible = False
        End If
        DoInvalidate()
    End Sub

    Public Sub DoInvalidate()
        Me.Invalidate()

        Dim p As Control = Me.Parent
    End Sub


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Cleared before the base disposal so the flash loop stops at its next check, at most 250
        ' ms later.
        Me._flash = False
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Each colour change goes through BeginInvoke, because the control may only be changed from
    ''' the thread that owns its handle.
    ''' </summary>
    Private Sub FlashLabel()
        Dim OldColor As Color = Color.Black

        Do While Me._flash
            If Me.IsHandleCreated Then
                ' BeginInvoke throws InvalidOperationException if the handle goes away between the
                ' IsHandleCreated check and the call; the loop then carries on to its next check.
                Try
                    Me.BeginInvoke(New Action(Sub()
                                                  ' If the current colour is not black, the first pass
                                                  ' sets black; after that each pass flips it, giving
                                                  ' one white and one black phase every 500 ms.
                                                  If Me.ForeColor.Equals(OldColor) = True Then
                                                      Me.ForeColor = Color.White
                                                  Else
                                                      Me.ForeColor = OldColor
                                                  End If
                                              End Sub))
                Catch ex As InvalidOperationException
                End Try
            End If

            System.Threading.Thread.Sleep(250)
        Loop
    End Sub
End Class
