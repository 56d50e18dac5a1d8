''' <summary>
''' Helpers for Windows Forms code: they format a millisecond count as a clock string, check and set
''' properties by name through reflection, search a control tree for a named control to a bounded
''' depth, and give forms rounded-corner regions and borders. The rounded-border routines share a
''' text format of points written as "X;Y" and joined by "|". DrawForm and GetPathPointString
''' produce this text, and PathPointsStringToGraphicsPath parses it back. MakeFormBordersRound and
''' DrawFormBorder call the parser and fall back to GetPathPointString when they are given an empty
''' string. DrawForm also stores a clone of its path in the form's Tag.
''' </summary>
Public Module InterfaceRoutines
    Public Function MSToString(ByVal lTime As Int64) As String
        Dim oTime As TimeSpan

        ' Convert MS to String
        oTime = New TimeSpan(lTime * TimeSpan.TicksPerMillisecond)
        ' TimeSpan.Hours runs from 0 to 23, so whole days are dropped. For example, 3723004 ms
        ' gives "01:02:03.004", and 90000000 ms (25 hours) gives "01:00:00.000". Milliseconds are
        ' padded to three digits, so 4 becomes "004".
        Return Right$("0" & CStr(oTime.Hours), 2) & _
            ":" & Right$("0" & CStr(oTime.Minutes), 2) & _
            ":" & Right$("0" & CStr(oTime.Seconds), 2) & _
            "." & Right$("00" & CStr(oTime.Milliseconds), 3)
    End Function

    Public Function hasProperty(ByVal PropertyName As String, ByVal obj As Windows.Forms.Control, Optional ByVal FullTypeName As String = "") As Boolean
        Dim propInfo As System.Reflection.PropertyInfo = Nothing

        ' then make sure input parameters make sense
        If obj Is Nothing Then
            Return False
        End If
        ' GetProperty with only a name matches public properties by exact case.
        propInfo = obj.GetType.GetProperty(PropertyName)
        ' Returns True only when the property exists and can be both read and written.
        If Not propInfo Is Nothing Then
            ' a property can be Read-Only, Write-Only or both, test that here:
            If propInfo.CanRead And propInfo.CanWrite Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ' Assigns a value to a property by naming it.
    '
    ' The property itself must be accessible - private or friend
    ' properties won't work
    Public Sub SetPropertyFromPropertyName(ByVal PropertyName As String, _
                     ByVal PropertyValue As Object, _
                    ByRef Obj As Object, _
                    Optional ByVal FullTypeName As String = "")

        ' then make sure input parameters make sense
        If Obj Is Nothing Then
            Exit Sub
        End If

        ' Check if Control
        Dim IsControl As Boolean = False
        Try
            ' TryCast returns Nothing for a non-control instead of throwing, so IsControl stays
            ' False for plain objects.
            If TryCast(Obj, Windows.Forms.Control) IsNot Nothing Then
                IsControl = True
            End If
        Catch ex As Exception

        End Try


        If Not IsControl Then
            ' Plain objects go through InvokeMember, where the lookup matches the name by exact
            ' case. A name that matches nothing raises an exception from the reflection call.
            Obj.GetType.InvokeMember(PropertyName, System.Reflection.BindingFlags.SetProperty _
                    , Nothing, Obj, New Object() {PropertyValue})
        Else
            Dim props = System.ComponentModel.TypeDescriptor.GetProperties(Obj)
            ' The True argument makes the lookup ignore case. If no descriptor matches, propDesc
            ' is Nothing and the SetValue call below raises an exception.
            Dim propDesc = props.Find(PropertyName, True)
            propDesc.SetValue(Obj, PropertyValue)
        End If


    End Sub


    Public Function ControlByName(ByVal strname As String, _
                                  ByVal ctrl As Object, _
                              Optional ByVal maxlevels As Integer = 3) As Windows.Forms.Control

        Dim ocContents As Windows.Forms.Control.ControlCollection
        Dim ocFound As Windows.Forms.Control = Nothing
        Dim bFound As Boolean = False
        ' Two parallel stacks drive a depth-first walk: sControls holds the controls still to
        ' expand, and iLevel holds each one's depth, pushed and popped in step.
        Dim sControls As New Stack(Of Windows.Forms.Control)
        Dim iCondLevel As Integer = 0
        Dim iLevel As New Stack(Of Integer)
        Dim if_IsFormOrControl As Boolean = False

        Select Case True
            ' Is Form...
            Case GetType(Form).IsAssignableFrom(ctrl.GetType)
                ' For a form, its top-level controls go on the stack at depth 1, and their names
                ' are checked as they are popped. Because the stack is LIFO, the last child added
                ' is examined first.
                For Each c As Control In ctrl.Controls
                    sControls.Push(c)
                    iLevel.Push(iCondLevel + 1)
                Next
                if_IsFormOrControl = True

            Case GetType(Windows.Forms.Control).IsAssignableFrom(ctrl.GetType)
                ' For a plain control, the control itself is pushed, but its own name is never
                ' compared, because if_IsFormOrControl stays False. Only its descendants can
                ' match.
                sControls.Push(ctrl)
                iLevel.Push(iCondLevel + 1)


            Case Else
                Throw New InvalidCastException()
        End Select

        Do While sControls.Count > 0 And Not bFound
            Dim objCtrlChild As Windows.Forms.Control

            objCtrlChild = sControls.Pop
            iCondLevel = iLevel.Pop

            ' if this is a form, its top level controls are checked by name first
            If iCondLevel = 1 And if_IsFormOrControl AndAlso StrComp(objCtrlChild.Name, strname, CompareMethod.Text) = 0 Then
                ocFound = objCtrlChild
                bFound = True
            Else
                ocContents = objCtrlChild.Controls
                Try
                    ' With the default maxlevels of 3 on a form, children of depth-1 and depth-2
                    ' nodes are name-checked. Nodes at depth 3 are never expanded.
                    If iCondLevel < maxlevels Then
                        For Each c As Windows.Forms.Control In ocContents
                            ' Children are name-checked right here, but only those that have
                            ' children of their own are pushed for later expansion.
                            If c.Controls.Count > 0 Then
                                sControls.Push(c)
                                iLevel.Push(iCondLevel + 1)
                            End If
                            If StrComp(c.Name, strname, CompareMethod.Text) = 0 Then
                                ocFound = c
                                bFound = True
                                Exit For
                            End If
                        Next
                    End If

                Catch ex As Exception
                    Console.WriteLine( _
                        "Unable to Itterate Through Controls Collection" & _
                        " to Find Control '" & strname & "'")

                End Try
            End If
        Loop

        Return ocFound

    End Function


    Public Function DrawForm(ByRef oForm As Form, Optional ByVal off As Integer = 30) As String
        ' A minimized form gets an empty string, and its Region and Tag are left unchanged.
        If oForm.WindowState = FormWindowState.Minimized Then Return ""
        Dim GraphPath As New Drawing2D.GraphicsPath
        Dim sPathPoints As String
        If oForm.WindowState = FormWindowState.Maximized Then
            ' Path Points Don't Work Properly
            ' when Maximized; Just Set to Rectangle
            GraphPath.AddRectangle(oForm.ClientRectangle)
            GraphPath.CloseAllFigures()
        Else
            Dim w, h As Integer
            ' For a 300x200 form with off 30, the corner arcs sit in 30x30 squares at (0,0),
            ' (270,0), (270,170) and (0,170). The closed figure joins them into a rounded
            ' rectangle.
            w = oForm.Width - off
            h = oForm.Height - off

            ' Create Path...
            GraphPath.AddArc(0, 0, off, off, 180, 90)           'top left
            GraphPath.AddArc(w, 0, off, off, 270, 90)           'top right
            GraphPath.AddArc(w, h, off, off, 0, 90)             'bottom right
            GraphPath.AddArc(0, h, off, off, 90, 90)            'bottom left
            GraphPath.CloseAllFigures()
        End If

        ' Create Form Tag String
        oForm.Tag = GraphPath.Clone
        sPathPoints = ""
        Dim i As Integer
        ' PathPoints holds the arcs' Bezier points, not points on a flattened curve. Coordinates
        ' are written with the current culture's number format.
        For i = 0 To GraphPath.PathPoints.Length - 1
            If Not sPathPoints = "" Then sPathPoints &= "|"
            sPathPoints &= GraphPath.PathPoints(i).X.ToString & ";" _
                   & GraphPath.PathPoints(i).Y.ToString
        Next
        ' Render Border...
        oForm.Region = New Region(GraphPath)
        Return sPathPoints
    End Function


    ''' <summary>
    ''' Builds the same rounded path as DrawForm's non-maximized branch. It does not touch the
    ''' form's Region or Tag and ignores the window state.
    ''' </summary>
    Public Function GetPathPointString(ByVal oForm As Form, Optional ByVal off As Integer = 30) As String
        Dim w, h As Integer
        Dim GraphPath As New Drawing2D.GraphicsPath
        Dim sPathPoints As String
        w = oForm.Width - off
        h = oForm.Height - off

        ' Create Path...
        GraphPath.AddArc(0, 0, off, off, 180, 90)           'top left
        GraphPath.AddArc(w, 0, off, off, 270, 90)           'top right
        GraphPath.AddArc(w, h, off, off, 0, 90)             'bottom right
        GraphPath.AddArc(0, h, off, off, 90, 90)           'bottom left
        GraphPath.CloseAllFigures()

        ' Create Form Tag String
        sPathPoints = ""
        Dim i As Integer
        For i = 0 To GraphPath.PathPoints.Length - 1
            If Not sPathPoints = "" Then sPathPoints &= "|"
            sPathPoints &= GraphPath.PathPoints(i).X.ToString & ";" _
                    & GraphPath.PathPoints(i).Y.ToString
        Next

        Return sPathPoints
    End Function

    Public Function PathPointsStringToGraphicsPath(ByVal s As String) As Drawing2D.GraphicsPath
        ' An empty or Nothing string gives Nothing, and the callers check for that before they use
        ' the result.
        If s = "" Or s Is Nothing Then Return Nothing
        Dim sPairs() As String = Split(s, "|")
        Dim sXY() As String
        Dim GraphPath As Drawing2D.GraphicsPath
        Dim lastPt, midPt, firstPt As PointF
        Dim lstPt As New List(Of PointF)
        Dim i As Integer


        ' Create Graphics Path using a PathPoints string
        ' look for pipes to separate point pairs, then for X and Y seperator ";"

        GraphPath = New Drawing2D.GraphicsPath
        For i = 0 To sPairs.Length - 1
            sXY = Split(sPairs(i), ";")
            ' Each pair must contain a ";" and two numbers, or indexing or conversion raises an
            ' exception. CType parses with the current culture, which matches the format the
            ' writers use.
            lstPt.Add(New PointF(CType(sXY(0), Single), CType(sXY(1), Single)))
        Next

        lastPt = New PointF(0, 0)
        midPt = New PointF(0, 0)
        ' Consecutive points are joined by straight lines, and the last point is also joined back
        ' to the first. For example, "0;0|10;0" gives lines (0,0)-(10,0) and (10,0)-(0,0). A
        ' single point adds no lines at all.
        For i = 0 To lstPt.Count - 1
            If i = 0 Then
                lastPt = lstPt.Item(i)
            ElseIf i = lstPt.Count - 1 Then
                midPt = lstPt.Item(i)
                GraphPath.AddLine(lastPt, midPt)
                lastPt = midPt
                midPt = lstPt.Item(0)
                GraphPath.AddLine(lastPt, midPt)
            Else
                midPt = lstPt.Item(i)
                GraphPath.AddLine(lastPt, midPt)
                lastPt = midPt
            End If
        Next

        GraphPath.CloseFigure()

        Return GraphPath
    End Function


    Public Sub MakeFormBordersRound(ByRef oForm As Form, ByVal PathPoints As String)
        ' Maximized forms are skipped here, while DrawForm switches to the client rectangle in
        ' that case.
        If oForm.WindowState = FormWindowState.Minimized Or _
              oForm.WindowState = FormWindowState.Maximized Then Exit Sub
        ' An empty string rebuilds the path from the form's current size with the default 30-pixel
        ' corners.
        If PathPoints = "" Then PathPoints = GetPathPointString(oForm)
        Dim GraphPath As Drawing2D.GraphicsPath
        GraphPath = PathPointsStringToGraphicsPath(PathPoints)
        If GraphPath IsNot Nothing Then oForm.Region = New Region(GraphPath)

    End Sub

    Public Sub DrawFormBorder(ByRef oForm As Form, _
                             ByVal e As System.Windows.Forms.PaintEventArgs, _
                             ByVal PathPoints As String)

        If PathPoints = "" Then PathPoints = GetPathPointString(oForm)
        Dim GraphPath As Drawing2D.GraphicsPath
        GraphPath = PathPointsStringToGraphicsPath(PathPoints)
        If GraphPath IsNot Nothing Then
            ' The gradient runs diagonally from red (200,0,0) at the top left to a dark red
            ' (28,0,0) at the bottom right. Alpha comes from Opacity, so 1.0 gives 255 and 0.5
            ' gives 128.
            Dim oBrush As New Drawing2D.LinearGradientBrush(New Point(0, 0), _
                    New Point(oForm.ClientRectangle.Width, oForm.ClientRectangle.Height), _
                    Color.FromArgb(CInt(oForm.Opacity * 255), 200, 0, 0), _
                    Color.FromArgb(CInt(oForm.Opacity * 255), 28, 0, 0))
            Dim oPen As Pen = New Pen(oBrush, 4)
            Try
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' Outset alignment places the 4-pixel pen stroke outside the path line.
                oPen.Alignment = Drawing2D.PenAlignment.Outset
                e.Graphics.DrawPath(oPen, GraphPath)
                oPen.Dispose()
            Finally
                If oPen IsNot Nothing Then
                    oPen.Dispose()
                End If
                oBrush.Dispose()
                ' The path is parsed anew on every paint and disposed here along with the brush.
                GraphPath.Dispose()
            End Try
        End If
    End Sub

    ' Used to Handle Setting a Matching Form Objects to Match Database Values
    Public Function NotNothing(ByVal val As Object, _
                     ByVal def As Object) As Object

        ' Only Nothing is replaced, so a DBNull.Value object is returned unchanged.
        If val Is Nothing Then Return def
        Return val
    End Function


End Module
