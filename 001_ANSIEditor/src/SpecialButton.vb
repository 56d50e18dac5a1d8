#Region "Namespaces"

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

#End Region

''' <summary>
''' Custom Control
''' </summary>
<DefaultEvent("Click")> _
<PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region " Private Declarations "

    Private iPoint As Point
    Private bPoint As Point
    Private tPoint As Point
    Private cPoint As Point
    ''' <summary>
    ''' Replaced with a new StringFormat each time StringFormatFlag is set.
    ''' </summary>
    Friend HotKeyFmt As StringFormat

    ''' <summary>
    ''' Most fields from here to _DialogResult back a public property of the same name below. Those
    ''' setters store the value without any range or null check, and every one except
    ''' CheckedBorder3D and DialogResult can ask for a repaint through Invalidate, which only marks
    ''' the control for painting later.
    ''' </summary>
    Private _StringFormatFlag As StringFormats
    Private _TextRenderingHint As TextRenderingHint
    Private _BorderStyle As BorderStyle
    Private _SmoothingMode As SmoothingMode
    Private _ButtonStyle As ButtonStyles
    Private _GradientStyle As GradientStyles
    Private _Radius As Integer
    Private _Borderwidth As Integer
    Private MouseDrawState As eMouseDrawState
    Private _Checked As Boolean
    ''' <summary>
    ''' Holds the control last assigned to RadioButtonGroup, or Nothing. When a control was
    ''' assigned, the setter has already put this button into that control's Controls collection if
    ''' it was not there.
    ''' </summary>
    Private _RadioButtonGroup As Control
    ''' <summary>
    ''' Backing value for UseMnemonic. The setter changes textFormatFlags to match it only for
    ''' changes made after the handle exists, so before handle creation the field and the flags can
    ''' disagree.
    ''' </summary>
    Private m_isMnemonic As Boolean
    ''' <summary>
    ''' Only the UseMnemonic setter here adds to these flags, with NoPrefix or HidePrefix.
    ''' </summary>
    Private textFormatFlags As TextFormatFlags
    Private _LightSourcePosition As eLightSourcePosition
    Private _TextImageRelation As TextImageRelation
    Private _ImageAlign As ContentAlignment
    Private _isDefault As Boolean
    Private _ImageList As ImageList
    Private _ImageIndex As Integer
    ''' <summary>
    ''' Backing value for the overridden Text. The getter returns this field, and "Button" is the
    ''' value ShouldSerializeText and ResetText treat as the default.
    ''' </summary>
    Private _Text As String
    Private _ShowFocus As Boolean
    Private _Active As Boolean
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
    ''' <summary>
    ''' Backing value for the overridden ForeColor. This class gives the designer no default for it,
    ''' because the property has no DefaultValue attribute and no ShouldSerialize or Reset method.
    ''' </summary>
    Private _ForeColor As Color
    Private _ControlStyle As eControlStyle
    Private _ChromeIntensity As Int32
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
    Private _CurveStyle As CornerCurveStyle
    ''' <summary>
    ''' Backing value for State. States.Normal is the value ShouldSerializeState and ResetState
    ''' treat as the default.
    ''' </summary>
    Private _State As States
    Private _CheckedBorder3D As Boolean
    Private _DialogResult As DialogResult
    ''' <summary>
    ''' Raised from the Checked setter after the new value is stored, with EventArgs.Empty as
    ''' its arguments.
    ''' </summary>
    Public Event CheckChanged As CheckChangedEventHandler
    ' define private variables
    Private GettingPoints As Boolean
    Private bHasTransparentBackground As Boolean
    Private bFormRedrawing As Boolean

    Private DebugPrinted As Boolean
#End Region

#Region " Properties "

#Region "TextImageRelation"
    ''' <summary>
    ''' The attribute and ShouldSerializeTextImageRelation name the same default, ImageAboveText, so
    ''' the Properties window and the generated designer code agree on what counts as changed.
    ''' </summary>
    <DefaultValue(TextImageRelation.ImageAboveText)> _
    <Category("Appearance")> _
    Public Property TextImageRelation() As TextImageRelation
        Get
            Return _TextImageRelation
        End Get
        Set(ByVal Value As TextImageRelation)
            ' Object.Equals compares the boxed enum values. The control repaints only on a
            ' real change.
            If Not Equals(_TextImageRelation, Value) Then
                _TextImageRelation = Value
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The designer finds ShouldSerializeX and ResetX by name. Returning False keeps the
    ''' default out of the generated code, and the Reset method restores that same value.
    ''' </summary>
    Function ShouldSerializeTextImageRelation() As Boolean
        ' Example: ImageBeforeText returns True and is written to the designer code, while
        ' ImageAboveText returns False and is left out.
        If _TextImageRelation = TextImageRelation.ImageAboveText Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Goes through the setter rather than the field, so the change check runs and the control
    ''' repaints only when the value actually differed.
    ''' </summary>
    Sub ResetTextImageRelation()
        Me.TextImageRelation = TextImageRelation.ImageAboveText
    End Sub
#End Region

#Region "ImageAlign"
    ''' <summary>
    ''' The default is MiddleLeft both here and in ShouldSerializeImageAlign, unlike TextAlign,
    ''' whose default is MiddleCenter.
    ''' </summary>
    <DefaultValue(ContentAlignment.MiddleLeft)> _
    <Category("Appearance")> _
    Public Property ImageAlign() As ContentAlignment
        Get
            Return _ImageAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            ' Same change check as TextImageRelation: setting an unchanged value does not
            ' repaint.
            If Not Equals(_ImageAlign, Value) Then
                _ImageAlign = Value
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns False only for MiddleLeft. Every other ContentAlignment member is written out.
    ''' </summary>
    Function ShouldSerializeImageAlign() As Boolean
        If _ImageAlign = ContentAlignment.MiddleLeft Then
            Return False
        End If
        Return True
    End Function
    Sub ResetImageAlign()
        Me.ImageAlign = ContentAlignment.MiddleLeft
    End Sub

