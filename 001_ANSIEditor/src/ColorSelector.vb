' Shows a palette of flat colour buttons, one per entry of FntMgr.aColors, inside a flow panel
' with a label docked along the bottom. Each button's Tag carries its palette index. Clicking
' stores that index, optionally hides the panel and raises ColorSelected with the type, index and
' Color. Hovering highlights a button and writes its name and index into the label. HalfSize
' switches buttons between full and halved dimensions, ColorType hides or shows indexes 8 to 15,
' and every resize or visibility change forces the panel back to reqSize.
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport

Public Class ColorSelector
    Inherits FlowLayoutPanel

#Region "Delegates"
    Public Event ColorTypeChanged(ByVal Sender As Object, ByVal NewType As eColorType)
    Public Event ColorSelected(ByVal Sender As Object, ByVal ColType As eColorType, ByVal selCol As Byte, ByVal selColCol As Color)
    Public Event HalfSizeChange(ByVal Sender As Object, ByVal bHalfSize As Boolean)
#End Region
    ''' <summary>
    ''' Full-size button dimensions in pixels. Half-size mode uses these halved, so 24 gives 12 by
    ''' 12 buttons.
    ''' </summary>
    Private FullSizeWidth As Integer = 24
    Private FullSizeHeight As Integer = 24

    Private _ColorType As eColorType = eColorType.Foreground
    Private reqSize As Size
    ''' <summary>
    ''' -1 means no colour has been clicked yet; afterwards it holds the clicked button's palette
    ''' index.
    ''' </summary>
    Private _SelectedColor As Integer = -1
    Private _HalfSize As Boolean = True
    Private ColLbls As List(Of Button) = Nothing

#Region "Properties"

    Public ReadOnly Property SelectedColor() As Integer
        Get
            Return _SelectedColor
        End Get
    End Property

    <ComponentModel.Category("Apperance"), _
ComponentModel.Browsable(True), _
ComponentModel.Description("If true, Color will be rendered in Half the Size")> _
    Public Property HalfSize() As Boolean
        Get
            Return _HalfSize
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change resizes anything or raises HalfSizeChange.
            If value.Equals(_HalfSize) = False Then
                _HalfSize = value
                ' ColLbls is still Nothing while InitializeComponent runs in the constructor, so a
                ' value set then only updates the flag, and the constructor later builds the
                ' buttons using it.
                If Not ColLbls Is Nothing Then
                    Dim reqSize As Size
                    If _HalfSize Then
                        ' The local reqSize here is the per-button size, not the field of the same
                        ' name. CInt(24 / 2) yields 12, so each button becomes 12 by 12.
                        reqSize = New Size(New Point(CInt(FullSizeWidth / 2), CInt(FullSizeHeight / 2)))
                        lbl.Font = New Font("Arial Narrow", 9, FontStyle.Regular, GraphicsUnit.Pixel)
                    Else
                        reqSize = New Size(New Point(FullSizeWidth, FullSizeHeight))
                        lbl.Font = New Font("Arial Narrow", 14, FontStyle.Regular, GraphicsUnit.Pixel)
                    End If
                    For X As Integer = 0 To ColLbls.Count - 1
                        ColLbls(X).Size = reqSize
                    Next
                    ' Button sizes changed, so the panel's own size is recomputed and applied.
                    Me_Resize(Me, System.EventArgs.Empty)
                End If
                RaiseEvent HalfSizeChange(Me, _HalfSize)
            End If
        End Set
    End Property

    <ComponentModel.Browsable(True), _
    ComponentModel.Category("Behaviour"), _
   ComponentModel.Description("If true, Control will set its property visible to false automatically after a color was selected")> _
    Public Property AutoHideAfterSelection() As Boolean = True

    <ComponentModel.Category("Behaviour"), _
ComponentModel.Browsable(True), _
ComponentModel.Description("Foreground Color Type shows 16 colors, while Background Color type only shows 8")> _
    Public Property ColorType() As eColorType
        Get
            Return _ColorType
        End Get
        Set(ByVal value As eColorType)
            If value.Equals(_ColorType) = False Then
                _ColorType = value

                If Not ColLbls Is Nothing Then
                    Select Case _ColorType
                        Case eColorType.Foreground
                            ' Indexes 8 to 15 require at least 16 buttons. Foreground shows all of
                            ' them at height 108, while background hides the upper eight and
                            ' halves the height to 54.
                            For X As Integer = 8 To 15
                                ColLbls(X).Visible = True
                            Next
                            Me.Height = 108
                        Case eColorType.Background
                            For X As Integer = 8 To 15
                                ColLbls(X).Visible = False
                            Next
                            Me.Height = 54
                    End Select
                End If
                RaiseEvent ColorTypeChanged(Me, value)
            End If
        End Set
    End Property

    Private WithEvents lbl As New Label  'Displays Color under Mouse

