Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region "Public Enumerations"
    ''' <param name="Button">Button</param>
    ''' <param name="RadioButton">RadioButton</param>
    ''' <param name="CheckBox">CheckBox</param>
    <System.Flags()> Public Enum eControlStyle As Integer
        ''' <summary>
        ''' Button is zero, so HasFlag(Button) is always True. Test for Button with = instead.
        ''' </summary>
        Button = 0
        RadioButton = 1
        CheckBox = 2
    End Enum

    ''' <param name="Over">The mouse is over the button</param>
    ''' <param name="Down">The button is clicked</param>
    ''' <param name="Up">The button is not clicked</param>
    ''' <param name="None">The mouse is not over the button</param>
    Public Enum eMouseDrawState As Integer
        ''' <summary>
        ''' Over is zero, so an unassigned field of this type starts as Over rather than None.
        ''' </summary>
        Over = 0
        Down = 1
        Up = 2
        None = 3
    End Enum

    ''' <param name="TopLeft"> The source of light is direct from the top left </param>
    ''' <param name="TopRight"> The source of light is direct from the top right </param>
    ''' <param name="BottomLeft"> The source of light is direct from the bottom left </param>
    ''' <param name="BottomRight"> The source of light is direct from the bottom right </param>
    <System.Flags()> Public Enum eLightSourcePosition As Integer
        ''' <summary>
        ''' TopLeft is zero, so it is the default for an unassigned field of this type.
        ''' </summary>
        TopLeft = 0
        TopRight = 1
        BottomLeft = 2
        ''' <summary>
        ''' BottomRight (3) equals TopRight Or BottomLeft, so combining positions reads as
        ''' BottomRight. Set only one position at a time.
        ''' </summary>
        BottomRight = 3
    End Enum

    ''' <param name="Normal">The normal state is displayed</param>
    ''' <param name="MouseOver">The mouse is over the Graphicsbutton</param>
    ''' <param name="Clicked">The button is clicked</param>
    <Flags()> Public Enum States As Integer
        ''' <summary>
        ''' Normal is zero, so HasFlag(Normal) is always True. MouseOver Or Clicked gives 3, which
        ''' has no name.
        ''' </summary>
        Normal = 0
        MouseOver = 1
        Clicked = 2
    End Enum

    ''' <param name="None"> Default state for Format string </param>
    ''' <param name="DirectionRightToLeft"> Specifies that character output is from right to left rather than left to right </param>
    ''' <param name="DirectionVertical"> Specifies that text is oriented vertically </param>
    ''' <param name="FitBlackBox"> Specifies that the text will always be fitted into Me.ClientRectangle but that the text very well can exceed Me.ClientRectangle.  If StringFormats.NoClip is also set then no clipping will not occur </param>
    ''' <param name="DisplayFormatControl"> Specifies that Unicode format control characters are to draw because normally those are not listed </param>
    ''' <param name="NoFontFallback"> By default, a replacement font is used to display characters not supported by the requested font. Specifying this flag disables font fallback.  The rendering of unsupported characters is undefined. Standard GDI functionality is not guaranteed with NoFontFallBack or Unicode control characters do to this change. This flag must be set by the user if the CharacterRange array has more than one item in it </param>
    ''' <param name="MeasureTrailingSpaces"> Specifies that the stringformat object must be include all spaces at the end of the string.  By default the stringformat will exclude the last space </param>
    ''' <param name="NoWrap">Specifies that wrapping of text to the next line is disabled. However, setting the LineLimit flag implicitly disables wrapping, even if the NoWrap flag is not set. By default, text wrapping is used and lines end with a trialing space if the text continues to the next line</param>
    ''' <param name="LineLimit">Specifies that only entire lines are laid out in the formatting rectangle. By default, layout and text wrapping is still allowed vertically and the bottom of the last line is aligned with the bottom of the formatting rectangle</param>
    ''' <param name="NoClip">Specifies that characters overhanging the formatting rectangle drawn and that text that doesn't fit within the margin is not clipped. This is mostly used with Rotation, DirectionVertical and DirectionRightToLeft </param>
    <Flags()> Public Enum StringFormats As Integer
        ''' <summary>
        ''' Each value equals the System.Drawing.StringFormatFlags member of the same name, so a
        ''' cast between the two types keeps its meaning. Renumbering any value breaks that match.
        ''' </summary>
        None = 0
        DirectionRightToLeft = 1
        DirectionVertical = 2
        FitBlackBox = 4
        DisplayFormatControl = &H20
        NoFontFallback = &H400
        MeasureTrailingSpaces = &H800
        NoWrap = &H1000
        LineLimit = &H2000
        NoClip = &H4000
    End Enum
#End Region
End Class
