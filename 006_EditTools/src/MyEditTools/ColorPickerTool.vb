' A color picker tool that reads the cell under the mouse on the canvas page. A left press copies
' that cell's foreground color into the paint settings, and a right press copies its background
' color. Mouse movement inside the page changes no settings and only previews. For each accepted
' event, any value the event did not take is read from the same cell. The tool then updates its
' own swatches, color labels and character image, and invalidates itself so the toolbox redraws.
Imports System.Drawing.Drawing2D
Imports ANSI_Editor
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport

Namespace MyEditTools
Public Class ColorPickerTool

    Private Const _ID As String = "{D39477D5-1BD4-417B-9B87-2BE1CF588649}"
    Public Overrides ReadOnly Property ID() As String
        Get
            Return _ID
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        ToolboxIcon = My.Resources.toolsColorPicker
        ToolLabel = "Color Picker"
        DefaultToolCursor = GlobalSupport_Media.CreateCursor(My.Resources.toolsColorPickerCursor, 7, 19)
        Priority = 60
    End Sub

    ''' <summary>
    ''' Stacks the character caption, code label and image box in one column at the toolbox's right
    ''' side.
    ''' </summary>
    Public Overrides Sub GlobalInit()
        lblCPChar.Top = 0
        lblCPChar.Left = 205
        lChar.Top = 25
        lChar.Left = 205
        cpChar.Top = 55
        cpChar.Left = 210
    End Sub

    Public Overrides Sub MouseEventHandler(ByVal sender As System.Object, ByVal evtType As Integer, ByVal pos As System.Drawing.Point, ByVal button As System.Windows.Forms.MouseButtons, ByVal c As ANSI_Editor.IScreenCharPage, ByRef s As ANSI_Editor.IPaintSettings)
        Dim MvEvt As MouseAction = CType(evtType, MouseAction)
        Dim Can As ICanvas = CType(sender, ICanvas)
        ' Converts the pixel position to a cell column by removing the scroll offset and dividing
        ' by cell width, e.g. pos.X 100, AutoScrollPos.X -20, width 8 gives 120/8 = 15; Floor
        ' keeps positions left of the page negative, so the bounds check rejects them.
        Dim X As Long = Math.Floor((pos.X - Can.AutoScrollPos.X) / Can.FontSize.Width)
        Dim Y As Long = Math.Floor((pos.Y - Can.AutoScrollPos.Y) / Can.FontSize.Height)
        Dim OK As Boolean = False
        Dim fc As Short
        Dim bc As Short
        Dim ch As Short
        Select Case MvEvt
            Case MouseAction.PRESS
                Select Case button
                    Case MouseButtons.Left
                        ' Foreground
                        If Y > -1 And Y < Can.PageSize.Height And X > -1 And X < Can.PageSize.Width Then
                            fc = Can.Scr.ScreenChar(X, Y).ForeColor
                            ' -1 marks a value this press did not set; the block below fills it
                            ' from the same cell so the preview always shows all three.
                            bc = -1
                            ch = -1
                            ' Set fore color
                            s.ForeColor = fc
                            OK = True
                        End If
                    Case MouseButtons.Right
                        ' Background
                        If Y > -1 And Y < Can.PageSize.Height And X > -1 And X < Can.PageSize.Width Then
                            bc = Can.Scr.ScreenChar(X, Y).BackColor
                            fc = -1
                            ch = -1
                            ' Set back color
                            s.BackColor = bc
                            OK = True
                        End If
                End Select
            Case MouseAction.MOVE
                If Y > -1 And Y < Can.PageSize.Height And X > -1 And X < Can.PageSize.Width Then
                    fc = -1
                    bc = -1
                    ch = -1
                    OK = True
                End If
            Case MouseAction.RELEASE
        End Select

        ' OK is only set inside the bounds checks, so X and Y are valid page cells here; a release
        ' or another button leaves OK False and nothing changes.
        If OK Then
            If fc = -1 Then fc = Can.Scr.ScreenChar(X, Y).ForeColor
            If bc = -1 Then bc = Can.Scr.ScreenChar(X, Y).BackColor
            If ch = -1 Then ch = Can.Scr.ScreenChar(X, Y).DosChar

            ' Preview colors / char for left toolbox
            cpBack.BackColor = Can.CustomPal(bc)
            cpFore.BackColor = Can.CustomPal(fc)
            ' Named colors only match the standard palette, so a custom palette shows RGB
            ' components of the swatch instead.
            If Not Can.bHasCustomPal Then
                lColorPickerFC.Text = GlobalSupport_Variables.aColorNames(fc) & " (" & fc & ")"
                lColorPickerBC.Text = GlobalSupport_Variables.aColorNames(bc) & " (" & bc & ")"
            Else
                lColorPickerFC.Text = "R:" & cpFore.BackColor.R & ", G:" & cpFore.BackColor.G & ", B:" & cpFore.BackColor.B & " (" & fc & ")"
                lColorPickerBC.Text = "R:" & cpBack.BackColor.R & ", G:" & cpBack.BackColor.G & ", B:" & cpBack.BackColor.B & " (" & bc & ")"
            End If
            Dim TheChar As Bitmap = FntMgr.CharToImage(CType(ch, Byte), 0S, 7S, 3, Can.CustomFont)
            GlobalSupport_Media.ChangeImageColor(TheChar, FntMgr.aColors(7), Color.Transparent)
            ' The previous image is kept so it can be disposed after the swap, and the identity
            ' check stops the new bitmap from being disposed.
            Dim OldChar As Image = cpChar.Image
            cpChar.Image = TheChar
            If OldChar IsNot Nothing AndAlso OldChar IsNot TheChar Then OldChar.Dispose()
            lChar.Text = ch.ToString

            ' Force refresh of local toolbox
            Me.Invalidate()
        End If
    End Sub
End Class
End Namespace