#End Region

#Region "Construction & Destruction"

    Public Sub New()
        InitializeComponent()
        Me.ResizeRedraw = True
        Me.VScroll = False

        Me.HScroll = False
        Me.BackColor = Color.Transparent

        Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

        ColLbls = New List(Of Button)
        Dim clb As Button
        ' One button is made per palette entry, in palette order, so ColLbls(X) and the button's
        ' Tag both equal X.
        For X As Integer = 0 To FntMgr.aColors.Length - 1
            clb = CreateNewButton(CByte(X), FntMgr.aColors(X))
            Controls.Add(clb)
            AddHandler clb.Click, AddressOf ButtonClicked
            AddHandler clb.MouseHover, AddressOf btn_Mouseover
            AddHandler clb.MouseLeave, AddressOf btn_Mouseleave
            ColLbls.Add(clb)
        Next

        DetermineReqSize()

        lbl = New Label
        lbl.Name = "lbl"
        Me.Controls.Add(lbl)
        lbl.AutoSize = False
        lbl.Dock = DockStyle.Bottom
        lbl.Height = 23

        lbl.BackColor = Color.Black
        lbl.ForeColor = Color.White
        lbl.Anchor = AnchorStyles.None
        lbl.TextAlign = ContentAlignment.MiddleCenter
        lbl.UseCompatibleTextRendering = True
        lbl.Text = ""
        ' The label font follows the same 9 or 14 pixel rule as the HalfSize setter.
        If HalfSize Then
            lbl.Font = New Font("Arial Narrow", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Else
            lbl.Font = New Font("Arial Narrow", 14, FontStyle.Regular, GraphicsUnit.Pixel)
        End If
        ' Applies the panel size once all buttons and the label exist.
        Me_Resize(Me, System.EventArgs.Empty)


    End Sub

#End Region


#Region "Eventhandler"

    Private Sub ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tag holds the Byte index set in CreateNewButton. Hiding happens before ColorSelected is
        ' raised, so handlers see the panel already invisible, and the hide itself runs Me_Resize
        ' through VisibleChanged.
        _SelectedColor = sender.Tag
        If AutoHideAfterSelection Then
            Me.Visible = False
        End If
        RaiseEvent ColorSelected(Me, _ColorType, CByte(_SelectedColor), FntMgr.aColors(_SelectedColor))
    End Sub

    Private Function CreateNewButton(colnum As Byte, col As Color) As Button
        Dim btn As New Button
        Dim reqSize As Size
        If _HalfSize Then
            reqSize = New Size(New Point(CInt(FullSizeWidth / 2), CInt(FullSizeHeight / 2)))
        Else
            reqSize = New Size(New Point(FullSizeWidth, FullSizeHeight))
        End If
        ' The name pads the index to two digits: 7 gives "007" and Right keeps "07", so the button
        ' is color07, while 12 gives color12.
        btn.Name = "color" & Strings.Right("00" & colnum.ToString, 2)
        btn.Tag = colnum
        btn.BackColor = col
        btn.Size = reqSize
        btn.Anchor = AnchorStyles.None
        btn.AutoSize = False
        btn.Text = ""
        btn.Cursor = Cursors.Hand
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderColor = Color.Black
        btn.FlatAppearance.BorderSize = 1
        btn.Margin = New Padding(1)

        Return btn
    End Function

    ''' <summary>
    ''' Runs on Resize and VisibleChanged, and any size other than reqSize after DetermineReqSize is
    ''' overwritten. Setting Size raises Resize again, which stops there because the sizes then
    ''' match.
    ''' </summary>
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.VisibleChanged
        DetermineReqSize()
        If Not Me.Size.Equals(reqSize) Then
            Me.Size = reqSize
        End If
    End Sub

    Private Sub btn_Mouseover(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A 2 pixel yellow border marks the hovered button until btn_Mouseleave restores the 1
        ' pixel black one. For index 3 the label reads aColorNames(3) followed by " (3)".
        DirectCast(sender, Button).FlatAppearance.BorderColor = Color.Yellow
        DirectCast(sender, Button).FlatAppearance.BorderSize = 2
        lbl.Text = aColorNames(DirectCast(sender, Button).Tag) & " (" & DirectCast(sender, Button).Tag.ToString & ")"
    End Sub

    Private Sub btn_Mouseleave(ByVal sender As Object, ByVal e As System.EventArgs)
        DirectCast(sender, Button).FlatAppearance.BorderColor = Color.Black
        DirectCast(sender, Button).FlatAppearance.BorderSize = 1
        lbl.Text = ""
    End Sub

#End Region


End Class
