' Draws a clickable volume meter of twenty stepped bars on a panel, with an optional square mute
' button at its right end. Volume takes values in steps of five: a left click on a bar slot sets
' it, and the bar heights grow from left to right. The size handler keeps the width at the bar
' area plus the mute square. The bar area must divide by 40 so that every slot has the same
' whole-pixel width, and OnPaint and OnMouseClick both repeat that slot arithmetic. Muting stores
' the current volume in m_VolumeSave and zeroes m_Volume, so painting shows the saved level in a
' blended colour until the control is unmuted.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.ComponentModel
Imports System.IO

Public Class VolumeControl
    Inherits Panel
    ''' <summary>
    ''' Base64 image data that the constructor decodes into imgMuteOff and imgMuteOn; OnPaint takes
    ''' the top-left 16x16 pixels of the result.
    ''' </summary>
    Private Const sMuteOff As String = "iVBORw0KGgoAAAANSUhEUgAAABAAAAAQCAYAAAAf8/9hAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAJcEhZcwAADsMAAA7DAcdvqGQAAAAadEVYdFNvZnR3YXJlAFBhaW50Lk5FVCB2My41LjExR/NCNwAAAGhJREFUOE+tzMEJwDAMQ9EMmvG6p4sOKj+OAy3u4ZEg2xoR0VKGNK8ZknMrQ+PxqWQLqFXg488FPDTn3qHnk4/Ic+/Scsw/OdebLQUn3tGb/VMg+Yg89y5tgbQLpF0g7QJhSaUM34txA42bzktegbWrAAAAAElFTkSuQmCC"
    Private Const sMuteOn As String = "iVBORw0KGgoAAAANSUhEUgAAABAAAAAQCAYAAAAf8/9hAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAJcEhZcwAADsMAAA7DAcdvqGQAAAAadEVYdFNvZnR3YXJlAFBhaW50Lk5FVCB2My41LjExR/NCNwAAAHxJREFUOE+ljUsSwCAIQ73/pSlo5CPQccbFSyHEdBDRE6UZkMiMFTemNBX/uClJRuCpYD/uCrCb4Q8drCEDjWamv0FDo86eyhcP09/fF6xpB2vwx1tYrUA4A4bdWJ0/d9GMDyGo3z1jX0bFDiGo34NkBJ4LBF9SUJr30PgATFaZg5xoBagAAAAASUVORK5CYII="

#Region "Declarations"

