' Gives Windows Forms controls gradient backgrounds and rounded outlines, and offers reflection
' and lookup helpers. UpdateButton builds a BtnImgs set with CreateBGImageForControl, stores it in
' the control's Tag and wires four handlers that swap BackgroundImage among those bitmaps on
' hover, leave, enable and check changes, so the handlers rely on UpdateButton having run first.
' DrawForm and GetPathPointString turn a rounded-rectangle GraphicsPath into an "x;y|x;y" string,
' which PathPointsStringToGraphicsPath parses back for MakeFormBordersRound and DrawFormBorder.
' The rest gets or sets properties by name, searches a control tree by name with a depth limit,
' flattens a DataTable and checks the Windows version.
Option Explicit On


Imports System.Reflection
Imports System.Drawing.Drawing2D

Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Module InterfaceRoutines

    ''' <summary>
    ''' Holds the bitmaps one button or radio button cycles through, plus whatever its Tag held
    ''' before UpdateButton replaced it.
    ''' </summary>
    Public Class BtnImgs
        Public DefaultImage As Bitmap = Nothing
        Public DisabledImage As Bitmap = Nothing

        ''' <summary>
        ''' Shown while the pointer is over an enabled control, and permanently for controls whose
        ''' TextImageRelation is ImageAboveText.
        ''' </summary>
        Public ActiveImage As Bitmap = Nothing
        ''' <summary>
        ''' Only filled for radio buttons; stays Nothing for plain buttons.
        ''' </summary>
        Public CheckedImage As Bitmap = Nothing
        ''' <summary>
        ''' The control's Tag from before the first UpdateButton call; repeated calls carry it over
        ''' instead of nesting BtnImgs.
        ''' </summary>
        Public OrgTag As Object = Nothing
    End Class


    ''' <summary>
    ''' Returns a new bitmap the size of the control, filled with a gradient from fromcolor to
    ''' tocolor and outlined in BorderColor, given as an OLE color value; the caller owns the
    ''' bitmap. A control with zero width or height makes the Bitmap constructor throw
    ''' ArgumentException.
    ''' </summary>
    Public Function CreateBGImageForControl(ByVal cntrl As Control, ByVal fromcolor As Color, ByVal tocolor As Color, Optional mode As LinearGradientMode = LinearGradientMode.Vertical, Optional BorderColor As Long = 0, Optional BorderWidth As Integer = 1) As Bitmap
        If cntrl Is Nothing Then Return Nothing
        Dim retBmp As New Bitmap(cntrl.Width, cntrl.Height)
        Dim Grfx As Graphics = Graphics.FromImage(retBmp)
        Using gb As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, cntrl.Width, cntrl.Height), fromcolor, tocolor, mode)
            Grfx.FillRectangle(gb, New Rectangle(0, 0, cntrl.Width, cntrl.Height))
        End Using
        ' BorderColor 0 converts through ColorTranslator.FromOle to black, which is the border
        ' UpdateButton gets when it passes Nothing.
        Using bp As New Pen(ColorTranslator.FromOle(BorderColor), BorderWidth)
            ' The rectangle is shrunk by the pen width so the right and bottom edges land inside
            ' the bitmap: for a 100x30 control and width 1 the outline spans 0,0 to 99,29, the
            ' last pixel column and row.
            Grfx.DrawRectangle(bp, New Rectangle(0, 0, cntrl.Width - BorderWidth, cntrl.Height - BorderWidth))
        End Using
        Grfx.Dispose()

        Return retBmp
    End Function


    ''' <summary>
    ''' Only Button and RadioButton are handled; any other control is left untouched.
    ''' </summary>
    Public Sub UpdateButton(ByRef Btn As Control, ByVal fromCol As Color, ByVal toCol As Color)
        If Btn Is Nothing Then Exit Sub
        If (TypeOf (Btn) Is Button) Or (TypeOf (Btn) Is RadioButton) Then


            ' Removing each handler before adding it keeps a repeated UpdateButton call from
            ' attaching a second copy, which would run the handler twice per event.
            RemoveHandler Btn.MouseEnter, AddressOf BtnMouseenterUpd
            AddHandler Btn.MouseEnter, AddressOf BtnMouseenterUpd
            RemoveHandler Btn.MouseLeave, AddressOf BtnMouseleaveUpd
            AddHandler Btn.MouseLeave, AddressOf BtnMouseleaveUpd
            RemoveHandler Btn.EnabledChanged, AddressOf BtnMouseEnabledUpd
            AddHandler Btn.EnabledChanged, AddressOf BtnMouseEnabledUpd

            If TypeOf (Btn) Is RadioButton Then
                RemoveHandler DirectCast(Btn, RadioButton).CheckedChanged, AddressOf BtnCheckedChangedUpd
                AddHandler DirectCast(Btn, RadioButton).CheckedChanged, AddressOf BtnCheckedChangedUpd
            End If

            Dim BtnImgs As BtnImgs = New BtnImgs

            ' Default and Active use the same two colours in opposite order, so hovering flips the
            ' gradient direction. Disabled is a fixed dark-to-mid grey gradient whatever colours
            ' are passed.
            BtnImgs.DefaultImage = CreateBGImageForControl(Btn, toCol, fromCol, LinearGradientMode.Vertical, Nothing, 1)
            BtnImgs.ActiveImage = CreateBGImageForControl(Btn, fromCol, toCol, LinearGradientMode.Vertical, Nothing, 1)
            BtnImgs.DisabledImage = CreateBGImageForControl(Btn, Color.FromArgb(255, 64, 64, 64), Color.FromArgb(255, 128, 128, 128), LinearGradientMode.Vertical, Nothing, 1)
            If TypeOf (Btn) Is RadioButton Then
                ' The checked look is the hover gradient with a yellow outline as thick as the
                ' radio button's flat border size.
                BtnImgs.CheckedImage = CreateBGImageForControl(Btn, fromCol, toCol, LinearGradientMode.Vertical, ColorTranslator.ToOle(Color.Yellow), DirectCast(Btn, RadioButton).FlatAppearance.BorderSize)
            End If
            ' If Tag already holds a BtnImgs from an earlier call, its OrgTag is kept so the
            ' original Tag survives any number of calls.
            Dim OldImgs As BtnImgs = TryCast(Btn.Tag, BtnImgs)
            If OldImgs IsNot Nothing Then
                BtnImgs.OrgTag = OldImgs.OrgTag
            Else
                BtnImgs.OrgTag = Btn.Tag
            End If
            ' From here on Tag holds the BtnImgs that every handler casts back, so Tag must not be
            ' overwritten while the handlers are attached. A second call keeps the original Tag as
            ' OrgTag and releases the previous BtnImgs images.
            Btn.Tag = BtnImgs

            ' Picks the starting image by the same rules the handlers use: disabled gets
            ' DisabledImage, a checked radio button gets CheckedImage, ImageAboveText gets
            ' ActiveImage and everything else DefaultImage.
            If Btn.Enabled Then
                If TypeOf (Btn) Is Button Then
                    If DirectCast(Btn, Button).TextImageRelation = TextImageRelation.ImageAboveText Then
                        Btn.BackgroundImage = BtnImgs.ActiveImage
                    Else
                        Btn.BackgroundImage = BtnImgs.DefaultImage
                    End If
                ElseIf TypeOf Btn Is RadioButton Then
                    If DirectCast(Btn, RadioButton).Checked Then
                        Btn.BackgroundImage = BtnImgs.CheckedImage
                    Else
                        If DirectCast(Btn, RadioButton).TextImageRelation = TextImageRelation.ImageAboveText Then
                            Btn.BackgroundImage = BtnImgs.ActiveImage
                        Else
                            Btn.BackgroundImage = BtnImgs.DefaultImage
                        End If
                    End If
                End If
            Else
                Btn.BackgroundImage = BtnImgs.DisabledImage
            End If
            ' Stretch makes the bitmap, drawn at the size the control had when this ran, fill the
            ' control if it is later resized.
            Btn.BackgroundImageLayout = ImageLayout.Stretch
            ' Old bitmaps are disposed only after the new set is assigned, so the control never
            ' points at a disposed image.
            If OldImgs IsNot Nothing Then DisposeBtnImgs(OldImgs)
        End If
    End Sub

    ''' <summary>
    ''' Disposes each bitmap in the set that is not Nothing; OrgTag is left alone.
    ''' </summary>
    Private Sub DisposeBtnImgs(ByVal Imgs As BtnImgs)
        If Imgs.DefaultImage IsNot Nothing Then Imgs.DefaultImage.Dispose()
        If Imgs.DisabledImage IsNot Nothing Then Imgs.DisabledImage.Dispose()
        If Imgs.ActiveImage IsNot Nothing Then Imgs.ActiveImage.Dispose()
        If Imgs.CheckedImage IsNot Nothing Then Imgs.CheckedImage.Dispose()
    End Sub

    ' ============================================================================================================
    Public Sub BtnCheckedChangedUpd(sender As System.Object, e As System.EventArgs)
        ' Fires for both the newly checked and the newly unchecked button in a group. A checked
        ' button shows CheckedImage whether or not it is enabled; an unchecked one falls back to
        ' Disabled, Active or Default by the same rules as the Enabled handler.
        If TypeOf (sender) Is RadioButton Then
            If DirectCast(sender, RadioButton).Checked Then
                DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).CheckedImage
            Else
                If DirectCast(sender, RadioButton).Enabled Then
                    If DirectCast(sender, RadioButton).TextImageRelation = TextImageRelation.ImageAboveText Then
                        DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).ActiveImage
                    Else
                        DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).DefaultImage
                    End If
                Else
                    DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).DisabledImage
                End If
            End If
        End If
    End Sub

    ' ============================================================================================================
    Public Sub BtnMouseenterUpd(sender As System.Object, e As System.EventArgs)
        ' Buttons switch to ActiveImage on hover; ImageAboveText controls already show ActiveImage
        ' and disabled ones keep DisabledImage, so both are skipped.
        If TypeOf (sender) Is Button Then
            If DirectCast(sender, Button).Enabled Then
                If DirectCast(sender, Button).TextImageRelation <> TextImageRelation.ImageAboveText Then
                    DirectCast(sender, Button).BackgroundImage = DirectCast(DirectCast(sender, Button).Tag, BtnImgs).ActiveImage
                End If
            End If
        ElseIf TypeOf (sender) Is RadioButton Then
            ' Checked radio buttons are skipped as well, so their CheckedImage stays while
            ' hovered.
            If (DirectCast(sender, RadioButton).Enabled And Not DirectCast(sender, RadioButton).Checked) Then
                If DirectCast(sender, RadioButton).TextImageRelation <> TextImageRelation.ImageAboveText Then
                    DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).ActiveImage
                End If
            End If
        End If
    End Sub

    ' ============================================================================================================
    Public Sub BtnMouseleaveUpd(sender As System.Object, e As System.EventArgs)
        ' Reverses BtnMouseenterUpd under the same conditions, restoring DefaultImage.
        If TypeOf (sender) Is Button Then
            If DirectCast(sender, Button).Enabled Then
                If DirectCast(sender, Button).TextImageRelation <> TextImageRelation.ImageAboveText Then
                    DirectCast(sender, Button).BackgroundImage = DirectCast(DirectCast(sender, Button).Tag, BtnImgs).DefaultImage
                End If
            End If
        ElseIf TypeOf (sender) Is RadioButton Then
            If (DirectCast(sender, RadioButton).Enabled And Not DirectCast(sender, RadioButton).Checked) Then
                If DirectCast(sender, RadioButton).TextImageRelation <> TextImageRelation.ImageAboveText Then
                    DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).DefaultImage
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the Default, Active or Disabled image when Enabled changes; a checked radio
    ''' button gets its Checked image back when enabled.
    ''' </summary>
    Public Sub BtnMouseEnabledUpd(sender As System.Object, e As System.EventArgs)
        If TypeOf (sender) Is Button Then
            If DirectCast(sender, Button).Enabled Then
                If DirectCast(sender, Button).TextImageRelation = TextImageRelation.ImageAboveText Then
                    DirectCast(sender, Button).BackgroundImage = DirectCast(DirectCast(sender, Button).Tag, BtnImgs).ActiveImage
                Else
                    DirectCast(sender, Button).BackgroundImage = DirectCast(DirectCast(sender, Button).Tag, BtnImgs).DefaultImage
                End If
            Else
                DirectCast(sender, Button).BackgroundImage = DirectCast(DirectCast(sender, Button).Tag, BtnImgs).DisabledImage
            End If
        ElseIf TypeOf (sender) Is RadioButton Then
            ' Testing Enabled together with Checked means a disabled radio button shows
            ' DisabledImage even while checked.
            If DirectCast(sender, RadioButton).Enabled And DirectCast(sender, RadioButton).Checked Then
                DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).CheckedImage
            ElseIf DirectCast(sender, RadioButton).Enabled Then
                If DirectCast(sender, RadioButton).TextImageRelation = TextImageRelation.ImageAboveText Then
                    DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).ActiveImage
                Else
                    DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).DefaultImage
                End If
            Else
                DirectCast(sender, RadioButton).BackgroundImage = DirectCast(DirectCast(sender, RadioButton).Tag, BtnImgs).DisabledImage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the runtime type has a public property of that exact, case-sensitive
    ''' name that can be both read and written; a missing property or a null control gives False.
    ''' </summary>
    Public Function hasProperty(ByVal PropertyName As String, ByVal obj As Control) As Boolean
        If obj Is Nothing Then Return False

        ' -- retrieve a System.Type object for the obj parameter
        Dim t As Type = obj.GetType()

        ' -- find a matching property on the System.Type object
        ' -- of the obj parameter
        Dim p As PropertyInfo = t.GetProperty(PropertyName)

        ' -- If found, check that it can be read and written
        If Not p Is Nothing Then
            ' Type.GetProperty throws AmbiguousMatchException instead of returning when more than
            ' one property matches the name.
            If p.CanRead() And p.CanWrite() Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Reads a property by name, choosing the lookup by whether obj is a Control; PropertyName must
    ''' name an existing property.
    ''' </summary>
    Public Function GetPropertyFromPropertyName(ByVal PropertyName As String, ByRef obj As Object, Optional args() As Object = Nothing) As Object
        If obj Is Nothing Then Return Nothing

        Dim b As Boolean = False
        Dim PropertyValue As Object = Nothing
        ' is the object a control?
        Try
            ' DirectCast throws InvalidCastException for anything that is not a Control; the empty
            ' Catch turns that into b staying False, so this block serves as a type test.
            If DirectCast(obj, Control) IsNot Nothing Then
                b = True
            End If
        Catch ex As Exception

        End Try
        If Not b Then
            ' Non-controls are read through reflection on their runtime type, passing args as
            ' index arguments for indexed properties.
            PropertyValue = obj.GetType.InvokeMember(PropertyName, Reflection.BindingFlags.GetProperty, Nothing, obj, args)
        Else
            ' Controls go through TypeDescriptor, so the name is matched ignoring case and
            ' properties supplied by type descriptors are found too.
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(obj).Find(PropertyName, True)
            PropertyValue = pd.GetValue(obj)
        End If

        Return PropertyValue
    End Function

    ''' <summary>
    ''' Writes a property by name with the same Control test and the same two lookup routes as
    ''' GetPropertyFromPropertyName.
    ''' </summary>
    Public Sub SetPropertyFromPropertyName(ByVal PropertyName As String, ByVal PropertyValue As Object, ByRef Obj As Object)
        If Obj Is Nothing Then Return

        ' is the object a control?
        Dim b As Boolean = False
        Try
            If DirectCast(Obj, Control) IsNot Nothing Then
                b = True
            End If
        Catch ex As Exception

        End Try
        If Not b Then
            Obj.GetType.InvokeMember(PropertyName, Reflection.BindingFlags.SetProperty, Nothing, Obj, New Object() {PropertyValue})
        Else
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(Obj).Find(PropertyName, True)
            pd.SetValue(Obj, PropertyValue)
        End If

    End Sub


    ''' <summary>
    ''' Searches depth first for a descendant whose Name equals strname ignoring case and returns
    ''' the first match in stack order, or Nothing. From a Form, descendants down to maxlevels
    ''' levels are compared; from another control, its own name is never compared and descendants
    ''' down to maxlevels minus one levels are. A null ctrl throws NullReferenceException and a
    ''' non-control throws InvalidCastException.
    ''' </summary>
    Public Function ControlByName(ByVal strname As String, ByVal ctrl As Object, Optional maxlevels As Integer = 3) As Control
        Dim ctrlReturn As Control = Nothing
        Dim IsFound As Boolean = False
        Dim CtrlCol As Control.ControlCollection
        Dim ctrl2 As Control
        Dim actLevel As Integer = 0

        ' controls still to search and their levels
        Dim Ctrls As Stack(Of Control) = New Stack(Of Control)
        ' Parallel to Ctrls: each push to Ctrls has a matching push here, so the two pops in the
        ' loop stay paired.
        Dim intLevel As Stack(Of Integer) = New Stack(Of Integer)

        ' Set only for a Form start, where the pushed controls are the form's children and still
        ' need their own names compared when popped.
        Dim found_it_already As Boolean = False
        ' if ctrl is or is inherited from a Form then simply push all its controls onto the stack,
        ' if it is or is inherited from a Control push the control itself
        Dim f As New Form

        ' A throwaway Form instance supplies the Form type; IsAssignableFrom is true for Form and
        ' any class derived from it.
        If f.GetType.IsAssignableFrom(ctrl.GetType) Then
            ' the control field is represented by a Form
            ' iterate over the form's controls collection and add the controls contained in the collection to the stack.
            For Each ctrlx As Control In ctrl.Controls
                Ctrls.Push(ctrlx)
                intLevel.Push(actLevel + 1)
            Next
            found_it_already = True
        ElseIf (New Control).GetType.IsAssignableFrom(ctrl.GetType) Then
            ' The target control is represented by a simple control.
            ' This is allowed also.
            Ctrls.Push(DirectCast(ctrl, Control))
            intLevel.Push(actLevel + 1)
        Else
            Throw New InvalidCastException
        End If

        ' search through all childcontrols
        Do Until Ctrls.Count <= 0 Or IsFound = True

            ' get the first element from the stack
            ctrl2 = Ctrls.Pop

            ' get this control's level from the stack
            actLevel = intLevel.Pop

            ' compare name
            If actLevel = 1 And found_it_already Then
                ' Only level-1 entries from a Form are compared on pop; every deeper control was
                ' already compared when its parent's collection was scanned below.
                If StrComp(ctrl2.Name, strname, CompareMethod.Text) = 0 Then
                    ctrlReturn = ctrl2
                    IsFound = True
                    Exit Do
                End If
            End If


            ' Example with maxlevels 3 from a Form: a level-1 child is popped, its children are
            ' compared and the containers among them pushed at level 2; those are expanded in
            ' turn, but level-3 entries are not, so depth 3 is the limit.
            CtrlCol = ctrl2.Controls
            Try
                ' if the maximum depth has been reached stop
                If actLevel < maxlevels Then
                    ' iterate through the collection
                    For Each ctrl3 As Control In CtrlCol
                        ' if it contains subcontrols then put the control on the stack
                        ' or we would not find controls deeper on the hierarchie
                        If ctrl3.Controls.Count > 0 Then
                            ' Only controls with children are pushed, since a leaf's name is
                            ' compared right here and it has nothing left to expand.
                            Ctrls.Push(ctrl3)
                            intLevel.Push(actLevel + 1)
                        End If

                        ' compare name and set flags if found
                        If StrComp(ctrl3.Name, strname, CompareMethod.Text) = 0 Then
                            ctrlReturn = ctrl3
                            IsFound = True
                            ' Exit For leaves the scan; IsFound then ends the outer loop.
                            Exit For
                        End If
                    Next
                End If

            Catch e As Exception
                ' A failure while scanning one collection is only logged, and the search carries
                ' on with the rest of the stack.
                Console.WriteLine("Unable to Itterate Through Controls Collection to Find Control '" & strname & "'")
            End Try

        Loop

        Return ctrlReturn
    End Function


    ''' <summary>
    ''' Sets the form's Region to a rounded rectangle, keeps a copy of the path in Tag and returns
    ''' its points as an "x;y|x;y" string for MakeFormBordersRound or DrawFormBorder. A minimized
    ''' form is left unchanged and gets "".
    ''' </summary>
    Public Function DrawForm(ByRef oForm As System.Windows.Forms.Form, Optional ByVal off As Integer = 30) As String
        If oForm.WindowState = FormWindowState.Minimized Then Return ""
        Dim GrPath As GraphicsPath = New GraphicsPath
        Dim retstr As String = ""
        ' draw FORM
        If oForm.WindowState = FormWindowState.Maximized Then
            ' plain square
            GrPath.AddRectangle(oForm.ClientRectangle)
            GrPath.CloseAllFigures()

        Else
            ' Each corner arc sits in an off-by-off square, so the corner radius is off/2. For a
            ' 400x300 form with off 30 the squares start at (0,0), (370,0), (370,270) and (0,270),
            ' giving 15-pixel corners.
            Dim offw As Integer = oForm.Width - off
            Dim offh As Integer = oForm.Height - off
            ' upper left corner
            GrPath.AddArc(0, 0, off, off, 180, 90)
            ' upper right corner
            GrPath.AddArc(offw, 0, off, off, 270, 90)
            ' below right corner
            GrPath.AddArc(offw, offh, off, off, 0, 90)
            ' below left corner
            GrPath.AddArc(0, offh, off, off, 90, 90)
            GrPath.CloseAllFigures()


        End If
        ' Tag owns the previous clone, so it is disposed before being replaced; any other Tag
        ' value is simply overwritten.
        If TypeOf oForm.Tag Is GraphicsPath Then DirectCast(oForm.Tag, GraphicsPath).Dispose()
        oForm.Tag = GrPath.Clone


        ' PathPoints holds the Bézier points of each arc, so the string lists curve control points
        ' as well as end points, and the numbers are written in the current culture's number
        ' format.
        For n As Integer = 0 To GrPath.PathPoints.Length - 1
            If retstr <> "" Then retstr &= "|"
            retstr &= GrPath.PathPoints(n).X.ToString & ";" & GrPath.PathPoints(n).Y.ToString
        Next


        ' The region is built before the path is disposed.
        oForm.Region = New Region(GrPath)
        GrPath.Dispose()

        Return retstr
    End Function

    ''' <summary>
    ''' Builds the same four-arc path as the non-maximized branch of DrawForm, without touching the
    ''' form, and returns its point string; used when an empty string reaches MakeFormBordersRound
    ''' or DrawFormBorder.
    ''' </summary>
    Public Function GetPathPointString(ByVal oForm As System.Windows.Forms.Form, Optional ByVal off As Integer = 30) As String
        Dim offw As Integer = oForm.Width - off
        Dim offh As Integer = oForm.Height - off

        Dim GrPath As GraphicsPath = New GraphicsPath

        ' upper left corner
        GrPath.AddArc(0, 0, off, off, 180, 90)
        ' upper right corner
        GrPath.AddArc(offw, 0, off, off, 270, 90)
        ' below right corner
        GrPath.AddArc(offw, offh, off, off, 0, 90)
        ' below left corner
        GrPath.AddArc(0, offh, off, off, 90, 90)
        GrPath.CloseAllFigures()

        ' store Pathpoints in a string
        Dim pps As String = ""
        For n As Integer = 0 To GrPath.PathPoints.Length - 1
            If pps <> "" Then pps &= "|"
            pps &= GrPath.PathPoints(n).X.ToString & ";" & GrPath.PathPoints(n).Y.ToString
        Next

        ' return point string
        Return pps
    End Function

    ''' <summary>
    ''' Rebuilds a closed polygon from an "x;y|x;y" string; an empty or null string returns Nothing.
    ''' Coordinates are converted with the current culture, so the string must be read under the
    ''' culture that wrote it.
    ''' </summary>
    Public Function PathPointsStringToGraphicsPath(ByVal s As String) As GraphicsPath
        If s = "" Or s Is Nothing Then Return Nothing
        Dim p() As String = Split(s, "|")
        Dim stl As List(Of PointF) = New List(Of PointF)
        Dim v() As String
        Dim p1 As PointF
        Dim p2 As PointF
        Dim retpath As GraphicsPath = New Drawing2D.GraphicsPath

        ' convert back
        For n As Integer = 0 To p.Length - 1
            v = Split(p(n), ";")
            ' Each part must have the form x;y.
            stl.Add(New PointF(v(0), v(1)))
        Next
        p1 = Nothing
        p2 = Nothing
        ' Points are joined in order by straight lines and the last is joined back to the first.
        ' With three points A, B, C: r=0 stores A, r=1 adds A-B, r=2 adds B-C and C-A. A single
        ' point adds no line at all.
        For r As Integer = 0 To stl.Count - 1
            If r = 0 Then
                p1 = stl(r)
            ElseIf r = stl.Count - 1 Then
                p2 = stl(r)
                retpath.AddLine(p1, p2)
                p1 = p2
                p2 = stl(0)
                retpath.AddLine(p1, p2)

            Else
                p2 = stl(r)
                retpath.AddLine(p1, p2)
                p1 = p2
            End If
        Next

        ' CloseFigure ends the figure so the path can serve as a region outline.
        retpath.CloseFigure()
        Return retpath
    End Function

    ''' <summary>
    ''' Applies a region from a stored point string; minimized and maximized forms are skipped, and
    ''' an empty string falls back to the default off of 30 at the form's current size.
    ''' </summary>
    Public Sub MakeFormBordersRound(ByRef oForm As System.Windows.Forms.Form, ByVal PathPoints As String)
        If oForm.WindowState = FormWindowState.Minimized Or oForm.WindowState = FormWindowState.Maximized Then
            Exit Sub
        End If

        If PathPoints = "" Then
            PathPoints = GetPathPointString(oForm)
        End If

        Dim gp As GraphicsPath = PathPointsStringToGraphicsPath(PathPoints)
        If Not gp Is Nothing Then
            oForm.Region = New Region(gp)
            gp.Dispose()
        End If


    End Sub

    ''' <summary>
    ''' Draws a 4-pixel gradient outline along the path during Paint; unlike MakeFormBordersRound it
    ''' does not check the window state.
    ''' </summary>
    Public Sub DrawFormBorder(ByRef oForm As System.Windows.Forms.Form, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal PathPoints As String)


        If PathPoints = "" Then
            PathPoints = GetPathPointString(oForm)
        End If

        Dim gp As GraphicsPath = PathPointsStringToGraphicsPath(PathPoints)
        If Not gp Is Nothing Then
            ' The gradient runs from red at the top-left toward almost black at the bottom-right,
            ' with alpha following Opacity: Opacity 0.5 gives CInt(127.5) = 128.
            Using myBrush As LinearGradientBrush = New LinearGradientBrush(New Point(0, 0), New Point(oForm.ClientRectangle.Width, oForm.ClientRectangle.Height), Color.FromArgb(CInt(oForm.Opacity * 255), 200, 0, 0), Color.FromArgb(CInt(oForm.Opacity * 255), 28, 0, 0)), myPen As Pen = New Pen(myBrush, 4)

                ' Anti-aliasing smooths the diagonal edges of the polygon built from the corner
                ' points.
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                myPen.Alignment = PenAlignment.Outset
                e.Graphics.DrawPath(myPen, gp)

                myPen.Dispose()
                gp.Dispose()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Returns def only when val is Nothing; other values, including empty strings, come back
    ''' unchanged.
    ''' </summary>
    Public Function NotNothing(val As Object, def As Object) As Object

        If val Is Nothing Then Return def
        Return val
    End Function

    ''' <summary>
    ''' Returns one Object() per row, each holding that row's values in column order, so a 3x2 table
    ''' gives three arrays of two items. An empty table yields a zero-length array.
    ''' </summary>
    Public Function DataTableToArray(t As DataTable) As Object()
        ' changes datatable to homogen array of objects

        Dim obj() As Object = New Object(t.Rows.Count - 1) {}
        For n As Integer = 0 To t.Rows.Count - 1
            obj(n) = New Object

            Dim robj As Object() = New Object(t.Columns.Count - 1) {}
            obj(n) = robj
            For m As Integer = 0 To t.Columns.Count - 1
                ' obj(n)(m) indexes late bound, which relies on obj(n) holding the Object()
                ' assigned just above.
                obj(n)(m) = t.Rows(n)(m)
            Next
        Next
        Return obj
    End Function

    Public Function IsWinXP() As Boolean
        ' OS is Windows XP?
        Dim osInfo As OperatingSystem = System.Environment.OSVersion
        ' True for Win32NT versions 5.1 and 6 or later, False for 5.0 and 5.2: AndAlso binds
        ' tighter than OrElse, so the expression reads NT and (major above 5 or exactly 5.1).
        Return Not (osInfo.Platform <> PlatformID.Win32NT OrElse osInfo.Version.Major <= 5 AndAlso (osInfo.Version.Major <> 5 OrElse osInfo.Version.Minor <> 1))  ' Windows XP or higher?
    End Function
    Public Function IsWinVista() As Boolean
        ' OS is WinVista/7/8
        Dim osInfo As OperatingSystem = System.Environment.OSVersion
        ' True on any Win32NT platform with major version 6 or higher.
        Return osInfo.Platform = PlatformID.Win32NT AndAlso osInfo.Version.Major >= 6
    End Function
End Module