#End Region

#Region "Image"
    ''' <summary>
    ''' There is no DefaultValue attribute and no ShouldSerialize or Reset method, so the designer
    ''' has no stated default to compare this image with.
    ''' </summary>
    <Category("Content")> _
    Public Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            ' The reference is stored as given, Nothing included, and a repaint is requested even
            ' when the same image is assigned again.
            _Image = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "TextAlign"
    <DefaultValue(ContentAlignment.MiddleCenter)> _
    <Category("Appearance")> _
    Public Property TextAlign() As ContentAlignment
        Get
            Return _TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            ' Unlike ImageAlign, this repaints on every set, even when the value is unchanged.
            _TextAlign = Value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Example: TopLeft returns True and is saved, while MiddleCenter returns False and is omitted.
    ''' </summary>
    Function ShouldSerializeTextAlign() As Boolean
        If _TextAlign = ContentAlignment.MiddleCenter Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Uses the setter, which invalidates unconditionally, so a reset always queues a repaint.
    ''' </summary>
    Sub ResetTextAlign()
        Me.TextAlign = ContentAlignment.MiddleCenter
    End Sub
#End Region

#Region "CheckedBorder3D"
    <DefaultValue(False)> _
    <Category("Appearance")> _
    Public Property CheckedBorder3D() As Boolean
        Get
            Return _CheckedBorder3D
        End Get
        Set(ByVal Value As Boolean)
            ' No Invalidate here. A change shows up at the next repaint.
            _CheckedBorder3D = Value
        End Set
    End Property
    Function ShouldSerializeCheckedBorder3D() As Boolean
        If _CheckedBorder3D = False Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The setter it calls does not invalidate, so a reset does not repaint either.
    ''' </summary>
    Sub ResetCheckedBorder3D()
        Me.CheckedBorder3D = False
    End Sub
#End Region

#Region "UseCompatibleTextRendering"
    <DefaultValue(False)> _
    <Category("Appearance")> _
    Public Property UseCompatibleTextRendering() As Boolean
        Get
            Return _UseCompatibleTextRendering
        End Get
        Set(ByVal Value As Boolean)
            _UseCompatibleTextRendering = Value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' False is the default here as in the attribute. Only True is written to the designer code.
    ''' </summary>
    Function ShouldSerializeUseCompatibleTextRendering() As Boolean
        If _UseCompatibleTextRendering = False Then
            Return False
        End If
        Return True
    End Function
    Sub ResetUseCompatibleTextRendering()
        Me.UseCompatibleTextRendering = False
    End Sub
#End Region

#Region "UseVisualStyleBackColor"
    ''' <summary>
    ''' The Category and DefaultValue attributes are listed in the opposite order to other
    ''' properties, which makes no difference. False is the default, and the setter repaints on
    ''' every assignment.
    ''' </summary>
    <Category("Appearance")> _
    <DefaultValue(False)> _
    Public Property UseVisualStyleBackColor() As Boolean
        Get
            Return _UseVisualStyleBackColor
        End Get
        Set(ByVal Value As Boolean)
            _UseVisualStyleBackColor = Value
            Me.Invalidate()
        End Set
    End Property
    Function ShouldSerializeUseVisualStyleBackColor() As Boolean
        If _UseVisualStyleBackColor = False Then
            Return False
        End If
        Return True
    End Function
    Sub ResetUseVisualStyleBackColor()
        Me.UseVisualStyleBackColor = False
    End Sub
#End Region

#Region "PROPERTY ISMNEMONIC"
    ''' <summary>
    ''' With no Category attribute, the property appears under the Properties window's Misc group.
    ''' DefaultValue(True) agrees with ShouldSerializeUseMnemonic and ResetUseMnemonic.
    ''' </summary>
    <DefaultValue(True)> _
    Public Property UseMnemonic() As Boolean
        Get
            Return m_isMnemonic
        End Get
        Set(ByVal Value As Boolean)
            ' Compared through the getter before m_isMnemonic changes. Setting the same value
            ' skips the flag update, but the control still repaints below.
            If Me.UseMnemonic <> Value Then

                m_isMnemonic = Value

                ' Before a handle exists, textFormatFlags is left untouched. Only a change
                ' made after handle creation reaches it.
                If Me.IsHandleCreated Then
                    ' Reads back the value just stored, so this tests the new setting. Example:
                    ' going from True to False after the handle exists adds NoPrefix. Going back
                    ' to True while keyboard cues are hidden clears NoPrefix and leaves only
                    ' HidePrefix set of the two.
                    If Not Me.UseMnemonic Then
                        ' With mnemonics off, an ampersand is drawn literally instead of being
                        ' taken as a hot-key prefix.
                        Me.textFormatFlags = Me.textFormatFlags Or _
                           TextFormatFlags.NoPrefix
                    Else
                        ' With mnemonics on, NoPrefix and HidePrefix are cleared first, and
                        ' HidePrefix is set again when keyboard cues are hidden.
                        Me.textFormatFlags = Me.textFormatFlags And Not _
                         (TextFormatFlags.NoPrefix Or TextFormatFlags.HidePrefix)
                        ' ShowKeyboardCues is the inherited Control property that reports whether
                        ' hot-key underlines are currently to be shown.
                        If Not Me.ShowKeyboardCues Then
                            Me.textFormatFlags = Me.textFormatFlags Or _
                             TextFormatFlags.HidePrefix
                        End If
                    End If
                End If
            End If
            ' Runs whether or not the value changed.
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Saved only when mnemonics are turned off, which matches the DefaultValue of True.
    ''' </summary>
    Function ShouldSerializeUseMnemonic() As Boolean
        If Me.m_isMnemonic Then
            Return False
        End If
        Return True
    End Function
    Sub ResetUseMnemonic()
        ' Goes through the setter. If the value is already True, textFormatFlags is untouched and
        ' only a repaint is requested.
        Me.UseMnemonic = True
    End Sub