#Region "Interfaces"
    ''' <summary>
    ''' Signature for the event raised after Volume changes; vol is the new value.
    ''' </summary>
    Public Delegate Sub VolumeChanged(ByVal sender As Object, ByVal vol As Integer)
    Public Delegate Sub MuteToggled(ByVal sender As Object, ByVal Muted As Boolean)
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised only by the Volume setter, and only when the value differs. Changes made through
    ''' isMuted write m_Volume directly and do not raise it.
    ''' </summary>
    Public Event VolumeChangedEventHandler As VolumeChanged
    Public Event MuteToggledEventHandler As MuteToggled
#End Region

#Region "Properties"
    <Category("Data"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), RefreshProperties(RefreshProperties.Repaint)>
    Public Property Volume() As Integer
        Get
            Return Me.m_Volume
        End Get
        Set(ByVal value As Integer)
            ' Returning on an equal value avoids a repaint and a duplicate event. No range check
            ' is applied here, so values outside 5 to 100 are stored as given.
            If Me.m_Volume = value Then
                Return
            End If

            Me.m_Volume = value
            Invalidate()
            Console.WriteLine("Volume Set to :" & value)
            RaiseEvent VolumeChangedEventHandler(Me, Me.m_Volume)
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Mute Toggle")> _
    <Description("Include Mute Toggle Button")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property IncludeMute() As Boolean
        Get
            Return Me.m_IncludeMute
        End Get
        Set(ByVal value As Boolean)
            ' Adding or removing the mute square changes Width by Height, so the bar area keeps
            ' its width. The size change then runs ControlSizeChanged, which recomputes the
            ' padding.
            If Me.m_IncludeMute <> value Then
                m_IncludeMute = value
                If (m_IncludeMute = True) Then
                    Me.Width = Me.Width + Me.Height
                Else
                    Me.Width = Me.Width - Me.Height
                End If
                Invalidate()
            End If
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Muted")> _
    <Description("Is control set to Mute?")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property isMuted() As Boolean
        Get
            Return Me.m_isMuted
        End Get
        Set(ByVal value As Boolean)
            ' The property is ignored entirely while IncludeMute is False, so no mute state can
            ' exist without the button.
            If Me.m_IncludeMute = True Then
                If Me.m_isMuted <> value Then
                    m_isMuted = value
                    If m_isMuted = True Then
                        ' The volume is moved aside instead of lost. Writing the field directly
                        ' leaves VolumeChangedEventHandler unraised.
                        m_VolumeSave = m_Volume
                        m_Volume = 0
                    Else
                        ' The saved volume is restored only if the volume is still 0. A volume set
                        ' by clicking while muted is kept instead.
                        If m_Volume = 0 Then
                            m_Volume = m_VolumeSave
                        End If
                    End If
                    Me.Invalidate()
                    RaiseEvent MuteToggledEventHandler(Me, Me.m_isMuted)

                End If
            End If

        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Off Color 1")> _
    <Description("Volume Bar Lines Off Color")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property OffBackColor() As Color
        Get
            Return m_OffBackColor
        End Get
        Set(ByVal value As Color)
            If m_OffBackColor.Equals(value) Then
                Return
            End If
            m_OffBackColor = value
            Invalidate()
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Off Color 2")> _
    <Description("Off Color between the lines")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property PanelOffBackColor() As Color
        Get
            Return m_PanelOffBackColor
        End Get
        Set(ByVal value As Color)
            If m_PanelOffBackColor.Equals(value) Then
                Return
            End If
            m_PanelOffBackColor = value
            Invalidate()
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Bars Border Color")> _
    <Description("Volume Bar Lines Border Color")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property LineBorderColor() As Color
        Get
            Return m_LineBorderColor
        End Get
        Set(ByVal value As Color)
            If m_LineBorderColor.Equals(value) Then
                Return
            End If
            m_LineBorderColor = value
            Invalidate()
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Hover Color")> _
    <Description("Volume Bar Lines Color if mouse hover")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property MouseOverColor() As Color
        Get
            Return m_MouseOverColor
        End Get
        Set(ByVal value As Color)
            If m_MouseOverColor.Equals(value) Then
                Return
            End If
            m_MouseOverColor = value
            Invalidate()
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Click Color")> _
    <Description("Volume Bar Lines Color if mouse click")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property ClickColor() As Color
        Get
            Return m_ClickColor
        End Get
        Set(ByVal value As Color)
            If m_ClickColor.Equals(value) Then
                Return
            End If
            m_ClickColor = value
            Invalidate()
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("On Color 1")> _
    <Description("Volume Bar Lines Color if On")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property OnBackColor() As Color
        Get
            Return m_OnBackColor
        End Get
        Set(ByVal value As Color)
            If m_OnBackColor.Equals(value) Then
                Return
            End If
            m_OnBackColor = value
            Invalidate()
        End Set
    End Property
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("On Color 2")> _
    <Description("On Color between the lines")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property PanelOnBackColor() As Color
        Get
            Return m_PanelOnBackColor
        End Get
        Set(ByVal value As Color)
            If m_PanelOnBackColor.Equals(value) Then
                Return
            End If
            m_PanelOnBackColor = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Pen width for the outline drawn around each bar.
    ''' </summary>
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DisplayName("Bars Border Width")> _
    <Description("Volume Bar Lines Border Width")> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property BorderSize() As Integer
        Get
            Return m_BorderSize
        End Get
        Set(ByVal value As Integer)
            If m_BorderSize = value Then
                Return
            End If
            m_BorderSize = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "Variables"

    Private imgMuteOn As Bitmap = Nothing
    Private imgMuteOff As Bitmap = Nothing

    Private m_Volume As Integer = 50
    Private m_OffBackColor As Color = Color.FromArgb(255, 64, 64, 64)
    Private m_LineBorderColor As Color = Color.FromArgb(255, 0, 192, 0)
    Private m_MouseOverColor As Color = Color.FromArgb(255, 255, 255, 0)
    Private m_ClickColor As Color = Color.FromArgb(255, 255, 255, 255)
    Private m_OnBackColor As Color = Color.FromArgb(255, 100, 255, 0)
    Private m_PanelOffBackColor As Color = Color.FromArgb(255, 32, 32, 32)
    Private m_PanelOnBackColor As Color = Color.FromArgb(255, 32, 94, 0)
    Private m_BorderSize As Integer = 1
    ''' <summary>
    ''' Never read or written anywhere else in the class.
    ''' </summary>
    Private m_Previous As Integer = 0
    Private m_Ready As Boolean = False
    ''' <summary>
    ''' False while ControlSizeChanged is trimming the width, so that Resizing skips the repaint for
    ''' that pass.
    ''' </summary>
    Private SizeOkay As Boolean = True
    Private m_isMuted As Boolean = False
    Private m_IncludeMute As Boolean = True
    ''' <summary>
    ''' Initialised from m_Volume's starting value, so unmuting before any mute restores 50.
    ''' </summary>
    Private m_VolumeSave As Integer = m_Volume
