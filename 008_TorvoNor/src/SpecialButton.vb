Imports System.ComponentModel
Imports RentaZa.Helper
Imports RentaZa.ErrorHandler
Imports RentaZa.ACG
Imports RentaZa.Math
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions

<DefaultEvent("Click"), _
 PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region " Protected Field "
    Private iPoint As Point
    Private bPoint As Point
    Private tPoint As Point
    Private cPoint As Point
    Private GettingPoints As Boolean
    Private bHasTransparentBackground As Boolean
    Private bFormRedrawing As Boolean
    Private DebugPrinted As Boolean
#End Region


#Region " Variables & SB Anatomy "

    ''' <summary>
    ''' HotKeyFmt is rebuilt from _StringFormatFlag by the StringFormatFlag setter on every
    ''' assignment, so it stays in step with that property. Because it is Friend, other code in the
    ''' assembly can replace it directly, and such a replacement is not reflected back into
    ''' _StringFormatFlag.
    ''' </summary>
    Friend HotKeyFmt As StringFormat
    ''' <summary>
    ''' Holds the StringFormats value exactly as assigned. The constructor sets it through the
    ''' StringFormatFlag property, not by writing the field, so HotKeyFmt exists as soon as
    ''' construction finishes.
    ''' </summary>
    Private _StringFormatFlag As StringFormats
    Private _TextRenderingHint As Drawing.Text.TextRenderingHint
    Private _BorderStyle As BorderStyle
    Private _SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
    Private _ButtonStyle As ButtonStyles
    Private _GradientStyle As GradientStyles
    ''' <summary>
    ''' ShouldSerializeBorderRadius reads only the All member of this Radius. Any other part of the
    ''' value plays no role in deciding whether the designer writes it.
    ''' </summary>
    Private _BorderRadius As Radius
    Private _Borderwidth As Integer

    Private MouseDrawState As eMouseDrawState

    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim _Checked As Boolean
    ''' <summary>
    ''' Holds the control last assigned through RadioButtonGroup. When that value was not Nothing,
    ''' the setter has already made the button one of its children before storing it here.
    ''' </summary>
    Private _RadioButtonGroup As Windows.Forms.Control

#End Region


#Region " Properties "

    ''' <summary>
    ''' A Boolean field starts False. The constructor's ResetUseMnemonic assigns True, and because
    ''' False differs from True, the setter's change test passes and the field ends up True.
    ''' </summary>
    Private m_isMnemonic As Boolean
    ''' <summary>
    ''' Starts at zero, which is TextFormatFlags.Default. Only the UseMnemonic setter changes it,
    ''' and only once the window handle exists. During construction there is no handle yet, so
    ''' ResetUseMnemonic leaves this at zero.
    ''' </summary>
    Private m_TextFormatFlags As TextFormatFlags

#Region " Appearance "

    Private _LightSourcePosition As eLightSourcePosition
    Private _TextImageRelation As TextImageRelation
    Private _ImageAlign As ContentAlignment
    ''' <summary>
    ''' Written by the IsDefault setter, which NotifyDefault calls when the form changes its accept
    ''' button. A direct assignment in the designer or in code reaches the same field.
    ''' </summary>
    Private _isDefault As Boolean

    Private _ImageList As ImageList
    Private _ImageIndex As Integer
    Private _Text As String
    Private _ShowFocus As Boolean
    Private _Active As Boolean
    ''' <summary>
    ''' _TextDropShadow and _Active start False like any Boolean field. The constructor's
    ''' ResetTextDropShadow and ResetActive turn them True to match their True defaults.
    ''' </summary>
    Private _TextDropShadow As Boolean
    Private _TextShadowColor As Color
    Private _TextDropShadowSize As Integer
    Private _Image As Image
    Private _TextAlign As ContentAlignment
    Private _UseCompatibleTextRendering As Boolean
    Private _UseVisualStyleBackColor As Boolean
    Private _BackColor As Color
    Private _AutoSize As Boolean
    Private _Cursor As Cursor
    Private _ForeColor As Color
    Private _ControlStyle As eControlStyle
    ''' <summary>
    ''' InitializeComponent assigns 20 through the property directly because there is no
    ''' ResetChromeIntensity. The setter accepts any integer, including zero and negative values.
    ''' </summary>
    Private _ChromeIntensity As Integer
    Private _ChromeLightBaseColor As Color
    Private _ChromeEffect As Boolean
    Private _CheckedImage As Image
    Private _CheckedImageAlign As ContentAlignment

    Private _CheckedForeColor As Color
    Private _CheckedColorB As Color
    Private _CheckedColorA As Color
    Private _CheckedBorderColor As Color

    Private _BackImage As Image
    Private _BackgroundImageAlign As ContentAlignment
    Private _FocusBorderColor As Color
    Private _ClickedForeColor As Color
    Private _ClickedColorB As Color
    Private _ClickedColorA As Color
    Private _ClickedBorderColor As Color
    Private _DisabledForeColor As Color
    Private _DisabledColorB As Color
    Private _DisabledColorA As Color
    Private _DisabledBorderColor As Color
    Private _HoverForeColor As Color
    Private _HoverColorB As Color
    Private _HoverColorA As Color
    Private _HoverBorderColor As Color
    Private _NormalColorB As Color
    Private _NormalColorA As Color
    Private _NormalBorderColor As Color


