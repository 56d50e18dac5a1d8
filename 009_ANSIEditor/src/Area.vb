' Keeps a rectangle of cells given by two inclusive corners, X1,Y1 and X2,Y2, plus an empty flag
' and an optional Boundary that clamps the corners. The corner setters and the batch operations
' (Update, Shift, ScaleAbs, Rotate and the constructors) send the corners through
' CheckRectangleOrientation. That method swaps them so X1 ≤ X2 and Y1 ≤ Y2, then clamps them via
' CheckRectangleBoundary. The batch operations open BeginInit/EndInit so the individual setters
' skip that step and the event, then normalize once and raise AreaChanged if corners moved. The
' area converts to and from Rectangle, RectangleF and the text "x1,y1;x2,y2", which the nested
' AreaConverter uses for PropertyGrid editing.
Imports System.ComponentModel
Imports System.Drawing

<TypeConverter(GetType(Area.AreaConverter))>
Partial Public Class Area
    Implements IDisposable, IArea

    ''' <summary>
    ''' New() sets this to True, and the corner setters clear it again.
    ''' </summary>
    Private _isEmpty As Boolean 'If true, this area object will be ignored by almost all member methods. 
    ''' <summary>
    ''' The four corner fields are passed ByRef to CheckRectangleOrientation, which rewrites them
    ''' directly without going through the setters.
    ''' </summary>
    Private _X1 As Integer
    Private _Y1 As Integer
    Private _X2 As Integer
    Private _Y2 As Integer

    ''' <summary>
    ''' A single flag, not a counter: while True the corner setters skip normalization and
    ''' AreaChanged, and one EndInit ends every BeginInit before it, which is why TopLeft and
    ''' BottomRight remember wasInit.
    ''' </summary>
    Private _isInit As Boolean
    ''' <summary>
    ''' While this is Rectangle.Empty no clamping happens.
    ''' </summary>
    Private _Boundary As Rectangle
    Public Event AreaChanged(o As Object, e As EventArgs) Implements IArea.AreaChanged
#Region "All properties accessible by PropertyGrid"


    ''' <summary>
    ''' Hidden from the PropertyGrid and from designer serialization. Assigning a different
    ''' non-empty rectangle clamps the current corners into it at once and raises AreaChanged only
    ''' if that moved a corner; assigning Rectangle.Empty stops later clamping and leaves the
    ''' corners where they are.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Boundary As Rectangle Implements IArea.Boundary
        Get
            Return _Boundary
        End Get
        Set(value As Rectangle)
            If Not value.Equals(_Boundary) Then
                _Boundary = value
                If Not value.IsEmpty Then
                    If CheckRectangleOrientation(_X1, _Y1, _X2, _Y2) Then
                        RaiseEvent AreaChanged(Me, EventArgs.Empty)
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets X1 and Y1 as one change: without an open batch it opens one, so the two setters neither
    ''' normalize nor raise the event separately, then normalizes once. If the caller already had a
    ''' batch open, that batch stays open and only the empty flag is refreshed.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property TopLeft As Point Implements IArea.TopLeft
        Get
            Return New Point(_X1, _Y1)
        End Get
        Set(value As Point)
            If value.X <> _X1 Or value.Y <> _Y1 Then
                Dim wasInit As Boolean = _isInit
                If Not wasInit Then BeginInit()
                X1 = value.X
                Y1 = value.Y
                ' VB reads this as isEmpty = (FillSize = 0): the first = assigns, the second
                ' compares.
                isEmpty = FillSize = 0
                If Not wasInit Then EndInit(False)
                ' _isInit is still True here only when the caller's own batch was open before this
                ' setter ran.
                If Not _isInit Then
                    Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
                    isEmpty = FillSize = 0 'Dieser check muss nochmal nach der CheckRectangle Orientation exekutiert werden... 
                    'Wenn das Rechteck bei der überprüfung umgedreht werden musste obwohl x1/y1 < x2/y2,
                    'Würde die Fläche 0 sein, obwohl die Eigenschaften Height und Width unterschiedlich sind...
                    If Not r And (_X1 <> value.X Or _Y1 <> value.Y) Then
                        r = True
                    End If
                    If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
                Else
                    isEmpty = FillSize = 0
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mirrors TopLeft for X2 and Y2; here the empty flag is refreshed by the X2 and Y2 setters
    ''' instead of before EndInit.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property BottomRight As Point Implements IArea.BottomRight
        Get
            Return New Point(_X2, _Y2)
        End Get
        Set(value As Point)
            If value.X <> _X2 Or value.Y <> _Y2 Then
                Dim wasInit As Boolean = _isInit
                If Not wasInit Then BeginInit()
                X2 = value.X
                Y2 = value.Y
                If Not wasInit Then EndInit(False)
                If Not _isInit Then
                    Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
                    isEmpty = FillSize = 0 'Dieser check muss nochmal nach der CheckRectangle Orientation exekutiert werden... 
                    'Wenn das Rechteck bei der überprüfung umgedreht werden musste obwohl x1/y1 < x2/y2,
                    'Würde die Fläche 0 sein, obwohl die Eigenschaften Height und Width unterschiedlich sind...
                    If Not r And (_X2 <> value.X Or _Y2 <> value.Y) Then
                        r = True
                    End If
                    If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
                Else
                    isEmpty = FillSize = 0
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Distance between the corners, not a cell count: columns 2 and 8 give 6 although seven
    ''' columns are covered. Math.Abs keeps it non-negative while a batch holds unswapped corners.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Width As Integer Implements IArea.Width
        Get
            Return Math.Abs(_X2 - _X1)
        End Get
    End Property
    ''' <summary>
    ''' Same as Width for rows; corners 3 and 5 give 2 for three rows.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Height As Integer Implements IArea.Height
        Get
            Return Math.Abs(_Y2 - _Y1)
        End Get
    End Property
    <Browsable(False)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FillSize As Integer Implements IArea.FillSize 'cells from corner to corner, both included
        Get
            ' Example: 2,3;8,5 gives (2+1)*(6+1) = 21 cells; both factors are at least 1.
            Return (Height + 1) * (Width + 1)
        End Get
    End Property

    ''' <summary>
    ''' An empty area equals every other empty area, converts to a zero Rectangle and is ignored by
    ''' Shift, ScaleAbs and Rotate. Setting True zeroes the corner fields directly; setting False
    ''' leaves them as they are, and neither raises AreaChanged.
    ''' </summary>
    <Browsable(False)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property isEmpty As Boolean Implements IArea.isEmpty
        Get
            Return _isEmpty
        End Get
        Set(value As Boolean)
            If Not value.Equals(_isEmpty) Then
                _isEmpty = value
                If value Then
                    _X1 = 0
                    _X2 = 0
                    _Y1 = 0
                    _Y2 = 0
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The numbered DisplayNames order the grid rows Top, Left, Bottom, Right; DefaultValue(0)
    ''' keeps zero corners out of designer code, and Repaint redraws the grid so Width and Height
    ''' follow an edit. Outside a batch a change is normalized at once, so a Left typed beyond Right
    ''' swaps the two columns.
    ''' </summary>
    <DisplayName("2. Left (X1)")>
    <DefaultValue(0)>
    <NotifyParentProperty(True)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)>
    <RefreshProperties(RefreshProperties.Repaint)>
    <Browsable(True)>
    Public Property X1 As Integer Implements IArea.X1
        Get
            Return _X1
        End Get
        Set(value As Integer)
            If Not value.Equals(_X1) Then
                _X1 = value
                ' This runs even between BeginInit and EndInit. Corners always cover at least one
                ' cell, so it only ever clears the flag.
                isEmpty = FillSize = 0
                ' Inside a batch the corner stays as given, possibly with X1 > X2, until the batch
                ' owner runs CheckRectangleOrientation.
                If Not _isInit Then
                    Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
                    If Not r And _X1 <> value Then r = True
                    If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as X1, for the right column.
    ''' </summary>
    <DisplayName("4. Right (X2)")>
    <DefaultValue(0)>
    <NotifyParentProperty(True)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)>
    <RefreshProperties(RefreshProperties.Repaint)>
    <Browsable(True)>
    Public Property X2 As Integer Implements IArea.X2
        Get
            Return _X2
        End Get
        Set(value As Integer)
            If Not value.Equals(_X2) Then
                _X2 = value
                isEmpty = FillSize = 0
                If Not _isInit Then
                    Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
                    If Not r And _X2 <> value Then r = True
                    If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as X1, for the top row.
    ''' </summary>
    <DisplayName("1. Top (Y1)")>
    <DefaultValue(0)>
    <NotifyParentProperty(True)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)>
    <RefreshProperties(RefreshProperties.Repaint)>
    <Browsable(True)>
    Public Property Y1 As Integer Implements IArea.Y1
        Get
            Return _Y1
        End Get
        Set(value As Integer)
            If Not value.Equals(_Y1) Then
                _Y1 = value
                isEmpty = FillSize = 0
                If Not _isInit Then
                    Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
                    If Not r And _Y1 <> value Then r = True
                    If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as X1, for the bottom row.
    ''' </summary>
    <DisplayName("3. Bottom (Y2)")>
    <DefaultValue(0)>
    <NotifyParentProperty(True)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)>
    <RefreshProperties(RefreshProperties.Repaint)>
    <Browsable(True)>
    Public Property Y2 As Integer Implements IArea.Y2
        Get
            Return _Y2
        End Get
        Set(value As Integer)
            If Not value.Equals(_Y2) Then
                _Y2 = value
                isEmpty = FillSize = 0
                If Not _isInit Then
                    Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
                    If Not r And _Y2 <> value Then r = True
                    If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Update, Shift, ScaleAbs, Rotate and the constructors open their own batch, so calling one of
    ''' them inside a caller's batch ends that batch when they call EndInit.
    ''' </summary>
    Public Overloads Sub BeginInit()
        _isInit = True
    End Sub
    ''' <summary>
    ''' With refresh True the corners are swapped and clamped but no AreaChanged is raised; the
    ''' operations here pass False and normalize themselves so they can decide about the event.
    ''' </summary>
    Public Overloads Sub EndInit(Optional refresh As Boolean = True)
        _isInit = False
        If refresh Then CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub

    ''' <summary>
    ''' Copies all four corners from a as one change. When a equals this area and both are empty,
    ''' the recomputed flag turns this area into the single cell at 0,0 and AreaChanged is raised.
    ''' </summary>
    Public Overloads Sub Update(a As IArea) Implements IArea.Update
        If Not a.Equals(Me) Then
            BeginInit()
            ' The order of these assignments is free, because inside the batch the setters neither
            ' normalize nor raise events.
            X2 = a.X2
            X1 = a.X1
            Y1 = a.Y1
            Y2 = a.Y2
            EndInit(False)
            ' One normalization for all four corners; r is True when the swap or the clamp moved a
            ' corner.
            Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
            If isEmpty Then isEmpty = FillSize = 0
            If Not r And (_X1 <> a.X1 Or _Y1 <> a.Y1 Or _X2 <> a.X2 Or _Y2 <> a.Y2) Then
                r = True
            End If
            If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
        Else
            If isEmpty Then
                isEmpty = FillSize = 0
                If Not isEmpty Then
                    RaiseEvent AreaChanged(Me, EventArgs.Empty)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as Update(IArea) with raw coordinates, which may come in any order:
    ''' Update(8,5,2,3) stores 2,3;8,5.
    ''' </summary>
    Public Overloads Sub Update(xpos1 As Integer, ypos1 As Integer, xpos2 As Integer, ypos2 As Integer) Implements IArea.Update
        If xpos1 <> _X1 Or ypos1 <> _Y1 Or xpos2 <> _X2 Or ypos2 <> _Y2 Then
            BeginInit()
            X2 = xpos2
            X1 = xpos1
            Y1 = ypos1
            Y2 = ypos2
            EndInit(False)
            Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
            If isEmpty Then isEmpty = FillSize = 0
            If Not r And (_X1 <> xpos1 Or _Y1 <> ypos1 Or _X2 <> xpos2 Or _Y2 <> ypos2) Then
                r = True
            End If
            If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
        Else
            ' No coordinate differs, but an empty area given its own zero corners becomes the
            ' non-empty cell at 0,0 and raises AreaChanged.
            If isEmpty Then
                isEmpty = FillSize = 0
                If Not isEmpty Then
                    RaiseEvent AreaChanged(Me, EventArgs.Empty)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves both corners by p, keeping the size unless the Boundary clamps a side. Example:
    ''' 2,3;8,5 shifted by (1,-1) becomes 3,2;9,4.
    ''' </summary>
    Public Overloads Sub Shift(p As Point) Implements IArea.Shift
        If isEmpty Then Exit Sub
        ' Point.IsEmpty is True only for 0,0, so a zero offset changes nothing and raises nothing.
        If Not p.IsEmpty Then
            BeginInit()
            ' The old corners let r turn True for a plain move, which the orientation check alone
            ' would not report.
            Dim oldV() As Integer = {_X1, _Y1, _X2, _Y2}
            X2 += (p.X)
            X1 += (p.X)
            Y1 += (p.Y)
            Y2 += (p.Y)
            EndInit(False)
            Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
            If isEmpty Then isEmpty = FillSize = 0
            If Not r And (_X1 <> oldV(0) Or _Y1 <> oldV(1) Or _X2 <> oldV(2) Or _Y2 <> oldV(3)) Then
                r = True
            End If
            If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Grows or shrinks by p while the corner chosen by fixp stays put: X1 keeps top-left, X2
    ''' bottom-right, Y1 top-right (X2,Y1) and Y2 bottom-left (X1,Y2). Example: 0,0;4,4 with p =
    ''' (2,3) and fixp X1 gives 0,0;6,7. Any other fixp, such as CENTER, leaves the corners as they
    ''' were.
    ''' </summary>
    Public Overloads Sub ScaleAbs(p As Point, Optional fixp As enumRotateOrigin = enumRotateOrigin.X1) Implements IArea.ScaleAbs
        If isEmpty Then Exit Sub
        If Not p.IsEmpty Then
            BeginInit()
            Dim oldV() As Integer = {_X1, _Y1, _X2, _Y2}
            Select Case fixp
                Case enumRotateOrigin.X1
                    ' Negative components shrink the area; if the moving corner passes the fixed
                    ' one, the later orientation check swaps them. For example, 0,0;4,4 with p =
                    ' (-6,0) ends as -2,0;0,4.
                    X2 += p.X
                    Y2 += p.Y
                Case enumRotateOrigin.X2
                    X1 -= p.X
                    Y1 -= p.Y
                Case enumRotateOrigin.Y1
                    X1 -= p.X
                    Y2 += p.Y
                Case enumRotateOrigin.Y2
                    X2 += p.X
                    Y1 -= p.Y
            End Select
            EndInit(False)
            'If y2 up < y1 down then, if x2 right< x1 left then
            Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
            If isEmpty Then isEmpty = FillSize = 0
            If Not r And (_X1 <> oldV(0) Or _Y1 <> oldV(1) Or _X2 <> oldV(2) Or _Y2 <> oldV(3)) Then r = True
            If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Swaps width and height, a quarter turn on the cell grid; a square has nothing to swap.
    ''' oldV(3)-oldV(1) is the old height and oldV(2)-oldV(0) the old width.
    ''' </summary>
    Public Overloads Sub Rotate(Optional fixp As enumRotateOrigin = enumRotateOrigin.CENTER) Implements IArea.Rotate
        If isEmpty Then Exit Sub
        If Width = Height Then Exit Sub
        Dim oldV() As Integer = {_X1, _Y1, _X2, _Y2}
        BeginInit()
        Select Case fixp
            Case enumRotateOrigin.X1
                ' Top-left stays: 2,3;8,5 (width 6, height 2) becomes 2,3;4,9.
                X2 = _X1 + Math.Abs(oldV(3) - oldV(1))
                Y2 = _Y1 + Math.Abs(oldV(2) - oldV(0))
            Case enumRotateOrigin.X2
                ' Keeps X2 and Y1 and places Y2 above Y1: 2,3;8,5 gives 6,3;8,-3, which the
                ' orientation check stores as 6,-3;8,3.
                X1 = _X2 - Math.Abs(oldV(3) - oldV(1))
                Y2 = _Y1 - Math.Abs(oldV(2) - oldV(0))
            Case enumRotateOrigin.Y1
                ' Keeps X2 and Y1 and grows downward: 2,3;8,5 becomes 6,3;8,9.
                X1 = _X2 - Math.Abs(oldV(3) - oldV(1))
                Y2 = _Y1 + Math.Abs(oldV(2) - oldV(0))
            Case enumRotateOrigin.Y2
                ' Keeps X1 and places Y2 above Y1: 2,3;8,5 gives 2,3;4,-3, stored as 2,-3;4,3.
                X2 = _X1 + Math.Abs(oldV(3) - oldV(1))
                Y2 = _Y1 - Math.Abs(oldV(2) - oldV(0))
            Case enumRotateOrigin.CENTER
                'Um die selektion um die mittlere position des aktuellen rechtecks herum zu rotieren, wird diese entweder vergrößert oder verkleinert, je nach dem
                'Ob es positiv oder negativ rotiert wird. 
                Dim sizediff As Integer = Math.Abs(Width - Height)
                ' b1 is half the difference rounded down and b2 rounded up, so b1 + b2 is exactly
                ' the difference moved from one dimension to the other.
                Dim b1 As Integer = Math.Floor(sizediff / 2), remainder As Integer = 0
                Dim b2 As Integer = Math.DivRem(sizediff, 2, remainder) + If(remainder > 0, 1, 0)
                ' Taken before any setter runs, because Width and Height are computed live and
                ' change halfway through the four steps.
                Dim hw As Boolean = (Width > Height)
                ' Example: 0,0;6,2 gives difference 4 and b1 = b2 = 2, so it becomes 2,-2;4,4
                ' around the same centre 3,1. With 0,0;5,2, b1 = 1 and b2 = 2 give 1,-1;3,4, and
                ' the centre moves by half a cell.
                X1 += If(hw, +b1, -b1)
                Y1 += If(hw, -b1, +b1)
                X2 += If(hw, -b2, +b2)
                Y2 += If(hw, +b2, -b2)
        End Select
        EndInit(False)
        ' A Boundary may clamp the turned area, and then width and height do not simply trade
        ' places.
        Dim r As Boolean = CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
        If isEmpty Then isEmpty = FillSize = 0
        If Not r And (_X1 <> oldV(0) Or _Y1 <> oldV(1) Or _X2 <> oldV(2) Or _Y2 <> oldV(3)) Then r = True
        If r Then RaiseEvent AreaChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Width and Height are corner distances, so this matches New(Rectangle), which sets X2 = X +
    ''' Width: Rectangle(2,3,4,5) and 2,3;6,8 convert into each other. The result is one cell
    ''' narrower and shorter than FillSize counts.
    ''' </summary>
    Public Function toDrawingRectangle() As Rectangle Implements IArea.toDrawingRectangle
        If isEmpty Then Return New Rectangle(0, 0, 0, 0)
        Return New Rectangle(_X1, _Y1, Width, Height)
    End Function

    ''' <summary>
    ''' Same mapping as toDrawingRectangle, as single-precision values.
    ''' </summary>
    Public Function toDrawingRectangleF() As RectangleF Implements IArea.toDrawingRectangleF
        If isEmpty Then Return New RectangleF(0, 0, 0, 0)
        Return New RectangleF(_X1, _Y1, Width, Height)
    End Function

    Public Overrides Function ToString() As String Implements IArea.ToString
        ' The format matches what New(String) parses. An empty area gives "0,0;0,0".
        If isEmpty Then Return "0,0;0,0"
        Return String.Format("{0},{1};{2},{3}", _X1, _Y1, _X2, _Y2)
    End Function

    ''' <summary>
    ''' Two empty areas are equal whatever their stored corners; otherwise the four corners decide.
    ''' Boundary plays no part, and any object that is not an Area, a Rectangle included, is
    ''' unequal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean Implements IArea.Equals
        If obj IsNot Nothing Then
            If TypeOf obj Is Area Then
                If CType(obj, Area).isEmpty And _isEmpty Then
                    Return True
                ElseIf CType(obj, Area).isEmpty Or _isEmpty Then
                    'eine von 2 area's ist leer, aber nicht beide. 
                    Return False
                ElseIf CType(obj, Area).X1 <> _X1 OrElse
                        CType(obj, Area).X2 <> _X2 OrElse
                        CType(obj, Area).Y1 <> _Y1 OrElse
                        CType(obj, Area).Y2 <> _Y2 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Goes through the copy constructor, so the Boundary is copied along with the corners.
    ''' </summary>
    Public Function Clone() As IArea Implements IArea.Clone
        Return New Area(Me, Nothing)
    End Function

    ''' <summary>
    ''' An area at 0,0/0,0; the other constructors start here.
    ''' </summary>
    Public Sub New()
        ' No corner is set yet, so the area starts empty.
        _isEmpty = True
    End Sub
    ''' <summary>
    ''' x1,y1/x2,y2
    ''' </summary>
    ''' <param name="tl">Top Left</param>
    ''' <param name="br">Bottom Right</param>
    ''' 
    Public Sub New(tl As Point, br As Point)
        ' Starts from New(), so the area is empty; a corner equal to the zero start value never
        ' changes a setter, so New(Point.Empty, Point.Empty) stays empty.
        MyClass.New()
        BeginInit()
        X1 = tl.X
        Y1 = tl.Y
        X2 = br.X
        Y2 = br.Y
        EndInit(False)
        ' One normalization after the batch, so the two points may be given in any order.
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub
    ''' <summary>
    ''' x1,y1;x2,y2 (wie auch immer nun die Reihenfolge ist von oboen nach unten oder unten nach oben x1,y1 oder x2,y2)
    ''' </summary>
    ''' <param name="s">Text Format String</param>
    ''' 
    Public Sub New(s As String)
        ' Parses the ToString format, e.g. "8,5;2,3", stored as 2,3;8,5. Each part must pass
        ' IsNumeric; CInt rounds fractions and Math.Abs drops minus signs, so "-4,2;6,1" gives
        ' 4,1;6,2. Parts after the first two of each pair are ignored, and text that fails a check
        ' leaves the area empty.
        MyClass.New()
        BeginInit()
        If InStr(1, s, ";") > 0 Then
            Dim pairs() As String = Split(s.ToString, ";")
            If InStr(1, pairs(0), ",") > 0 And InStr(1, pairs(1), ",") > 0 Then
                Dim p1() As String = Split(pairs(0).ToString, ","), p2() As String = Split(pairs(1).ToString, ",")
                If IsNumeric(p1(0).Trim) AndAlso IsNumeric(p1(1).Trim) AndAlso IsNumeric(p2(0).Trim) AndAlso IsNumeric(p2(1).Trim) Then
                    X1 = Math.Abs(CInt(p1(0).Trim))
                    Y1 = Math.Abs(CInt(p1(1).Trim))
                    X2 = Math.Abs(CInt(p2(0).Trim))
                    Y2 = Math.Abs(CInt(p2(1).Trim))
                    ' Set here because corners that stay at 0 never reach a setter; "0,0;0,0"
                    ' therefore yields the single cell at 0,0.
                    isEmpty = Not (FillSize > 0)
                End If
            End If
        End If
        EndInit(False)
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub
    ''' <summary>
    ''' Math.Round without a mode rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5
    ''' becomes 4.
    ''' </summary>
    Public Sub New(tl As PointF, br As PointF)
        MyClass.New()
        BeginInit()
        X1 = CInt(Math.Round(tl.X, 0))
        Y1 = CInt(Math.Round(tl.Y, 0))
        X2 = CInt(Math.Round(br.X, 0))
        Y2 = CInt(Math.Round(br.Y, 0))
        EndInit(False)
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub
    ''' <summary>
    ''' Nothing or an empty array leaves the area empty; one point gives a single-cell area there,
    ''' and only the first two points are read. The orientation check runs only for two points, as
    ''' one point needs no swap and no Boundary exists yet.
    ''' </summary>
    Public Sub New(pnts() As Point)
        MyClass.New()
        If pnts IsNot Nothing Then
            BeginInit()
            Dim bErstPaar As Boolean = False
            If pnts.Length > 0 Then
                X1 = pnts(0).X
                Y1 = pnts(0).Y
                If pnts.Length > 1 Then
                    X2 = pnts(1).X
                    Y2 = pnts(1).Y
                    bErstPaar = True
                Else
                    'Falls nur ein Punkt geliefert wird, genauso verfahren wie sonst auch,
                    X2 = _X1
                    Y2 = _Y1
                End If
            End If
            EndInit(False)
            If bErstPaar Then
                CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Missing values are filled from earlier ones: {5} gives the cell 5,5, {5,7} the cell 5,7,
    ''' {1,2,9} the row 1,2;9,2, and four values set both corners. Values past the fourth are
    ''' ignored.
    ''' </summary>
    Public Sub New(list() As Integer)
        MyClass.New()
        If list IsNot Nothing Then
            BeginInit()
            Dim bErstesPaar As Boolean = False
            If list.Length > 0 Then
                X1 = list(0)
                If list.Length > 1 Then
                    Y1 = list(1)
                    If list.Length > 2 Then 'list length 3
                        X2 = list(2)
                        If list.Length > 3 Then  'lenght 4 
                            Y2 = list(3)
                        Else
                            Y2 = _Y1
                        End If
                        bErstesPaar = True
                    Else 'length 2 
                        X2 = _X1
                        Y2 = _Y1
                    End If
                Else 'Length 1
                    Y1 = _X1
                    X2 = _X1
                    Y2 = _Y1
                End If
            End If
            EndInit(False)
            If bErstesPaar Then
                CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="xpos1">A positive value is as starting point x of the rectangle expected (left)</param>
    ''' <param name="ypos1">A positive value is as starting point y of the rectangle expected (top)</param>
    ''' <param name="xpos2">A positive value is as ending point x of the rectangle expected (right)</param>
    ''' <param name="ypos2">A positive value is as ending point y of the rectangle expected (bottom)</param>
    ''' 
    Public Sub New(xpos1 As Integer, ypos1 As Integer, xpos2 As Integer, ypos2 As Integer)
        MyClass.New()
        BeginInit()
        X1 = xpos1
        Y1 = ypos1
        X2 = xpos2
        Y2 = ypos2
        EndInit(False)
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
        ' Corners on one cell cover that cell, at 0,0 as well.
        isEmpty = FillSize = 0
    End Sub
    ''' <summary>
    ''' A negative Width or Height puts X2 or Y2 before the first corner, which the orientation
    ''' check swaps.
    ''' </summary>
    Public Sub New(r As Rectangle)
        MyClass.New()
        BeginInit()
        X1 = r.X
        Y1 = r.Y
        X2 = _X1 + r.Width
        Y2 = _Y1 + r.Height
        EndInit(False)
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub
    ''' <summary>
    ''' Writes the fields directly, not through the setters; Width and Height are rounded separately
    ''' before being added to the rounded origin.
    ''' </summary>
    Public Sub New(r As RectangleF)
        MyClass.New()
        _X1 = Math.Round(r.X, 0)
        _Y1 = Math.Round(r.Y, 0)
        _X2 = _X1 + CInt(Math.Round(r.Width, 0))
        _Y2 = _Y1 + CInt(Math.Round(r.Height, 0))
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub

    ''' <summary>
    ''' bounds replaces the source's Boundary only when it is a Rectangle; Nothing or any other
    ''' object copies a.Boundary. The Boundary is set first, so the final orientation check clamps
    ''' the copied corners into it.
    ''' </summary>
    Public Sub New(a As Area, Optional bounds As Object = Nothing) 'optional bounds as rectangle (same as drawing.rectangle)
        MyClass.New()
        If bounds Is Nothing Then
            Boundary = a.Boundary
        ElseIf TypeOf bounds Is Rectangle Then
            Boundary = CType(bounds, Rectangle)
        Else
            Boundary = a.Boundary
        End If

        BeginInit()
        X1 = a.X1
        X2 = a.X2
        Y1 = a.Y1
        Y2 = a.Y2
        EndInit(False)
        CheckRectangleOrientation(_X1, _Y1, _X2, _Y2)
    End Sub

    ''' <summary>
    ''' Declared Narrowing, so with Option Strict On it needs an explicit CType; the widening
    ''' direction back converts implicitly and gives a zero Rectangle for an empty area.
    ''' </summary>
    Public Shared Narrowing Operator CType(r As Rectangle) As Area
        Return New Area(r)
    End Operator
    Public Shared Widening Operator CType(a As Area) As Rectangle
        Return a.toDrawingRectangle
    End Operator
    Public Shared Narrowing Operator CType(r As RectangleF) As Area
        Return New Area(r)
    End Operator
    Public Shared Widening Operator CType(a As Area) As RectangleF
        Return a.toDrawingRectangleF
    End Operator

    ''' <summary>
    ''' Checks if any boundaries that have been set for this object and restricts the area of this object if necessary
    ''' </summary>
    ''' <returns>True if any boundary affected any value, false if none (also false if boundary property is set to an empty rectangle)</returns>
    Private Function CheckRectangleBoundary(ByRef xpos1 As Integer, ByRef ypos1 As Integer, ByRef xpos2 As Integer, ByRef ypos2 As Integer) As Boolean
        ' o keeps the incoming values to report whether anything was clamped. Right and Bottom
        ' count as inside: with Boundary 0,0,80,25 a corner at 90,30 becomes 80,25 and one at -3,4
        ' becomes 0,4.
        Dim o() As Integer = {xpos1, ypos1, xpos2, ypos2}
        ' Rectangle.IsEmpty is True only when X, Y, Width and Height are all zero, so a boundary
        ' like 5,5,0,0 still clamps every corner to 5,5.
        If Not _Boundary.IsEmpty Then
            If xpos1 < _Boundary.X Then
                xpos1 = _Boundary.X
            ElseIf xpos1 > _Boundary.Right Then
                xpos1 = _Boundary.Right
            End If
            If xpos2 < _Boundary.X Then
                xpos2 = _Boundary.X
            ElseIf xpos2 > _Boundary.Right Then
                xpos2 = _Boundary.Right
            End If
            If ypos1 < _Boundary.Y Then
                ypos1 = _Boundary.Y
            ElseIf ypos1 > _Boundary.Bottom Then
                ypos1 = _Boundary.Bottom
            End If
            If ypos2 < _Boundary.Y Then
                ypos2 = _Boundary.Y
            ElseIf ypos2 > _Boundary.Bottom Then
                ypos2 = _Boundary.Bottom
            End If
            If xpos1 <> o(0) Or ypos1 <> o(1) Or xpos2 <> o(2) Or ypos2 <> o(3) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Swaps first so the clamp sees the real left and top edges, then clamps. It rewrites its
    ''' ByRef arguments, the fields, so it neither touches isEmpty nor raises events. Returns True
    ''' if anything changed; 8,5;2,3 becomes 2,3;8,5 and returns True.
    ''' </summary>
    Private Function CheckRectangleOrientation(ByRef xpos1 As Integer, ByRef ypos1 As Integer, ByRef xpos2 As Integer, ByRef ypos2 As Integer) As Boolean
        Dim o() As Integer = {xpos1, ypos1, xpos2, ypos2}
        Dim tmp As Integer = -1, forceToBoundary As Boolean = False
        If xpos2 < xpos1 Then
            tmp = xpos1
            xpos1 = xpos2
            xpos2 = tmp
        End If
        If ypos2 < ypos1 Then
            tmp = ypos1
            ypos1 = ypos2
            ypos2 = tmp
        End If
        forceToBoundary = CheckRectangleBoundary(xpos1, ypos1, xpos2, ypos2)
        ' The boundary result only reports clamping, so a swap alone is found by comparing with o.
        If Not forceToBoundary AndAlso (xpos1 <> o(0) Or ypos1 <> o(1) Or xpos2 <> o(2) Or ypos2 <> o(3)) Then
            forceToBoundary = True
        End If
        Return forceToBoundary
    End Function
#Region "IDisposable Support"
    Private disposedValue As Boolean ' Dient zur Erkennung überflüssiger Aufrufe.

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Resets Boundary to Rectangle.Empty; later changes are no longer clamped, and the
                ' corners are kept.
                _Boundary = Nothing
            End If
        End If
        ' Set on every call, so a second Dispose does nothing more.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Release all resources used by this object. 
    ''' </summary>
    ''' 
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
        ' Put cleanup code in Dispose(disposing As Boolean) above.
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' TypeConverter for some property to handle in such ways
    ''' </summary>
    Public Class AreaConverter
        Inherits ExpandableObjectConverter

        ''' <summary>
        ''' String conversion lets a PropertyGrid show and accept the area as "x1,y1;x2,y2", while
        ''' the ExpandableObjectConverter base still lists the browsable X1 to Y2 as child rows.
        ''' </summary>
        Public Overloads Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            If destinationType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            If sourceType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) Then
                ' A null value shows the same text as an empty area.
                If value Is Nothing Then Return "0,0;0,0"
                Return CType(value, Area).ToString()
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        Public Overloads Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            If TypeOf value Is String Then
                ' Spaces are removed first, so "2, 3; 8, 5" parses; text that fails New(String)'s
                ' format checks yields an empty area.
                Return New Area(Replace(CStr(value), " ", ""))
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class


End Class
