Option Strict On
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions
Imports RentaZa
Imports RentaZa.Maths
Imports RentaZa.ImageRoutines
Imports RentaZa.Images
Imports RentaZa.GDI

Partial Public Class SpecialButton
    Inherits System.Windows.Forms.UserControl

#Region "-> Generic Members -------------------------------------------------------"

    ''' <summary>defines the drawing status of the button.</summary>
    <Flags()> Public Enum States
        ''' <summary>
        ''' The implicit values are 0, 1 and 2, so Normal is zero. A test with HasFlag(Normal)
        ''' is always true, and MouseOver Or Clicked gives 3, which has no name.
        ''' </summary>
        Normal
        MouseOver
        Clicked
    End Enum

    ''' <summary>defines the color gradient possibilities of the background space.</summary>
    <Flags()> Public Enum GradientStyles
        ''' <summary>
        ''' The values run 0 to 5 in sequence and are meant to be used one at a time.
        ''' </summary>
        None
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
        GradientPath
        Normal = Vertical
        Half = Vertical
    End Enum

    Public Enum eMouseDrawState
        Over
        Down
        Up
        None
    End Enum


    ''' <summary>defines the corners of the button you want to show rounded.</summary>
    <Flags()> Public Enum CornerCurveStyle
        ''' <summary>
        ''' The implicit values 0 to 15 form a bit mask in which TopLeft is 1, TopRight 2,
        ''' BottomLeft 4 and BottomRight 8. Each combined name equals the Or of its parts, for
        ''' example TopLeft_BottomLeft = 1 Or 4 = 5. Inserting or reordering a member breaks
        ''' this.
        ''' </summary>
        None
        TopLeft
        TopRight
        TopLeft_TopRight
        BottomLeft
        TopLeft_BottomLeft
        TopRight_BottomLeft
        TopLeft_TopRight_BottomLeft
        BottomRight
        BottomRight_TopLeft
        BottomRight_TopRight
        BottomRight_TopLeft_TopRight
        BottomRight_BottomLeft
        BottomRight_TopLeft_BottomLeft
        BottomRight_TopRight_BottomLeft
        All
    End Enum

    ''' <summary>Some special effect, adding special Glass effect on top.</summary>
    <Flags()> Public Enum ButtonStyles As Integer
        '* Simple Rectangle.
        Rectangle = 0
        ''' <summary>
        ''' These values run in sequence and are not separate bits. Or-ing two styles yields
        ''' another style, for example RoundedCorners Or ThreeLines3D = 3 = TwoPixelSingle3D.
        ''' </summary>
        RoundedCorners = 1
        ThreeLines3D = 2
        TwoPixelSingle3D = 3
        Glass = 4
        SimpleGlass = 5
        Chrome = 6  ' Chrome button style
        RoundrRect = RoundedCorners
        badgeButton = Rectangle
        Standard = Rectangle
        Button = Rectangle
        Rectangular = Rectangle
        Style1 = Rectangle
    End Enum

    <Flags()> Public Enum eControlStyle
        Button
        RadioButton
        CheckBox
        CheckableButton = RadioButton
        Toggle = CheckBox
        BorderColorable = Button
        Image = Button
        Flat = Button
        BasicOpaque = Button
    End Enum

    <Flags()> Public Enum StringFormats As Integer
        ''' <summary>
        ''' Each value equals the StringFormatFlags member of the same name, so a combination
        ''' can be cast straight to StringFormatFlags. Any new member must keep the matching
        ''' value.
        ''' </summary>
        None = 0
        DirectionRightToLeft = 1
        DirectionVertical = 2
        FitBlackBox = 4
        DisplayFormatControl = 32
        NoFontFallback = 1024
        MeasureTrailingSpaces = 2048
        NoWrap = 4096
        LineLimit = 8192
        NoClip = 16384
    End Enum

    <Flags()> Public Enum eLightSourcePosition As Integer
        ''' <summary>
        ''' The implicit order gives TopLeft 0 through BottomRight 3, and the values are meant
        ''' to be used one at a time.
        ''' </summary>
        TopLeft = 0
        TopRight = 1
        BottomLeft = 2
        BottomRight = 3
    End Enum

    Public Delegate Sub CheckChangedEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub MouseDoubleClickDelegate(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)


#End Region


    Partial Friend Class StringFormatEditorDialog
        Inherits System.Windows.Forms.Form