#End Region

#End Region

#Region "Initialize Constructor"
    Sub New()

        ' UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer together make OnPaint draw
        ' everything into a buffer, which avoids flicker on the frequent hover repaints.
        ' SupportsTransparentBackColor is required before BackColor can be set to Transparent.
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.Transparent
        MinimumSize = New Size(40, 0)
        Name = "VolumeControl"
        Size = New Size(258, 81)
        Cursor = Cursors.Hand

        imgMuteOn = Base64ToImage(sMuteOn)
        imgMuteOff = Base64ToImage(sMuteOff)
    End Sub

#End Region

#Region "MouseActions"
    ''' <summary>
    ''' Point.Empty means "no hover" or "no press". A real position of (0,0) is therefore treated
    ''' the same way.
    ''' </summary>
    Private m_Mousepos As Point = Point.Empty
    Private m_ClickPos As Point = Point.Empty
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        m_Mousepos = e.Location
        ' Each move repaints so that the hover highlight follows the cursor.
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        m_Mousepos = Point.Empty
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)

        Dim ExtraWidth As Integer = 0

        If m_IncludeMute Then
            ' The mute button is the Height-by-Height square at the right edge. A click inside it
            ' toggles mute and never reaches the bar handling.
            Dim rMute As New Rectangle(Me.Width - Me.Height, 0, Me.Height, Me.Height)
            If rMute.Contains(e.Location) Then
                isMuted = Not isMuted
                Invalidate()
                Return
            End If

            ExtraWidth = Me.Height
        End If

        ' The width left for bars excludes the mute square and any padding that ControlSizeChanged
        ' could not trim.
        ExtraWidth = ExtraPad + ExtraWidth
        If e.Button = MouseButtons.Left Then
            m_ClickPos = e.Location
            ' Each of the 20 slots is 2*x pixels wide and covers the full height. Example: width
            ' 241, height 81 with mute gives x = (241-81)/40 = 4, so a click at X=45 falls in slot
            ' 5 (pixels 40-47), which sets Volume to 30.
            For i As Integer = 5 To 100 Step 5
                Dim irect As Rectangle
                Dim x As Integer
                x = CInt((Me.Width - ExtraWidth) / 40)
                irect = New Rectangle(CInt(x * 2 * (i / 5 - 1)), 0, x * 2, Me.Height)
                If irect.Contains(m_ClickPos) Then
                    Volume = i
                    Exit For
                End If
            Next
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Clearing the press position ends the click-colour highlight on the next paint.
        m_ClickPos = Point.Empty
        Invalidate()
    End Sub
#End Region