#End Region

    ''' <summary>
    ''' The constructor's reset list has no ResetState, so this field keeps the zero value of its
    ''' enum until State is assigned.
    ''' </summary>
    Private _State As States
    ''' <summary>
    ''' Starts at zero, which is DialogResult.None. It changes only through the DialogResult setter,
    ''' and that setter stores only defined members of the enum.
    ''' </summary>
    Private myDialogResult As DialogResult

#End Region

#Region " Public Properties "

#Region " Appearance "

    ''' <summary>
    ''' DefaultValue names the same ImageAboveText that the constructor's ResetTextImageRelation
    ''' assigns, so a newly dropped button holds the value the designer leaves out of the file.
    ''' </summary>
    <Category("Appearance"), DefaultValue(System.Windows.Forms.TextImageRelation.ImageAboveText)> _
    Public Property TextImageRelation() As System.Windows.Forms.TextImageRelation
        Get
            Return _TextImageRelation
        End Get
        Set(ByVal value As System.Windows.Forms.TextImageRelation)
            ' The repaint is skipped when the value has not changed. Most setters below
            ' repaint on every assignment.
            If Not Equals(_TextImageRelation, value) Then
                _TextImageRelation = value
                ' Invalidate only marks the whole client area for repainting, and the drawing
                ' happens later in the paint handler. Several setters called in a row therefore
                ' lead to a single repaint once the message loop runs.
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The designer finds ShouldSerializeX and ResetX by name. When ShouldSerializeX exists, it
    ''' decides whether the value is written, and ResetX enables Reset in the property grid. The
    ''' default tested here must match both the DefaultValue attribute and
    ''' ResetTextImageRelation.
    ''' </summary>
    Public Function ShouldSerializeTextImageRelation() As Boolean
        ' For example, with ImageBeforeText stored the test fails and True is returned, so the
        ' designer file gets an assignment for this property. With ImageAboveText stored, no
        ' assignment is written.
        If _TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetTextImageRelation()
        ' The reset goes through the public setter, so it uses the same change test and Invalidate
        ' as any other assignment.
        TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    End Sub

    <DefaultValue(System.Drawing.ContentAlignment.MiddleLeft), Category("Appearance")> _
    Public Property ImageAlign() As ContentAlignment
        Get
            Return _ImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            If Not Equals(_ImageAlign, value) Then
                _ImageAlign = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Function ShouldSerializeImageAlign() As Boolean
        If _ImageAlign = ContentAlignment.MiddleLeft Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetImageAlign()
        ImageAlign = ContentAlignment.MiddleLeft
    End Sub

    <Category("Content")> _
    Public Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            ' Any image, or Nothing, is accepted. The repaint runs even when the same reference is
            ' assigned again, because there is no change test.
            _Image = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance"), DefaultValue(System.Drawing.ContentAlignment.MiddleCenter)> _
    Public Property TextAlign() As ContentAlignment
        Get
            Return _TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _TextAlign = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeTextAlign() As Boolean
        If _TextAlign = ContentAlignment.MiddleCenter Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetTextAlign()
        TextAlign = ContentAlignment.MiddleCenter
    End Sub

    ''' <summary>
    ''' The backing field _CheckedBorder3D is declared further down with the other Checked members.
    ''' As a Boolean it starts False, which matches this default.
    ''' </summary>
    <Category("Appearance"), DefaultValue(False)> _
    Public Property CheckedBorder3D() As Boolean
        Get
            Return _CheckedBorder3D
        End Get
        Set(ByVal value As Boolean)
            ' There is no Invalidate here, so a change appears only at the next repaint that
            ' something else causes.
            _CheckedBorder3D = value
        End Set
    End Property

    Public Function ShouldSerializeCheckedBorder3D() As Boolean
        If Not _CheckedBorder3D Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetCheckedBorder3D()
        CheckedBorder3D = False
    End Sub

    <DefaultValue(False), Category("Appearance")> _
    Public Property UseCompatibleTextRendering() As Boolean
        Get
            Return _UseCompatibleTextRendering
        End Get
        Set(ByVal value As Boolean)
            _UseCompatibleTextRendering = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeUseCompatibleTextRendering() As Boolean
        If Not _UseCompatibleTextRendering Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetUseCompatibleTextRendering()
        UseCompatibleTextRendering = False
    End Sub

    <Category("Appearance"), DefaultValue(False)> _
    Public Property UseVisualStyleBackColor() As Boolean
        Get
            Return _UseVisualStyleBackColor
        End Get
        Set(ByVal value As Boolean)
            _UseVisualStyleBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeUseVisualStyleBackColor() As Boolean
        If Not _UseVisualStyleBackColor Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetUseVisualStyleBackColor()
        UseVisualStyleBackColor = False
    End Sub

    ''' <summary>
    ''' When UseMnemonic is set before the handle exists, only m_isMnemonic changes.
    ''' m_TextFormatFlags can then disagree with UseMnemonic until the property is changed again
    ''' after handle creation, because setting the same value skips the whole block.
    ''' </summary>
    <DefaultValue(True)> _
    Public Property UseMnemonic() As Boolean
        Get
            Return m_isMnemonic
        End Get
        Set(ByVal value As Boolean)
            ' The getter reads m_isMnemonic, so this compares the old stored value with the new
            ' one. The Invalidate at the end of the setter runs even when nothing changed.
            If UseMnemonic <> value Then
                m_isMnemonic = value
                ' Before the handle exists, only m_isMnemonic changes here and
                ' m_TextFormatFlags is left as it was.
                If Me.IsHandleCreated Then
                    ' Worked example: flags hold NoPrefix, then UseMnemonic becomes True while
                    ' ShowKeyboardCues is False. NoPrefix is cleared here, the first test fails,
                    ' and the ElseIf adds HidePrefix. With keyboard cues shown, neither bit is
                    ' added and & marks an underlined mnemonic.
                    m_TextFormatFlags = m_TextFormatFlags And Not (System.Windows.Forms.TextFormatFlags.NoPrefix Or System.Windows.Forms.TextFormatFlags.HidePrefix)
                    If Not UseMnemonic Then
                        ' NoPrefix and HidePrefix are cleared above, then the one that fits
                        ' the new value is ORed back in.
                        m_TextFormatFlags = m_TextFormatFlags Or System.Windows.Forms.TextFormatFlags.NoPrefix
                    ElseIf Not Me.ShowKeyboardCues Then
                        ' With mnemonics on but keyboard cues hidden, HidePrefix still treats
                        ' & as a prefix but does not draw the underline.
                        m_TextFormatFlags = m_TextFormatFlags Or System.Windows.Forms.TextFormatFlags.HidePrefix
                    End If
                End If
            End If
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeUseMnemonic() As Boolean
        If m_isMnemonic Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetUseMnemonic()
        ' Assigning True goes through the setter. After the handle exists, this also recomputes
        ' the prefix bits in m_TextFormatFlags.
        UseMnemonic = True
    End Sub

    ''' <summary>
    ''' The constructor does not call ResetIsDefault. The field's starting False already equals this
    ''' default.
    ''' </summary>
    <Category("Appearance"), DefaultValue(False)> _
    Public Property IsDefault() As Boolean
        Get
            Return _isDefault
        End Get
        Set(ByVal value As Boolean)
            _isDefault = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeIsDefault() As Boolean
        If Not _isDefault Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetIsDefault()
        IsDefault = False
    End Sub

    <Category("Content")> _
    Public Property ImageList() As ImageList
        Get
            Return _ImageList
        End Get
        Set(ByVal value As ImageList)
            _ImageList = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The constructor does not call ResetImageIndex. The Integer field starts at zero, which
    ''' already equals the default tested by ShouldSerializeImageIndex.
    ''' </summary>
    <DefaultValue(0), Category("Content")> _
    Public Property ImageIndex() As Integer
        Get
            Return _ImageIndex
        End Get
        Set(ByVal value As Integer)
            ' The index is stored without checking it against the ImageList, so out-of-range
            ' values are kept as given.
            _ImageIndex = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeImageIndex() As Boolean
        If _ImageIndex = 0 Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetImageIndex()
        ImageIndex = 0
    End Sub

    ''' <summary>
    ''' Text is declared Shadows. A caller holding the button as a Control or UserControl reaches
    ''' the base Text property, not _Text, so values written through a base-typed reference are not
    ''' shown by this property.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always), Bindable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), Browsable(True), _
     DefaultValue("Button"), Category("Content"), RefreshProperties(RefreshProperties.All)> _
    Public Shadows Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeText() As Boolean
        ' VB string = treats Nothing as "". Nothing therefore differs from "Button", so it is
        ' serialized.
        If _Text = "Button" Then
            Return False
        End If
        Return True
    End Function

    Public Shadows Sub ResetText()
        ' ResetText is also Shadows. A call made through a base-typed reference runs the base
        ' reset, which does not touch _Text.
        Text = "Button"
    End Sub

    <DefaultValue(8), Category("Appearance")> _
    Public Property BorderRadius() As Radius
        Get
            Return _BorderRadius
        End Get
        Set(ByVal value As Radius)
            _BorderRadius = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeBorderRadius() As Boolean
        ' Only Radius.All is compared with the default. ResetBorderRadius assigns the matching
        ' New Radius(8).
        If _BorderRadius.All = 8 Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetBorderRadius()
        Me.BorderRadius = New Radius(8)
    End Sub

    <DefaultValue(3), Category("Appearance")> _
    Public Property Borderwidth() As Integer
        Get
            Return _Borderwidth
        End Get
        Set(ByVal value As Integer)
            ' The width is not validated, so zero or negative widths are stored as given.
            _Borderwidth = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeBorderwidth() As Boolean
        If _Borderwidth = 3 Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetBorderwidth()
        Borderwidth = 3
    End Sub

    <DefaultValue(False), Category("Appearance")> _
    Public Property ShowFocus() As Boolean
        Get
            Return _ShowFocus
        End Get
        Set(ByVal value As Boolean)
            _ShowFocus = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeShowFocus() As Boolean
        If Not _ShowFocus Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetShowFocus()
        ShowFocus = False
    End Sub

    <DefaultValue(True), Category("Appearance")> _
    Public Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal value As Boolean)
            _Active = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' With Active False, this returns True and the designer writes Active = False. With the
    ''' default True, nothing is written.
    ''' </summary>
    Public Function ShouldSerializeActive() As Boolean
        ' The default is True, so only False is written to the designer file. TextDropShadow
        ' and UseMnemonic follow the same rule.
        If _Active Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetActive()
        Active = True
    End Sub

    <DefaultValue(True), Category("Appearance")> _
    Public Property TextDropShadow() As Boolean
        Get
            Return _TextDropShadow
        End Get
        Set(ByVal value As Boolean)
            _TextDropShadow = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeTextDropShadow() As Boolean
        If _TextDropShadow Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetTextDropShadow()
        TextDropShadow = True
    End Sub

    <Category("Appearance")> _
    Public Property TextShadowColor() As Color
        Get
            Return _TextShadowColor
        End Get
        Set(ByVal value As Color)
            _TextShadowColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeTextShadowColor() As Boolean
        ' Color equality also compares the colour's name. A black built with
        ' Color.FromArgb(255, 0, 0, 0) is not equal to Color.Black, so it is still written to
        ' the designer file.
        Return CBool(IIf(Equals(_TextShadowColor, Color.Black), False, True))
    End Function

    Public Sub ResetTextShadowColor()
        TextShadowColor = Color.Black
    End Sub

    <DefaultValue(2), Category("Appearance")> _
    Public Property TextDropShadowSize() As Integer
        Get
            Return _TextDropShadowSize
        End Get
        Set(ByVal value As Integer)
            _TextDropShadowSize = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeTextDropShadowSize() As Boolean
        If _TextDropShadowSize = 2 Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetTextDropShadowSize()
        TextDropShadowSize = 2
    End Sub

    ''' <summary>
    ''' There is no Category attribute, so the property grid lists State under Misc. The constructor
    ''' leaves it at the enum's zero value rather than calling ResetState.
    ''' </summary>
    <DefaultValue(States.Normal)> _
    Public Property State() As States
        Get
            Return _State
        End Get
        Set(ByVal value As States)
            _State = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeState() As Boolean
        If _State = States.Normal Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetState()
        State = States.Normal
    End Sub

    ''' <summary>
    ''' RefreshProperties.All makes the property grid re-read every property after this one changes.
    ''' [ReadOnly](False) keeps it editable in the grid.
    ''' </summary>
    <DefaultValue(GradientStyles.Vertical), RefreshProperties(RefreshProperties.All), _
     [ReadOnly](False), Category("Appearance")> _
    Public Property GradientStyle() As GradientStyles
        Get
            Return _GradientStyle
        End Get
        Set(ByVal value As GradientStyles)
            _GradientStyle = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeGradientStyle() As Boolean
        If _GradientStyle = GradientStyles.Vertical Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetGradientStyle()
        GradientStyle = GradientStyles.Vertical
    End Sub

    <RefreshProperties(RefreshProperties.All), Category("Appearance"), _
     [ReadOnly](False), DefaultValue(ButtonStyles.RoundedCorners)> _
    Public Property ButtonStyle() As ButtonStyles
        Get
            Return _ButtonStyle
        End Get
        Set(ByVal value As ButtonStyles)
            _ButtonStyle = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeButtonStyle() As Boolean
        If _ButtonStyle = ButtonStyles.RoundedCorners Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetButtonStyle()
        ButtonStyle = ButtonStyles.RoundedCorners
    End Sub

    <DefaultValue(eLightSourcePosition.TopLeft), Category("Appearance"), _
     [ReadOnly](False), RefreshProperties(RefreshProperties.All)> _
    Public Property LightSourcePosition() As eLightSourcePosition
        Get
            Return _LightSourcePosition
        End Get
        Set(ByVal value As eLightSourcePosition)
            _LightSourcePosition = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeLightSourcePosition() As Boolean
        If _LightSourcePosition = eLightSourcePosition.TopLeft Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetLightSourcePosition()
        LightSourcePosition = eLightSourcePosition.TopLeft
    End Sub

    <Category("Appearance"), DefaultValue(System.Drawing.Drawing2D.SmoothingMode.HighQuality)> _
    Public Property SmoothingMode() As System.Drawing.Drawing2D.SmoothingMode
        Get
            Return _SmoothingMode
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.SmoothingMode)
            _SmoothingMode = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeSmoothingMode() As Boolean
        If _SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetSmoothingMode()
        SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
    End Sub

    <DefaultValue(System.Drawing.Text.TextRenderingHint.AntiAliasGridFit), Category("Appearance")> _
    Public Property TextRenderingHint() As System.Drawing.Text.TextRenderingHint
        Get
            Return _TextRenderingHint
        End Get
        Set(ByVal value As System.Drawing.Text.TextRenderingHint)
            _TextRenderingHint = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeTextRenderingHint() As Boolean
        If _TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetTextRenderingHint()
        TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
    End Sub

    <Category("Appearance")> _
    Public Property NormalBorderColor() As Color
        Get
            Return _NormalBorderColor
        End Get
        Set(ByVal value As Color)
            _NormalBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeNormalBorderColor() As Boolean
        ' Only the named Color.Black counts as the default. An unnamed black with the same
        ' components is serialized.
        Return CBool(IIf(Equals(_NormalBorderColor, Color.Black), False, True))
    End Function

    Public Sub ResetNormalBorderColor()
        NormalBorderColor = Color.Black
    End Sub

    <Category("Appearance")> _
    Public Property NormalColorA() As Color
        Get
            Return _NormalColorA
        End Get
        Set(ByVal value As Color)
            _NormalColorA = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeNormalColorA() As Boolean
        ' Both sides are unnamed ARGB colours, so a colour entered with the same four
        ' components compares equal and is not serialized. A named colour with those
        ' components does not compare equal.
        Return CBool(IIf(Equals(_NormalColorA, Color.FromArgb(255, 50, 50, 196)), False, True))
    End Function

    ''' <summary>
    ''' The constructor calls this public method directly. The private ResetNormalColorA below gives
    ''' the property the ResetX name that the designer looks up, and simply forwards to it.
    ''' </summary>
    Public Sub ResetNormalNormalColorA()
        NormalColorA = Color.FromArgb(255, 50, 50, 196)
    End Sub
    Private Sub ResetNormalColorA()
        ResetNormalNormalColorA()
    End Sub

    <Category("Appearance")> _
    Public Property NormalColorB() As Color
        Get
            Return _NormalColorB
        End Get
        Set(ByVal value As Color)
            _NormalColorB = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The NormalColorB default equals the HoverColorA default, and the NormalColorA default equals
    ''' the HoverColorB default. The two gradient colours are therefore swapped between the Normal
    ''' and Hover defaults.
    ''' </summary>
    Public Function ShouldSerializeNormalColorB() As Boolean
        Return CBool(IIf(Equals(_NormalColorB, Color.FromArgb(255, 96, 96, 255)), False, True))
    End Function

    Public Sub ResetNormalNormalColorB()
        NormalColorB = Color.FromArgb(255, 96, 96, 255)
    End Sub
    ''' <summary>
    ''' This is a private wrapper with the ResetX name. It forwards to the public
    ''' ResetNormalNormalColorB, which the constructor calls.
    ''' </summary>
    Private Sub ResetNormalColorB()
        ResetNormalNormalColorB()
    End Sub

    <Category("Appearance")> _
    Public Property HoverBorderColor() As Color
        Get
            Return _HoverBorderColor
        End Get
        Set(ByVal value As Color)
            _HoverBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeHoverBorderColor() As Boolean
        Return CBool(IIf(Equals(_HoverBorderColor, Color.FromArgb(255, 255, 255, 0)), False, True))
    End Function

    Public Sub ResetHoverBorderColor()
        HoverBorderColor = Color.FromArgb(255, 255, 255, 0)
    End Sub

    <Category("Appearance")> _
    Public Property HoverColorA() As Color
        Get
            Return _HoverColorA
        End Get
        Set(ByVal value As Color)
            _HoverColorA = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeHoverColorA() As Boolean
        Return CBool(IIf(Equals(_HoverColorA, Color.FromArgb(255, 96, 96, 255)), False, True))
    End Function

    Public Sub ResetHoverHoverColorA()
        HoverColorA = Color.FromArgb(255, 96, 96, 255)
    End Sub
    ''' <summary>
    ''' This follows the same pattern as ResetNormalColorA. The constructor calls the public
    ''' ResetHoverHoverColorA, and this name forwards to it.
    ''' </summary>
    Private Sub ResetHoverColorA()
        ResetHoverHoverColorA()
    End Sub

    <Category("Appearance")> _
    Public Property HoverColorB() As Color
        Get
            Return _HoverColorB
        End Get
        Set(ByVal value As Color)
            _HoverColorB = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeHoverColorB() As Boolean
        ' The comparison reads through the HoverColorB getter rather than the field. The getter
        ' returns _HoverColorB unchanged, so the result matches a test on the field.
        Return CBool(IIf(Equals(HoverColorB, Color.FromArgb(255, 50, 50, 196)), False, True))
    End Function

    Public Sub ResetHoverHoverColorB()
        HoverColorB = Color.FromArgb(255, 50, 50, 196)
    End Sub
    Private Sub ResetHoverColorB()
        ResetHoverHoverColorB()
    End Sub

    ''' <summary>
    ''' This property, like the Disabled, Clicked and Checked colours, has no DefaultValue and
    ''' no ShouldSerialize method. The designer writes it out on every save and offers no reset
    ''' for it.
    ''' </summary>
    <Category("Appearance")> _
    Public Property HoverForeColor() As Color
        Get
            Return _HoverForeColor
        End Get
        Set(ByVal value As Color)
            _HoverForeColor = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property DisabledBorderColor() As Color
        Get
            Return _DisabledBorderColor
        End Get
        Set(ByVal value As Color)
            _DisabledBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property DisabledColorA() As Color
        Get
            Return _DisabledColorA
        End Get
        Set(ByVal value As Color)
            _DisabledColorA = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property DisabledColorB() As Color
        Get
            Return _DisabledColorB
        End Get
        Set(ByVal value As Color)
            _DisabledColorB = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property DisabledForeColor() As Color
        Get
            Return _DisabledForeColor
        End Get
        Set(ByVal value As Color)
            _DisabledForeColor = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property ClickedBorderColor() As Color
        Get
            Return _ClickedBorderColor
        End Get
        Set(ByVal value As Color)
            _ClickedBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property ClickedColorA() As Color
        Get
            Return _ClickedColorA
        End Get
        Set(ByVal value As Color)
            _ClickedColorA = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property ClickedColorB() As Color
        Get
            Return _ClickedColorB
        End Get
        Set(ByVal value As Color)
            _ClickedColorB = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property ClickedForeColor() As Color
        Get
            Return _ClickedForeColor
        End Get
        Set(ByVal value As Color)
            _ClickedForeColor = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property FocusBorderColor() As Color
        Get
            Return _FocusBorderColor
        End Get
        Set(ByVal value As Color)
            _FocusBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeFocusBorderColor() As Boolean
        Return CBool(IIf(Equals(FocusBorderColor, Color.FromArgb(255, 48, 48, 48)), False, True))
    End Function

    Public Sub ResetFocusBorderColor()
        FocusBorderColor = Color.FromArgb(255, 48, 48, 48)
    End Sub

    <DefaultValue(System.Drawing.ContentAlignment.MiddleLeft), Category("Appearance")> _
    Public Property BackgroundImageAlign() As ContentAlignment
        Get
            Return _BackgroundImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _BackgroundImageAlign = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeBackgroundImageAlign() As Boolean
        If _BackgroundImageAlign = ContentAlignment.MiddleLeft Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetBackgroundImageAlign()
        BackgroundImageAlign = ContentAlignment.MiddleLeft
    End Sub

    <Category("Appearance")> _
    Public Property BackImage() As Image
        Get
            Return _BackImage
        End Get
        Set(ByVal value As Image)
            _BackImage = value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(False), Category("Appearance")> _
    Public Property ChromeEffect() As Boolean
        Get
            Return _ChromeEffect
        End Get
        Set(ByVal value As Boolean)
            _ChromeEffect = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeChromeEffect() As Boolean
        If Not _ChromeEffect Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetChromeEffect()
        ChromeEffect = False
    End Sub

    <Category("Appearance")> _
    Public Property ChromeLightBaseColor() As Color
        Get
            Return _ChromeLightBaseColor
        End Get
        Set(ByVal value As Color)
            _ChromeLightBaseColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeChromeLightBaseColor() As Boolean
        ' The three-argument FromArgb takes red, green and blue and sets alpha to 255, so this
        ' equals Color.FromArgb(255, 255, 255, 10).
        If _ChromeLightBaseColor = Color.FromArgb(255, 255, 10) Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetChromeLightBaseColor()
        ChromeLightBaseColor = Color.FromArgb(255, 255, 10)
    End Sub

    ''' <summary>
    ''' DefaultValue(20) is the only thing that decides serialization here. Any value other than 20
    ''' is written to the designer file.
    ''' </summary>
    <Category("Appearance"), DefaultValue(20)> _
    Public Property ChromeIntensity() As Integer
        Get
            Return _ChromeIntensity
        End Get
        Set(ByVal value As Integer)
            _ChromeIntensity = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the UserControl BorderStyle, so the base property keeps its own value and this
    ''' one is only stored and repainted. The field starts at zero, which is BorderStyle.None,
    ''' matching the attribute without any reset call.
    ''' </summary>
    <Category("Appearance"), DefaultValue(System.Windows.Forms.BorderStyle.None)> _
    Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return _BorderStyle
        End Get
        Set(ByVal value As System.Windows.Forms.BorderStyle)
            _BorderStyle = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' There is no ShouldSerializeStringFormatFlag, so the DefaultValue attribute alone decides
    ''' whether this value is serialized. ChromeIntensity and BorderStyle work the same way.
    ''' </summary>
    <Editor(GetType(StringFormatsEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     TypeConverter(GetType(StringFormatsConverter)), Category("Appearance"), DefaultValue(4)> _
    Public Property StringFormatFlag() As StringFormats
        Get
            Return _StringFormatFlag
        End Get
        Set(ByVal value As StringFormats)
            _StringFormatFlag = value
            ' The StringFormats value passes through as a number, so each StringFormats member
            ' acts as whichever StringFormatFlags bit has the same value. A new StringFormat
            ' replaces HotKeyFmt on every set, even a set to the value it already has.
            HotKeyFmt = New StringFormat(CType(_StringFormatFlag, StringFormatFlags))
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region " Exported "

    ''' <summary>
    ''' The property has no access modifier, so in a VB class it is Public. Inside the setter, the
    ''' parameter name Value hides the property, which is why the field is reached as Me._Value. No
    ''' repaint follows because nothing else reads the field.
    ''' </summary>
    <Category("Data")> _
    Property [Value]() As String
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            ' String.Equals tells Nothing apart from "", so a switch between the two is
            ' stored. No event is raised, so the check only skips a redundant write.
            If Not String.Equals(Value, Me._Value) Then
                _Value = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field starts as Nothing. The DefaultValue-free Value property has no ShouldSerialize
    ''' method, so only the designer's own rules decide whether it is written.
    ''' </summary>
    Private _Value As String

#End Region

#Region " Hidden "

    ''' <summary>
    ''' This property is hidden from the property grid and from IntelliSense, and the designer
    ''' never writes it, so only code sets it.
    ''' </summary>
    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Property ObjectValue() As Object
        Get
            Return _ObjectValue
        End Get
        Set(ByVal Value As Object)
            ' The shared Object.Equals handles Nothing on either side and otherwise uses the
            ' value's own Equals. An equal but distinct object is therefore not stored.
            If Not Equals(Value, Me._ObjectValue) Then
                _ObjectValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds whatever object code last assigned through ObjectValue, by reference. It starts as
    ''' Nothing.
    ''' </summary>
    Private _ObjectValue As Object

#End Region

#End Region

#Region " Designer Generated Code "

    ''' <summary>
    ''' InitializeComponent creates this as an empty Container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This is created for the SpecialButton type, so it looks up resources stored under that
    ''' class's name.
    ''' </summary>
    Private resources As System.ComponentModel.ComponentResourceManager

    ''' <summary>
    ''' All setup runs in InitializeComponent. The paint styles come first, then StringFormatFlag,
    ''' which also builds HotKeyFmt, then ChromeIntensity and ControlStyle, then the reset calls in
    ''' their listed order. Each reset assigns through its public setter, so the defaults take the
    ''' same change tests and Invalidate calls as later assignments. Any property left out of the
    ''' list keeps its field's zero, False or Nothing value.
    ''' </summary>
    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer makes the control draw
        ' everything itself in the paint step, into a back buffer. ResizeRedraw repaints the
        ' control on every resize. SupportsTransparentBackColor allows a BackColor with alpha
        ' below 255.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the resources (the chrome and glass overlays), sets the paint styles and gives
    ''' every property the default that its DefaultValue or Reset method names.
    ''' </summary>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        resources = New System.ComponentModel.ComponentResourceManager(GetType(SpecialButton))
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        StringFormatFlag = StringFormats.FitBlackBox
        ChromeIntensity = 20
        ControlStyle = eControlStyle.Flat
        ResetTextImageRelation() : ResetImageAlign() : ResetTextAlign() : ResetUseMnemonic()
        ResetText() : ResetBorderRadius() : ResetBorderwidth() : ResetActive()
        ResetTextDropShadow() : ResetTextShadowColor() : ResetTextDropShadowSize() : ResetGradientStyle()
        ResetButtonStyle() : ResetLightSourcePosition() : ResetSmoothingMode() : ResetTextRenderingHint()
        ResetNormalBorderColor() : ResetNormalNormalColorA() : ResetNormalNormalColorB() : ResetHoverBorderColor()
        ResetHoverHoverColorA() : ResetHoverHoverColorB() : ResetFocusBorderColor() : ResetBackgroundImageAlign()
        ResetChromeLightBaseColor() : ResetCheckedImageAlign() : ResetForeColor() : ResetBackColor()
    End Sub

#End Region



#Region " Checked "

    ''' <summary>
    ''' Backs CheckedBorder3D. It starts False, matching that property's default, and the
    ''' constructor does not reset it.
    ''' </summary>
    Private _CheckedBorder3D As Boolean

    ''' <summary>
    ''' Raised by the Checked setter after an actual change. EventArgs.Empty carries no data.
    ''' </summary>
    Public Event CheckChanged As CheckChangedEventHandler

    ''' <summary>
    ''' Worked example: with Checked False and a handler attached, assigning True stores True, calls
    ''' CheckChecking, stores True again, raises CheckChanged once and then repaints. Assigning True
    ''' a second time finds the values equal and does nothing at all. A handler that sets Checked
    ''' again re-enters this setter from inside the event.
    ''' </summary>
    <DefaultValue(False), Category("Data")> _
    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the value Checked already holds does nothing: there is no
            ' CheckChecking call, no CheckChanged event and no repaint.
            If Not _Checked.Equals(value) Then
                _Checked = value
                ' _Checked already holds the new value at this point, so CheckChecking works
                ' against the state being switched to.
                CheckChecking()
                ' This assignment runs after CheckChecking, so the stored state is value
                ' whatever that call did to _Checked in between. Keep it after the call.
                _Checked = value
                ' The event is raised after the final assignment, so handlers that read
                ' Checked see the new state. The repaint happens only after every handler has
                ' returned.
                RaiseEvent CheckChanged(Me, EventArgs.Empty)
                Me.Invalidate()
            End If
        End Set
    End Property

    <Category("Appearance")> _
    Public Property CheckedBorderColor() As Color
        Get
            Return _CheckedBorderColor
        End Get
        Set(ByVal value As Color)
            _CheckedBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property CheckedColorA() As Color
        Get
            Return _CheckedColorA
        End Get
        Set(ByVal value As Color)
            _CheckedColorA = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property CheckedColorB() As Color
        Get
            Return _CheckedColorB
        End Get
        Set(ByVal value As Color)
            _CheckedColorB = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance")> _
    Public Property CheckedForeColor() As Color
        Get
            Return _CheckedForeColor
        End Get
        Set(ByVal value As Color)
            _CheckedForeColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The default matches ImageAlign's MiddleLeft, and the constructor's ResetCheckedImageAlign
    ''' assigns it through the setter.
    ''' </summary>
    <DefaultValue(System.Drawing.ContentAlignment.MiddleLeft), Category("Appearance")> _
    Public Property CheckedImageAlign() As ContentAlignment
        Get
            Return _CheckedImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _CheckedImageAlign = value
            Me.Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeCheckedImageAlign() As Boolean
        If _CheckedImageAlign = ContentAlignment.MiddleLeft Then
            Return False
        End If
        Return True
    End Function

    Public Sub ResetCheckedImageAlign()
        CheckedImageAlign = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' Like Image, this accepts Nothing and repaints on every assignment, even when the same
    ''' reference is assigned again.
    ''' </summary>
    <Category("Content")> _
    Public Property CheckedImage() As Image
        Get
            Return _CheckedImage
        End Get
        Set(ByVal value As Image)
            _CheckedImage = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Example: with the button inside Panel1, assigning Panel2 moves it into Panel2.Controls and
    ''' stores Panel2. Assigning Panel2 again skips Add because Contains is already true. The
    ''' property has no Category attribute, so the grid shows it under Misc.
    ''' </summary>
    Public Property RadioButtonGroup() As Windows.Forms.Control
        Get
            Return _RadioButtonGroup
        End Get
        Set(ByVal value As Windows.Forms.Control)
            ' Controls.Add moves the button out of any earlier parent and into the group
            ' control, so setting this property reparents the button. The Contains check stops
            ' an existing child from being added a second time.
            If value IsNot Nothing AndAlso Not value.Controls.Contains(Me) Then
                ' A control cannot contain itself or one of its ancestors, and Add throws in that
                ' case. The throw happens before _RadioButtonGroup is assigned, so the earlier
                ' reference stays in place.
                value.Controls.Add(Me)
            End If
            ' Setting Nothing only clears the reference. The button stays inside whatever
            ' parent it already has.
            _RadioButtonGroup = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region " IButtonControl "

    ''' <summary>
    ''' The property is part of IButtonControl and only stores a value here. It has no Category or
    ''' DefaultValue attribute.
    ''' </summary>
    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements IButtonControl.DialogResult
        Get
            Return myDialogResult
        End Get
        Set(ByVal value As System.Windows.Forms.DialogResult)
            ' A value outside the DialogResult enum, such as a cast integer, is dropped
            ' without an exception, and the earlier result is kept.
            If [Enum].IsDefined(GetType(System.Windows.Forms.DialogResult), value) Then
                ' For example, DialogResult.OK passes IsDefined and is stored. An integer cast to
                ' DialogResult that matches no member fails the test and leaves myDialogResult
                ' unchanged.
                myDialogResult = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The form calls this when the button becomes its accept button or stops being it. The
    ''' IsDefault setter already repaints on a change, and the Invalidate below repaints even
    ''' when nothing changed.
    ''' </summary>
    Public Sub NotifyDefault(ByVal value As Boolean) Implements IButtonControl.NotifyDefault
        ' The IsDefault getter returns _isDefault. Because of this test, the setter and its own
        ' repaint run only when the flag actually changes.
        If IsDefault <> value Then
            IsDefault = value
        End If
        Me.Invalidate()
    End Sub

#End Region

End Class