#End Region

#Region "IsDefault"
    ''' <summary>
    ''' A plain flag with a repaint. This setter does not touch any other control's IsDefault or the
    ''' form's AcceptButton.
    ''' </summary>
    <Category("Appearance"), DefaultValue(False)> _
    Public Property IsDefault() As Boolean
        Get
            Return _isDefault
        End Get
        Set(ByVal Value As Boolean)
            _isDefault = Value
            Me.Invalidate()
        End Set
    End Property
    Function ShouldSerializeIsDefault() As Boolean
        ' Saved only while True, matching DefaultValue(False).
        If Not _isDefault Then
            Return False
        End If
        Return True
    End Function
    Sub ResetIsDefault()
        Me.IsDefault = False
    End Sub
#End Region

#Region "Image List"
    ''' <summary>
    ''' The reference is stored as given. Together with ImageIndex it selects an image, but nothing
    ''' here checks that the index falls inside the list.
    ''' </summary>
    <Category("Content")> _
    Public Property ImageList() As ImageList
        Get
            Return _ImageList
        End Get
        Set(ByVal Value As ImageList)
            _ImageList = Value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' DefaultValue(0) and ShouldSerializeImageIndex agree that 0 is the default, so index 0 is
    ''' never written to the designer code.
    ''' </summary>
    <Category("Content"), DefaultValue(0)> _
    Public Property ImageIndex() As Integer
        Get
            Return _ImageIndex
        End Get
        Set(ByVal Value As Integer)
            ' There is no check against the ImageList's count. Any Int32, including a negative
            ' one, is stored.
            _ImageIndex = Value
            Me.Invalidate()
        End Set
    End Property
    Function ShouldSerializeImageIndex() As Boolean
        If _ImageIndex = 0 Then
            Return False
        End If
        Return True
    End Function
    Sub ResetImageIndex()
        Me.ImageIndex = 0
    End Sub
#End Region

#Region "Text"
    ''' <summary>
    ''' UserControl hides Text from the designer and does not save it by default. These attributes
    ''' make the overridden property visible in the Properties window and IntelliSense, bindable,
    ''' and saved. RefreshProperties.All makes the grid re-read every property after a change.
    ''' </summary>
    <Browsable(True)> _
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Bindable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <DefaultValue("Button")> _
    <Category("Content")> _
    <RefreshProperties(RefreshProperties.All)> _
    Public Overrides Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            ' Kept in _Text; the base Text is not assigned here. Nothing or an empty string is
            ' stored as given.
            _Text = Value
            Me.Invalidate()
        End Set
    End Property
    Function ShouldSerializeText() As Boolean
        ' VB string comparison treats Nothing as an empty string. A Nothing text therefore
        ' differs from "Button" and is saved.
        If _Text = "Button" Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs through the Text setter, so _Text becomes "Button" and a repaint is queued.
    ''' </summary>
    Sub ResetText()
        Me.Text = "Button"
    End Sub
#End Region

#Region "Radius"
#Region "Radius Property"

    ''' <summary>
    ''' The default is 8 in the attribute, ShouldSerializeRadius and ResetRadius. The setter accepts
    ''' any Int32, zero and negatives included, and repaints on every set.
    ''' </summary>
    <DefaultValue(8)> _
    <Category("Appearance")> _
    Public Property Radius() As Int32

        Get
            Return _Radius
        End Get
        Set(ByVal value As Int32)
            ' sets the variable
            _Radius = value
            ' redraws the control
            Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeRadius() As Boolean
        If _Radius = 8 Then
            Return False
        End If
        Return True
    End Function
    Sub ResetRadius()
        Me.Radius = 8
    End Sub
#End Region

#Region "Borderwidth"
#Region "Borderwidth Property"

    ''' <summary>
    ''' The default is 3 in the attribute, ShouldSerializeBorderwidth and ResetBorderwidth. Any
    ''' Int32 is stored unchanged.
    ''' </summary>
    <DefaultValue(3)> _
    <Category("Appearance")> _
    Public Property Borderwidth() As Int32

        Get
            Return _Borderwidth
        End Get
        Set(ByVal value As Int32)
            ' sets the variable
            _Borderwidth = value
            ' redraws the control
            Invalidate()
        End Set
    End Property
#End Region


    Function ShouldSerializeBorderwidth() As Boolean
        If _Borderwidth = 3 Then
            Return False
        End If
        Return True
    End Function
    Sub ResetBorderwidth()
        Me.Borderwidth = 3
    End Sub

#End Region

#Region "ShowFocus"
#Region "ShowFocus Property"

    ''' <summary>
    ''' The default is False. Only True is written to the designer code.
    ''' </summary>
    <DefaultValue(False)> _
    <Category("Appearance")> _
    Public Property ShowFocus() As Boolean

        Get
            Return _ShowFocus
        End Get

        Set(ByVal value As Boolean)
            _ShowFocus = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeShowFocus() As Boolean
        If Not _ShowFocus Then
            Return False
        End If
        Return True
    End Function
    Sub ResetShowFocus()
        Me.ShowFocus = False
    End Sub

#End Region

#Region "Active"
#Region "Active Property"

    ''' <summary>
    ''' The default is True, so the designer saves Active only when it has been set to False.
    ''' </summary>
    <DefaultValue(True)> _
    <Category("Appearance")> _
    Public Property Active() As Boolean

        Get
            Return _Active
        End Get
        Set(ByVal value As Boolean)
            _Active = value
            Me.Invalidate()
        End Set
    End Property