#Region " -> Windows Form Designer generated code "

        Friend WithEvents btnCancel As Button
        Friend WithEvents rDirectionRightToLeft As CheckBox
        Friend WithEvents rDirectionVertical As CheckBox
        Friend WithEvents rDisplayFormatControl As CheckBox
        Friend WithEvents rNoFontFallback As CheckBox
        Friend WithEvents rNoWrap As CheckBox
        Friend WithEvents rLineLimit As CheckBox
        Friend WithEvents rNoClip As CheckBox
        Friend WithEvents rFitBlackBox As CheckBox
        Friend WithEvents rMeasureTrailingSpaces As CheckBox
        Friend WithEvents lblHeader As Label
        Friend WithEvents ToolTip1 As ToolTip
#End Region
    End Class
End Class

    Public Class XPTabPage
        Inherits TabPage
        Private Shared _isXP As Boolean = False

        'check for xp
        Shared Sub New()
            ' This runs once per type, so every XPTabPage shares one result for the life of the
            ' process.
            Dim os As OperatingSystem = Environment.OSVersion
            If os.Platform = PlatformID.Win32NT AndAlso (os.Version.Major > 5 OrElse (os.Version.Major = 5 AndAlso os.Version.Minor > 0)) Then
                _isXP = True
            End If
            os = Nothing
        End Sub

        'Override for backcolor
        Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
            If _isXP AndAlso XPTabPage.IsThemeActive() Then
                ' OpenThemeData is declared Unicode because the class list is passed as a wide
                ' string.
                Dim myTheme As IntPtr = XPTabPage.OpenThemeData(Me.Handle, "Tab")
                ' The rectangle starts at the client origin, so its width and height also serve as
                ' the right and bottom edges, and it is passed as both the draw and the clip rectangle.
                Dim r As Rectangle = New Rectangle(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
                ' The Graphics object must not be drawn on until ReleaseHdc hands the device
                ' context back.
                Dim pDC As IntPtr = pevent.Graphics.GetHdc
                XPTabPage.DrawThemeBackground(myTheme, pDC, 10, 1, r, r)
                pevent.Graphics.ReleaseHdc(pDC)
                ' The theme handle is opened and closed on every paint, so no handle is kept
                ' between paints.
                XPTabPage.CloseThemeData(myTheme)
            Else
                MyBase.OnPaintBackground(pevent)
            End If
        End Sub

#Region " -> XP Support functions "

        ''' <summary>
        ''' Checks the current operating system for an active XP Theme
        ''' </summary>
        ''' <returns>True if theme is active or false if inactive</returns>
        ''' <remarks></remarks>
        Private Declare Auto Function IsThemeActive Lib "uxtheme" () As Boolean

        ''' <summary>
        ''' Draws theme background
        ''' </summary>
        ''' <param name="hTheme">Pointer to opened theme</param>
        ''' <param name="hDc">Pointer to device content</param>
        ''' <param name="iPartID">part id</param>
        ''' <param name="iStateID">state id</param>
        ''' <param name="pRect">Reference to rectangle</param>
        ''' <param name="pClipRect">Pointer to clipping rectangle</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Declare Auto Function DrawThemeBackground Lib "uxtheme" (ByVal hTheme As IntPtr, ByVal hDc As IntPtr, ByVal iPartID As Integer, ByVal iStateID As Integer, ByRef pRect As Rectangle, ByRef pClipRect As Rectangle) As Integer

        ''' <summary>
        ''' Opens a theme
        ''' </summary>
        ''' <param name="hwnd">handle to owner window</param>
        ''' <param name="pszClassList">Class list</param>
        ''' <returns>Pointer to theme handle</returns>
        ''' <remarks></remarks>
        Private Declare Unicode Function OpenThemeData Lib "uxtheme" (ByVal hwnd As IntPtr, ByVal pszClassList As String) As IntPtr

        ''' <summary>
        ''' Closes theme
        ''' </summary>
        ''' <param name="hTheme">handle to theme</param>
        ''' <returns>Return of close value</returns>
        ''' <remarks></remarks>
        Private Declare Auto Function CloseThemeData Lib "uxtheme" (ByVal hTheme As IntPtr) As IntPtr


#End Region

    End Class


#Region " -> Class to hold the design stages and the items shown "

Public Enum enumSpecialButtonDesignStages
    Disabled
    Normal
    Checked
    Focused
    Hover
    Clicked
    None
End Enum

#End Region