#Region "Draw"
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim w As Integer
        Dim i As Integer
        Dim ExtraWidth As Integer = 0
        ' w is the right edge of the bar area. The hover test uses it so that a cursor over the
        ' mute square highlights no bars.
        w = Me.Width
        If m_IncludeMute Then
            ExtraWidth = Me.Height
            w = w - Me.Height
        End If

        ExtraWidth = ExtraPad + ExtraWidth
        For i = 5 To 100 Step 5

            Dim brushcolor As Color
            Dim brushborderpanel As Color
            Dim irect As Rectangle
            Dim x As Integer
            ' The bar height scales with its step. Example: i=50 at height 81 gives 40.5, which
            ' CInt rounds to even, giving 40.
            Dim barHeight As Integer = CInt(Me.Height * (i / 100))
            x = CInt((Me.Width - ExtraWidth) / 40)
            ' The bar fills the left half of its 2*x slot and sits on the bottom edge. The right
            ' half, reached by the Offset below, is painted with the panel colour between lines.
            irect = New Rectangle(CInt(x * 2 * (i / 5 - 1)), Me.Height - barHeight, x, barHeight)
            Dim mRect As New Rectangle(irect.Left, 0, irect.Width * 2, Me.Height)
            ' The colour is chosen by priority: the pressed slot first, then hover, then the on or
            ' off state. Hover highlights every slot whose left edge lies left of the cursor, so
            ' the bars up to the pointer light together. Both highlights are suppressed while
            ' muted.
            If Not m_ClickPos.IsEmpty And mRect.Contains(m_ClickPos) And Not m_isMuted Then
                brushcolor = m_ClickColor
                brushborderpanel = m_PanelOnBackColor
            ElseIf (Not m_Mousepos.IsEmpty) And (mRect.Left < m_Mousepos.X) And (m_Mousepos.X < w) And Not m_isMuted Then
                brushcolor = m_MouseOverColor
                brushborderpanel = m_PanelOnBackColor
            ElseIf m_isMuted = False Then
                If i <= m_Volume Then
                    brushcolor = m_OnBackColor
                    brushborderpanel = m_PanelOnBackColor
                Else
                    brushcolor = m_OffBackColor
                    brushborderpanel = m_PanelOffBackColor
                End If
            Else
                ' While muted, m_Volume is 0, so the saved level decides which bars get the
                ' blended on/off colour.
                If i <= m_VolumeSave Then
                    brushcolor = CalcNewColor(m_OffBackColor, m_OnBackColor)
                    brushborderpanel = CalcNewColor(m_PanelOffBackColor, m_PanelOnBackColor)
                Else
                    brushcolor = m_OffBackColor
                    brushborderpanel = m_PanelOffBackColor
                End If
            End If
            Using SB As New SolidBrush(brushcolor)
                e.Graphics.FillRectangle(SB, irect)
                SB.Dispose()
            End Using
            ' The outline is drawn around the bar only, before irect is shifted onto the gap half
            ' of the slot.
            Using wireline As New Pen(Me.m_LineBorderColor, Me.m_BorderSize)
                e.Graphics.DrawRectangle(wireline, irect)
                wireline.Dispose()
            End Using
            irect.Offset(x, 0)
            Using BP As New SolidBrush(brushborderpanel)
                e.Graphics.FillRectangle(BP, irect)
                BP.Dispose()
            End Using

        Next
        If m_IncludeMute Then
            Dim rMute As New Rectangle(Me.Width - Me.Height, 0, Me.Height, Me.Height)
            ' Nearest-neighbour scaling enlarges the 16x16 icon to the Height-sized square with
            ' hard pixel edges instead of blurring it.
            e.Graphics.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.Default
            e.Graphics.CompositingMode = Drawing2D.CompositingMode.SourceOver
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            Using wireline As New Pen(Color.Gray, 1)
                e.Graphics.DrawRectangle(wireline, rMute)
                wireline.Dispose()
            End Using
            ' The getter is used here, but it reads the same field as m_isMuted.
            If isMuted Then
                e.Graphics.DrawImage(imgMuteOn, rMute, New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
            Else
                e.Graphics.DrawImage(imgMuteOff, rMute, New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
            End If

        End If

    End Sub
#End Region

#Region "Size - ExtraPad"
    Private ExtraPad As Integer = 0
    ''' <summary>
    ''' Setting Width inside this handler raises SizeChanged again, so every adjustment re-enters
    ''' here and returns once the width is stable. The width is first forced to at least twice the
    ''' height.
    ''' </summary>
    Private Sub ControlSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Me.Width < Me.Height * 2 Then
            Me.Width = Me.Height * 2
            Return
        End If
        Dim ExtraWidth As Integer = 0
        If Me.m_IncludeMute Then
            ExtraWidth = Me.Height

        End If
        ' Example: width 258, height 81 with mute gives (258-81) Mod 40 = 17.
        Dim widthRemainder As Integer = (Me.Width - ExtraWidth) Mod 40
        ' A docked control cannot choose its own width, so the leftover pixels become ExtraPad.
        ' OnPaint and OnMouseClick subtract ExtraPad before dividing by 40.
        If Me.Dock <> System.Windows.Forms.DockStyle.None Then
            ExtraPad = widthRemainder
            SizeOkay = True
        Else
            ExtraPad = 0
            If widthRemainder <> 0 Then
                SizeOkay = False
                ' An undocked control is trimmed so the bar area is a multiple of 40. In the
                ' example, 258 becomes 241, and the re-entered call finds remainder 0 and sets
                ' SizeOkay back to True.
                Me.Width = Me.Width - widthRemainder
            Else
                SizeOkay = True
            End If
        End If
    End Sub
#End Region

#Region "Resizing"
    Private Sub Resizing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not SizeOkay Then
            Return
        End If
        Me.Invalidate()
    End Sub
#End Region

#Region "Color"
    ''' <summary>
    ''' Moves each colour channel of col1 halfway toward col2 by their absolute difference and keeps
    ''' col1's alpha. Example: (64,64,64) with (100,255,0) gives R 64+18=82, G 64+95.5=160 after
    ''' CInt rounds to even, and B 64+32=96.
    ''' </summary>
    Private Function CalcNewColor(ByVal col1 As Color, ByVal col2 As Color) As Color
        Dim oc As Integer = col1.B + col1.G * 256 + col1.R * 65536
        Dim nc As Integer = col2.B + col2.G * 256 + col2.R * 65536
        Dim na As Integer = CInt(col1.A)

        Dim r As Integer = CInt(col1.R + (Math.Abs(CInt(col2.R) - CInt(col1.R)) / 2))
        Dim g As Integer = CInt(col1.G + (Math.Abs(CInt(col2.G) - CInt(col1.G)) / 2))
        Dim b As Integer = CInt(col1.B + (Math.Abs(CInt(col2.B) - CInt(col1.B)) / 2))


        Return Color.FromArgb(na, ByteValueCheck(r), ByteValueCheck(g), ByteValueCheck(b))
    End Function
    ''' <summary>
    ''' col2 holds per-channel offsets in A, R, G, B order. Each sum is clamped to 0-255.
    ''' </summary>
    Private Function ColorAdd(ByVal col1 As Color, ByVal col2() As Integer) As Color
        '0=a
        '1=r
        '2=g
        '3=b
        Return Color.FromArgb(ByteValueCheck(col1.A + col2(0)), ByteValueCheck(col1.R + col2(1)), ByteValueCheck(col1.G + col2(2)), ByteValueCheck(col1.B + col2(3)))
    End Function
    ''' <summary>
    ''' Subtracts channel by channel, including alpha, and clamps each result to 0-255.
    ''' </summary>
    Private Function ColorSubtract(ByVal col1 As Color, ByVal col2 As Color) As Color

        Return Color.FromArgb(ByteValueCheck(CInt(col1.A) - CInt(col2.A)), ByteValueCheck(CInt(col1.R) - CInt(col2.R)), ByteValueCheck(CInt(col1.G) - CInt(col2.G)), ByteValueCheck(CInt(col1.B) - CInt(col2.B)))
    End Function
    ''' <summary>
    ''' Clamps to the byte range so that Color.FromArgb never receives an out-of-range component.
    ''' </summary>
    Private Function ByteValueCheck(ByVal b As Integer) As Byte
        If b > 255 Then
            Return CByte(255)
        End If
        If b < 0 Then
            Return CByte(0)
        End If
        Return CByte(b)
    End Function
#End Region

#Region "Base64Conversion"
    ''' <summary>
    ''' An empty string or data that fails to decode returns Nothing instead of throwing.
    ''' </summary>
    Private Function Base64ToImage(ByVal s As String) As Bitmap
        Dim bi As Bitmap = Nothing
        If s = "" Then
            Return Nothing
        End If

        Try
            Dim Img() As Byte = Convert.FromBase64String(s)
            Dim mStream As MemoryStream

            mStream = New MemoryStream()
            mStream.Write(Img, 0, Img.Length)
            mStream.Position = 0
            Using tmp As New Bitmap(mStream, False)
                ' GDI+ needs a bitmap's source stream to stay open for the bitmap's lifetime.
                ' Copying into a new Bitmap detaches the image, so the stream can be closed.
                bi = New Bitmap(tmp)
            End Using

            mStream.Close()
            mStream.Dispose()

            Return bi
        Catch ex As Exception
            bi = Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves the bitmap in its own original format into memory and returns those bytes as base64.
    ''' </summary>
    Private Function ImageToBase64(ByVal i As Drawing.Bitmap) As String
        Dim Img() As Byte

        Dim mStream As New MemoryStream()
        i.Save(mStream, i.RawFormat)

        ' ReDim takes an upper bound, so Length-1 gives an array of exactly Length bytes.
        ReDim Img(CInt(mStream.Length - 1))
        mStream.Seek(0, SeekOrigin.Begin)
        mStream.Read(Img, 0, CInt(mStream.Length))

        Return Convert.ToBase64String(Img)
    End Function
#End Region

End Class