#End Region


    ''' <summary>
    ''' The test is inverted compared with ShowFocus: this returns False while _Active is True.
    ''' </summary>
    Function ShouldSerializeActive() As Boolean
        If _Active Then
            Return False
        End If
        Return True
    End Function
    Sub ResetActive()
        Me.Active = True
    End Sub
#End Region

#Region "TextDropShadow"
#Region "TextDropShadow Property"

    ''' <summary>
    ''' The default is True, mirrored by ShouldSerializeTextDropShadow, which saves the property
    ''' only when it is False.
    ''' </summary>
    <DefaultValue(True)> _
    <Category("Appearance")> _
    Public Property TextDropShadow() As Boolean

        Get
            Return _TextDropShadow
        End Get
        Set(ByVal value As Boolean)
            _TextDropShadow = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeTextDropShadow() As Boolean
        If _TextDropShadow Then
            Return False
        End If
        Return True
    End Function
    Sub ResetTextDropShadow()
        Me.TextDropShadow = True
    End Sub
#End Region

#Region "TextShadowColor"
#Region "TextShadowColor Property"

    ''' <summary>
    ''' There is no DefaultValue attribute here. The default, the named Color.Black, lives in
    ''' ShouldSerializeTextShadowColor and ResetTextShadowColor.
    ''' </summary>
    <Category("Appearance")> _
    Public Property TextShadowColor() As Color

        Get
            Return _TextShadowColor
        End Get
        Set(ByVal value As Color)

            ' sets the new color value
            _TextShadowColor = value
            Me.Invalidate()

        End Set
    End Property
#End Region

    Function ShouldSerializeTextShadowColor() As Boolean
        ' Color equality compares more than the ARGB value. Color.Black and
        ' Color.FromArgb(255, 0, 0, 0) are not equal, so a black picked as a plain ARGB value
        ' is still saved.
        Return CBool(IIf(Equals(_TextShadowColor, Color.Black), False, True))
    End Function
    ''' <summary>
    ''' Assigns the named Color.Black, exactly the value ShouldSerializeTextShadowColor compares
    ''' with, so a reset value is not saved.
    ''' </summary>
    Sub ResetTextShadowColor()
        Me.TextShadowColor = Color.Black
    End Sub
#End Region

#Region "TextDropShadowSize"
#Region "TextDropShadowSize Property"
    ''' <summary>
    ''' The default is 2 in the attribute, ShouldSerializeTextDropShadowSize and
    ''' ResetTextDropShadowSize.
    ''' </summary>
    <Category("Appearance")> _
    <DefaultValue(2)> _
    Public Property TextDropShadowSize() As Int32

        Get
            Return _TextDropShadowSize
        End Get
        Set(ByVal value As Int32)
            ' Any Int32 is stored, including zero or a negative value. No clamp is applied.
            _TextDropShadowSize = value
            ' redraws the control
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeTextDropShadowSize() As Boolean
        If _TextDropShadowSize = 2 Then
            Return False
        End If
        Return True
    End Function
    Sub ResetTextDropShadowSize()
        Me.TextDropShadowSize = 2
    End Sub
#End Region

#Region "State"

#Region "State Property"
    ' define the current ButtonState
    <DefaultValue(0)> _
    Public Property State() As States
        Get
            ' The setter stores any States value and repaints. It does not consult Enabled or the
            ' mouse position.
            Return Me._State
        End Get
        Set(ByVal value As States)
            Me._State = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Only States.Normal counts as the default and is left unsaved. Every other member is written
    ''' to the designer code.
    ''' </summary>
    Function ShouldSerializeState() As Boolean
        If _State = States.Normal Then
            Return False
        End If
        Return True
    End Function
    Sub ResetState()
        Me.State = States.Normal
    End Sub
#End Region

#Region "CurveStyle"

#Region "CornerCurveStyle Property"
    ' defines the CurveStyle
    <Editor(GetType(CornerCurveStyleEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(CornerCurveStyleConverter))> _
    <DefaultValue(15)> _
    <Category("Appearance")> _
    Public Property CurveStyle() As CornerCurveStyle
        Get
            ' The Properties window edits this value through CornerCurveStyleEditor and converts
            ' it through CornerCurveStyleConverter. ShouldSerializeCurveStyle and ResetCurveStyle
            ' treat CornerCurveStyle.All as the default.
            Return Me._CurveStyle
        End Get
        Set(ByVal value As CornerCurveStyle)
            Me._CurveStyle = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeCurveStyle() As Boolean
        If _CurveStyle = CornerCurveStyle.All Then
            Return False
        End If
        Return True
    End Function
    Sub ResetCurveStyle()
        Me.CurveStyle = CornerCurveStyle.All
    End Sub
#End Region

#Region "Modified Gradient Style Property"
    <RefreshProperties(RefreshProperties.All)> _
    <DefaultValue(2)> _
    <[ReadOnly](False)> _
    <Category("Appearance")> _
    Public Property GradientStyle() As GradientStyles
        Get
            ' RefreshProperties.All makes the Properties window re-query every property after this
            ' one changes. ReadOnly(False) keeps it editable. Vertical is the default in
            ' ShouldSerializeGradientStyle and ResetGradientStyle.
            Return Me._GradientStyle
        End Get
        Set(ByVal Value As GradientStyles)
            Me._GradientStyle = Value
            Me.Invalidate()
        End Set
    End Property

    Function ShouldSerializeGradientStyle() As Boolean
        If _GradientStyle = GradientStyles.Vertical Then
            Return False
        End If
        Return True
    End Function
    Sub ResetGradientStyle()
        Me.GradientStyle = GradientStyles.Vertical
    End Sub
#End Region

#Region "ButtonStyle Property"

    <RefreshProperties(RefreshProperties.All)> _
    <DefaultValue(1)> _
    <[ReadOnly](False)> _
    <Category("Appearance")> _
    Public Property ButtonStyle() As ButtonStyles
        Get
            ' Carries the same grid attributes as GradientStyle. RoundedCorners is the value
            ' ShouldSerializeButtonStyle and ResetButtonStyle treat as the default.
            Return Me._ButtonStyle
        End Get
        Set(ByVal value As ButtonStyles)
            Me._ButtonStyle = value
            Me.Invalidate()

        End Set
    End Property

    Function ShouldSerializeButtonStyle() As Boolean
        If _ButtonStyle = ButtonStyles.RoundedCorners Then
            Return False
        End If
        Return True
    End Function
    Sub ResetButtonStyle()
        Me.ButtonStyle = ButtonStyles.RoundedCorners
    End Sub
#End Region

#Region "LightSourcePosition Property"
    <RefreshProperties(RefreshProperties.All)> _
    <[ReadOnly](False)> _
    <Category("Appearance")> _
    <DefaultValue(0)> _
    Public Property LightSourcePosition() As eLightSourcePosition
        Get
            ' Assigning to the property name inside Get sets its return value, so this returns
            ' the field.
            LightSourcePosition = Me._LightSourcePosition
        End Get
        Set(ByVal Value As eLightSourcePosition)
            ' Carries the same refresh and read-only attributes. TopLeft is the default in
            ' ShouldSerializeLightSourcePosition and ResetLightSourcePosition.
            Me._LightSourcePosition = Value
            Me.Invalidate()
        End Set
    End Property

    Function ShouldSerializeLightSourcePosition() As Boolean
        If _LightSourcePosition = eLightSourcePosition.TopLeft Then
            Return False
        End If
        Return True
    End Function
    Sub ResetLightSourcePosition()
        Me.LightSourcePosition = eLightSourcePosition.TopLeft
    End Sub

#End Region

#Region "SmoothingMode"
#Region "Smoothing Mode Property"

    <Category("Appearance")> _
    <DefaultValue(SmoothingMode.HighQuality)> _
    Public Property SmoothingMode() As SmoothingMode
        Get
            ' The mode is only stored here and a repaint requested. HighQuality is the default in
            ' the attribute, ShouldSerializeSmoothingMode and ResetSmoothingMode.
            Return Me._SmoothingMode
        End Get
        Set(ByVal value As SmoothingMode)
            Me._SmoothingMode = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeSmoothingMode() As Boolean
        If _SmoothingMode = SmoothingMode.HighQuality Then
            Return False
        End If
        Return True
    End Function
    Sub ResetSmoothingMode()
        Me.SmoothingMode = SmoothingMode.HighQuality
    End Sub

#End Region

#Region "TextRenderingHint Property"

    <Category("Appearance")> _
    <DefaultValue(TextRenderingHint.AntiAliasGridFit)> _
    Public Property TextRenderingHint() As TextRenderingHint

        Get
            ' Stored in this class's own field. AntiAliasGridFit is the default in the attribute,
            ' ShouldSerializeTextRenderingHint and ResetTextRenderingHint.
            Return Me._TextRenderingHint
        End Get

        Set(ByVal value As TextRenderingHint)
            Me._TextRenderingHint = value
            Me.Invalidate()
        End Set
    End Property

    Function ShouldSerializeTextRenderingHint() As Boolean
        If _TextRenderingHint = TextRenderingHint.AntiAliasGridFit Then
            Return False
        End If
        Return True
    End Function
    Sub ResetTextRenderingHint()
        Me.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
    End Sub
#End Region

#Region "ControlColors"

#Region "Normal state Properties"
#Region "NormalBorderColor Property"
    ' defines the NormalBorderColor
    <Category("Appearance")> _
    Public Property NormalBorderColor() As Color
        Get
            ' There is no DefaultValue attribute. The default, the named Color.Black, is carried
            ' by ShouldSerializeNormalBorderColor and ResetNormalBorderColor.
            Return Me._NormalBorderColor
        End Get
        Set(ByVal value As Color)
            Me._NormalBorderColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeNormalBorderColor() As Boolean
        ' As with TextShadowColor, only the named Color.Black counts as the default. An ARGB
        ' black with the same components is saved.
        Return CBool(IIf(Equals(_NormalBorderColor, Color.Black), False, True))
    End Function
    Sub ResetNormalBorderColor()
        Me.NormalBorderColor = Color.Black
    End Sub

#Region "NormalColorA Property"

    <Category("Appearance")> _
    Public Property NormalColorA() As Color
        Get
            Return Me._NormalColorA
        End Get
        Set(ByVal value As Color)
            Me._NormalColorA = value
            Me.Invalidate()
        End Set
    End Property
#End Region
    Function ShouldSerializeNormalColorA() As Boolean
        ' The default is opaque red 50, green 50, blue 196. HoverColorB uses this same value,
        ' and HoverColorA uses NormalColorB's value of 96, 96, 255, so the hover gradient runs
        ' the other way round.
        Return CBool(IIf(Equals(_NormalColorA, Color.FromArgb(255, 50, 50, 196)), False, True))
    End Function
    ''' <summary>
    ''' The designer looks for a method named ResetNormalColorA. That is the private method below,
    ''' which reflection finds even though it is Private, and it forwards here. This public method
    ''' can also be called directly from code.
    ''' </summary>
    Sub ResetNormalNormalColorA()
        Me.NormalColorA = System.Drawing.Color.FromArgb(CType(255, Byte), CType(50, Byte), CType(50, Byte), CType(196, Byte))
    End Sub
    ''' <summary>
    ''' Named to the ResetX convention so the Properties window can offer Reset for NormalColorA. It
    ''' holds no logic of its own.
    ''' </summary>
    Private Sub ResetNormalColorA()
        ResetNormalNormalColorA()
    End Sub

#Region "NormalColorB Property"
    <Category("Appearance")> _
    Public Property NormalColorB() As Color
        Get
            Return Me._NormalColorB
        End Get
        Set(ByVal value As Color)

            Me._NormalColorB = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeNormalColorB() As Boolean
        ' Example: a colour loaded from designer code as Color.FromArgb(255, 96, 96, 255) is
        ' unnamed, like this default, so Equals returns True and nothing is saved. IIf evaluates
        ' both branch values before choosing, and both are constants here.
        Return CBool(IIf(Equals(_NormalColorB, Color.FromArgb(255, 96, 96, 255)), False, True))
    End Function
    Sub ResetNormalNormalColorB()
        Me.NormalColorB = System.Drawing.Color.FromArgb(CType(255, Byte), CType(96, Byte), CType(96, Byte), CType(255, Byte))
    End Sub
    ''' <summary>
    ''' The same forwarding pattern as ResetNormalColorA: the convention-named private method
    ''' delegates to the public one.
    ''' </summary>
    Private Sub ResetNormalColorB()
        ResetNormalNormalColorB()
    End Sub

#End Region


#Region "Hover state Properties"
#Region "HoverBorderColor Property"

    <Category("Appearance")> _
    Public Property HoverBorderColor() As Color
        Get
            Return Me._HoverBorderColor
        End Get
        Set(ByVal value As Color)
            Me._HoverBorderColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeHoverBorderColor() As Boolean
        ' The default hover border is opaque red 255, green 255, blue 0.
        Return CBool(IIf(Equals(_HoverBorderColor, Color.FromArgb(255, 255, 255, 0)), False, True))
    End Function
    ''' <summary>
    ''' FromArgb produces an unnamed colour, exactly what ShouldSerializeHoverBorderColor compares
    ''' with, so a reset value is not saved.
    ''' </summary>
    Sub ResetHoverBorderColor()
        Me.HoverBorderColor = Color.FromArgb(255, 255, 255, 0)
    End Sub

#Region "HoverColorA Property"

    <Category("Appearance")> _
    Public Property HoverColorA() As Color
        Get
            Return Me._HoverColorA
        End Get
        Set(ByVal value As Color)
            Me._HoverColorA = value
            Me.Invalidate()
        End Set
    End Property
#End Region
    Function ShouldSerializeHoverColorA() As Boolean
        Return CBool(IIf(Equals(_HoverColorA, Color.FromArgb(255, 96, 96, 255)), False, True))
    End Function
    Sub ResetHoverHoverColorA()
        Me.HoverColorA = System.Drawing.Color.FromArgb(CType(255, Byte), CType(96, Byte), CType(96, Byte), CType(255, Byte))
    End Sub
    ''' <summary>
    ''' A convention-named private forwarder, so the designer's Reset for HoverColorA reaches
    ''' ResetHoverHoverColorA.
    ''' </summary>
    Private Sub ResetHoverColorA()
        ResetHoverHoverColorA()
    End Sub
#Region "HoverColorB Property"

    <Category("Appearance")> _
    Public Property HoverColorB() As Color
        Get
            Return Me._HoverColorB
        End Get
        Set(ByVal value As Color)
            Me._HoverColorB = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeHoverColorB() As Boolean
        ' Reads through the property rather than the field. The getter returns the field
        ' unchanged, so the result is the same.
        Return CBool(IIf(Equals(Me.HoverColorB, Color.FromArgb(255, 50, 50, 196)), False, True))
    End Function
    Sub ResetHoverHoverColorB()
        Me.HoverColorB = System.Drawing.Color.FromArgb(CType(255, Byte), CType(50, Byte), CType(50, Byte), CType(196, Byte))
    End Sub
    ''' <summary>
    ''' A convention-named private forwarder for HoverColorB, as with the other colour Reset
    ''' methods.
    ''' </summary>
    Private Sub ResetHoverColorB()
        ResetHoverHoverColorB()
    End Sub
#Region "HoverForeColor Property"

    ''' <summary>
    ''' Unlike HoverBorderColor, HoverColorA and HoverColorB, this colour has no DefaultValue
    ''' attribute and no ShouldSerialize or Reset method.
    ''' </summary>
    <Category("Appearance")> _
    Public Property HoverForeColor() As Color
        Get
            Return Me._HoverForeColor
        End Get
        Set(ByVal value As Color)
            Me._HoverForeColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region
#Region "Disabled state Properties"
#Region "DisabledBorderColor Property"

    ''' <summary>
    ''' None of the four Disabled colour properties has a DefaultValue attribute or ShouldSerialize
    ''' and Reset methods. Each setter only stores the colour and repaints.
    ''' </summary>
    <Category("Appearance")> _
    Public Property DisabledBorderColor() As Color
        Get
            Return Me._DisabledBorderColor
        End Get
        Set(ByVal value As Color)
            Me._DisabledBorderColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "DisabledColorA Property"

    <Category("Appearance")> _
    Public Property DisabledColorA() As Color
        Get
            Return Me._DisabledColorA
        End Get
        Set(ByVal value As Color)
            Me._DisabledColorA = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "DisabledColorB Property"
    ' defines the DisabledColorB
    <Category("Appearance")> _
    Public Property DisabledColorB() As Color
        Get
            Return Me._DisabledColorB
        End Get
        Set(ByVal value As Color)
            Me._DisabledColorB = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "DisabledForeColor Property"

    <Category("Appearance")> _
    Public Property DisabledForeColor() As Color
        Get
            Return Me._DisabledForeColor
        End Get
        Set(ByVal value As Color)
            Me._DisabledForeColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region


#Region "Clicked state Properites"
#Region "ClickedBorderColor Property"

    ''' <summary>
    ''' The four Clicked colour properties follow the same pattern as the Disabled ones, with no
    ''' designer default of any kind.
    ''' </summary>
    <Category("Appearance")> _
    Public Property ClickedBorderColor() As Color
        Get
            Return Me._ClickedBorderColor
        End Get
        Set(ByVal value As Color)
            Me._ClickedBorderColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "ClickedColorA Property"

    <Category("Appearance")> _
    Public Property ClickedColorA() As Color
        Get
            Return Me._ClickedColorA
        End Get
        Set(ByVal value As Color)
            Me._ClickedColorA = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "ClickedColorB Property"

    <Category("Appearance")> _
    Public Property ClickedColorB() As Color
        Get
            Return Me._ClickedColorB
        End Get
        Set(ByVal value As Color)
            Me._ClickedColorB = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "ClickedForeColor Property"
    ' defines the ClickedForeColor
    <Category("Appearance")> _
    Public Property ClickedForeColor() As Color
        Get
            Return Me._ClickedForeColor
        End Get
        Set(ByVal value As Color)
            Me._ClickedForeColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region

#Region "Focused state Properties"
#Region "FocusBorderColor Property"

    ''' <summary>
    ''' The default comes from ShouldSerializeFocusBorderColor and ResetFocusBorderColor rather than
    ''' from an attribute.
    ''' </summary>
    <Category("Appearance")> _
    Public Property FocusBorderColor() As Color
        Get
            Return Me._FocusBorderColor
        End Get
        Set(ByVal value As Color)
            Me._FocusBorderColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region
    Function ShouldSerializeFocusBorderColor() As Boolean
        ' The default focus border is opaque grey at 48, 48, 48. It is read through the
        ' property, which returns the field unchanged.
        Return CBool(IIf(Equals(Me.FocusBorderColor, Color.FromArgb(255, 48, 48, 48)), False, True))
    End Function
    Sub ResetFocusBorderColor()
        Me.FocusBorderColor = Color.FromArgb(255, 48, 48, 48)
    End Sub

#End Region

#End Region

#Region "BackgroundImageAlign"
    ''' <summary>
    ''' MiddleLeft is the default in the attribute, ShouldSerializeBackgroundImageAlign and
    ''' ResetBackgroundImageAlign.
    ''' </summary>
    <DefaultValue(ContentAlignment.MiddleLeft)> _
    <Category("Appearance")> _
    Public Property BackgroundImageAlign() As ContentAlignment
        Get
            Return _BackgroundImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _BackgroundImageAlign = value
            Me.Invalidate()
        End Set
    End Property
    Function ShouldSerializeBackgroundImageAlign() As Boolean
        If _BackgroundImageAlign = ContentAlignment.MiddleLeft Then
            Return False
        End If
        Return True
    End Function
    Sub ResetBackgroundImageAlign()
        Me.BackgroundImageAlign = ContentAlignment.MiddleLeft
    End Sub
#End Region

#Region "BackImage"
    ''' <summary>
    ''' Held in its own field. This setter neither sets nor reads the inherited BackgroundImage.
    ''' </summary>
    <Category("Appearance")> _
    Public Property BackImage() As Image

        Get
            Return Me._BackImage
        End Get
        Set(ByVal value As Image)
            _BackImage = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "CheckBox Properties"
    ''' <summary>
    ''' Listed under Data. The default of False comes from the attribute alone, since there is no
    ''' ShouldSerialize or Reset method. Example: on an unchecked button, setting True stores it,
    ''' runs CheckChecking, stores it again, raises CheckChanged and repaints. Setting True a second
    ''' time does nothing.
    ''' </summary>
    <DefaultValue(False)> _
    <Category("Data")> _
    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)

            ' Only a real change goes through. Assigning the current value raises no
            ' CheckChanged and does not repaint.
            If Me._Checked.Equals(value) = False Then
                ' Stored before CheckChecking runs, so that it sees the new state.
                Me._Checked = value
                CheckChecking()
                ' Stored again after CheckChecking. Whatever that call did to _Checked, the
                ' value the caller asked for is the one held when CheckChanged fires.
                Me._Checked = value
                ' Raised once the field is final, so a handler that reads Checked gets the new
                ' value.
                RaiseEvent CheckChanged(Me, EventArgs.Empty)
                ' Requested after the event, so every handler has already run by the time the
                ' repaint is queued.
                Me.Invalidate()
            End If
        End Set
    End Property

#Region "CheckedBorderColor Property"

    ''' <summary>
    ''' None of the four Checked colour properties has a designer default. Each setter stores the
    ''' colour and repaints.
    ''' </summary>
    <Category("Appearance")> _
    Public Property CheckedBorderColor() As Color
        Get
            Return Me._CheckedBorderColor
        End Get
        Set(ByVal value As Color)
            Me._CheckedBorderColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "CheckedColorA Property"

    <Category("Appearance")> _
    Public Property CheckedColorA() As Color
        Get
            Return Me._CheckedColorA
        End Get
        Set(ByVal value As Color)
            Me._CheckedColorA = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "CheckedColorB Property"
    ' defines the CheckedColorB
    <Category("Appearance")> _
    Public Property CheckedColorB() As Color
        Get
            Return Me._CheckedColorB
        End Get
        Set(ByVal value As Color)
            Me._CheckedColorB = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "CheckedForeColor Property"
    ' defines the CheckedForeColor
    <Category("Appearance")> _
    Public Property CheckedForeColor() As Color
        Get
            Return Me._CheckedForeColor
        End Get
        Set(ByVal value As Color)
            Me._CheckedForeColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' MiddleLeft is the default in the attribute, ShouldSerializeCheckedImageAlign and
    ''' ResetCheckedImageAlign.
    ''' </summary>
    <DefaultValue(ContentAlignment.MiddleLeft)> _
    <Category("Appearance")> _
    Public Property CheckedImageAlign() As ContentAlignment
        Get
            Return _CheckedImageAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            _CheckedImageAlign = Value
            Me.Invalidate()
        End Set
    End Property

    Function ShouldSerializeCheckedImageAlign() As Boolean
        If _CheckedImageAlign = ContentAlignment.MiddleLeft Then
            Return False
        End If
        Return True
    End Function
    Sub ResetCheckedImageAlign()
        Me.CheckedImageAlign = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' Stored as given, Nothing included, with no designer default.
    ''' </summary>
    <Category("Content")> _
    Public Property CheckedImage() As Image
        Get
            Return _CheckedImage
        End Get
        Set(ByVal Value As Image)
            _CheckedImage = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' With no Category attribute, this property is listed under Misc. Example: with the button on
    ''' a form, assigning a Panel moves the button into the panel's Controls. Assigning the same
    ''' Panel again skips Add and only stores the value and repaints.
    ''' </summary>
    Public Property RadioButtonGroup() As Control
        Get
            Return Me._RadioButtonGroup
        End Get
        Set(ByVal Value As Control)
            ' Setting a group makes it this button's container: Controls.Add moves the button
            ' out of its current parent. A group that already holds the button is left as it
            ' is.
            If Not Value Is Nothing AndAlso Not Value.Controls.Contains(Me) Then
                Value.Controls.Add(Me)
            End If
            ' Nothing is stored as given and leaves the button in whatever parent it already
            ' has.
            Me._RadioButtonGroup = Value
            Me.Invalidate()
        End Set
    End Property


#End Region

#Region "ChromeEffect"
#Region "ChromeEffect Property"

    ''' <summary>
    ''' The default is False, and only True is written to the designer code.
    ''' </summary>
    <DefaultValue(False)> _
    <Category("Appearance")> _
    Public Property ChromeEffect() As Boolean

        Get
            Return _ChromeEffect
        End Get
        Set(ByVal value As Boolean)
            _ChromeEffect = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeChromeEffect() As Boolean
        If Not _ChromeEffect Then
            Return False
        End If
        Return True
    End Function
    Sub ResetChromeEffect()
        Me.ChromeEffect = False
    End Sub

#End Region

#Region "ChromeLightIntensity"
#Region "ChromeLightBaseColor Property"

    ''' <summary>
    ''' There is no DefaultValue attribute. The default is defined by
    ''' ShouldSerializeChromeLightBaseColor and ResetChromeLightBaseColor.
    ''' </summary>
    <Category("Appearance")> _
    Public Property ChromeLightBaseColor() As Color
        Get
            Return _ChromeLightBaseColor
        End Get
        Set(ByVal value As Color)
            ' sets the new color value
            _ChromeLightBaseColor = value

            Me.Invalidate()
        End Set
    End Property
#End Region

    Function ShouldSerializeChromeLightBaseColor() As Boolean
        ' The three-argument overload sets alpha to 255, so the default is 255, 255, 255, 10
        ' in ARGB order. The = operator on Color uses the same equality as Equals.
        If _ChromeLightBaseColor = Color.FromArgb(255, 255, 10) Then
            Return False
        End If
        Return True
    End Function
    Sub ResetChromeLightBaseColor()
        Me.ChromeLightBaseColor = Color.FromArgb(255, 255, 10)
    End Sub

#End Region

#Region "ChromeIntensity Property"
    ''' <summary>
    ''' There is no ShouldSerialize or Reset method, so DefaultValue(20) alone tells the
    ''' designer the default. Any Int32 is accepted, with no range check.
    ''' </summary>
    <Category("Appearance")> _
    <DefaultValue(20)> _
    Public Property ChromeIntensity() As Int32
        Get
            Return _ChromeIntensity
        End Get
        Set(ByVal Value As Int32)
            ' sets the new intensity value
            _ChromeIntensity = Value

            Me.Invalidate()

        End Set
    End Property
#End Region

#Region "BorderStyle"
    ''' <summary>
    ''' Kept in this class's own field with None as the default. MyBase.BorderStyle is neither set
    ''' nor read here, and there is no ShouldSerialize or Reset method.
    ''' </summary>
    <DefaultValue(BorderStyle.None)> _
    <Category("Appearance")> _
    Public Property BorderStyle() As BorderStyle
        Get
            Return Me._BorderStyle
        End Get

        Set(ByVal value As BorderStyle)
            Me._BorderStyle = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "StringFormat Property"

    ''' <summary>
    ''' There is no ShouldSerialize or Reset method for this property, so the designer relies on
    ''' DefaultValue(4) alone.
    ''' </summary>
    <Category("Appearance")> _
    <TypeConverter(GetType(StringFormatsConverter))> _
    <Editor(GetType(StringFormatsEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DefaultValue(4)> _
    Public Property StringFormatFlag() As StringFormats

        Get
            ' Returns the stored value. HotKeyFmt is rebuilt only by the setter, so it reflects
            ' this value only once an assignment has been made.
            Return Me._StringFormatFlag
        End Get

        Set(ByVal value As StringFormats)
            Me._StringFormatFlag = value
            ' A new StringFormat is built on every set. The StringFormats value is cast to
            ' StringFormatFlags by its number, so each member must carry the matching flag
            ' bits.
            Me.HotKeyFmt = New StringFormat(CType(Me._StringFormatFlag, StringFormatFlags))
            Invalidate()
        End Set
    End Property
#End Region

#Region "Dialogresult"
    Public Property DialogResult() As DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return _DialogResult
        End Get
        Set(ByVal value As DialogResult)
            ' Not repainted, because the value does not affect drawing. It is only exposed
            ' through IButtonControl.
            _DialogResult = value
        End Set
    End Property
#End Region

#Region "ControlStyle"
#Region "ControlStyle Property"
    ''' <summary>
    ''' DefaultValue(0) is the only default information, as there is no ShouldSerialize or Reset
    ''' method. The setter repaints on every assignment.
    ''' </summary>
    <Category("Appearance")> _
    <DefaultValue(0)> _
    Public Property ControlStyle() As eControlStyle
        Get
            Return Me._ControlStyle
        End Get
        Set(value As eControlStyle)
            Me._ControlStyle = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region

#Region "ForeColor"
    ''' <summary>
    ''' This override carries no DefaultValue attribute and has no ShouldSerialize or Reset method.
    ''' </summary>
    <Category("Appearance")> _
    Public Overrides Property ForeColor() As Color
        Get
            Return Me._ForeColor
        End Get

        Set(ByVal value As Color)
            ' Kept in this class's own field. MyBase.ForeColor is neither set nor read here,
            ' and this setter raises no ForeColorChanged.
            Me._ForeColor = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region

End Class
