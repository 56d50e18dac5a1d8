''' <summary>Represents an area within a document. </summary>
''' <remarks>This is equivelent to System.Drawing.Rectangle</remarks>
Public Interface IArea

#Region "Properties"

  ''' <summary>
  ''' The event passes plain EventArgs, so handlers must read the new position and size from the
  ''' sender.
  ''' </summary>
  Event AreaChanged(sender As Object, e As EventArgs)
  ''' <summary>
  ''' Position and dimensions of area
  ''' </summary>
  ''' <value>The drawing rectangle.</value>
  ''' <returns></returns>
  Property Boundary() As Rectangle
  ''' <summary>
  ''' X1 and Y1 The point resp. coordinates at the Top Left.
  ''' </summary>
  ''' <value>The top left.</value>
  ''' <returns></returns>
  Property TopLeft() As Point
  ''' <summary>
  ''' X2 and Y2 The point resp. coordinates at the Bottom Right.
  ''' </summary>
  ''' <returns></returns>
  Property BottomRight() As Point
  ''' <summary>
  ''' An area also knows it's width (X2-X1)
  ''' </summary>
  ''' <value>width.</value>
  ''' <returns>Number of pixels in horizontal direction</returns>
  ReadOnly Property Width() As Integer
  ''' <summary>
  ''' An area also knows it's height (Y2-Y1)
  ''' </summary>
  ''' <value>The height.</value>
  ''' <returns>Number of pixels in vertical direction.</returns>
  ReadOnly Property Height() As Integer
  ReadOnly Property FillSize() As Integer
  ''' <summary>
  ''' Equals is documented for non-empty areas only, so check this before comparing two areas.
  ''' </summary>
  Property isEmpty() As Boolean
  ''' <summary>
  ''' X-component of TopLeft-point
  ''' </summary>
  ''' <value>The X-component of TopLeft (X1).</value>
  ''' <returns></returns>
  Property X1() As Integer
  ''' <summary>
  ''' X-component of BottomRight-point
  ''' </summary>
  ''' <value>The X-component of BottomRight (X2).</value>
  ''' <returns></returns>
  Property X2() As Integer
  ''' <summary>
  ''' Y-component of TopLeft-point
  ''' </summary>
  ''' <value>The Y-component of TopLeft (Y1).</value>
  ''' <returns></returns>
  Property Y1() As Integer
  ''' <summary>
  ''' Y-component of BottomRight-Point
  ''' </summary>
  ''' <value>The Y-component of BottomRight (Y2).</value>
  ''' <returns></returns>
  Property Y2() As Integer

#End Region

  ''' <summary>
  ''' Takes the corners from another area instead of four separate coordinates.
  ''' </summary>
  Sub Update(ByVal a As IArea)
  ''' <summary>
  ''' Arguments are corner coordinates in the order X1, Y1, X2, Y2, not X, Y, Width, Height as in
  ''' Rectangle.
  ''' </summary>
  Sub Update(ByVal xpos1 As Integer, ByVal ypos1 As Integer, ByVal xpos2 As Integer, ByVal ypos2 As Integer)
  Sub Shift(ByVal p As Point)
  ''' <summary>
  ''' Scale Absolut by a specified factor (percentage) which fixes on of X1,X2,Y1,Y2.
  ''' by default, X1 as origin is fixed.
  ''' e.g. 100%, does not change anything
  ''' e.g. 200%, all coordinates are doubled, in respect to origin.
  ''' Width and Height increases by 200%, which might result in a size increase of 400% e.g. (40*200%)*(20*200%) Picture element grow for 4 times the size.
  ''' </summary>
  ''' <param name="p">Percentage to scale, as Point/Conainters Width/Height with cX;cy (NOT x100)</param>
  ''' <param name="fixp">Point which dont scale (X1, X2, Y1, Y2)</param>
  Sub ScaleAbs(ByVal p As Point, Optional ByVal fixp As enumRotateOrigin = enumRotateOrigin.X1) '(Percentage)

  ''' <summary>
  ''' Change Width/Height, to flip Horizontal and Vertical
  ''' </summary>
  ''' <param name="fixp">Center of Mass for rotation, default to the center of area</param>
  Sub Rotate(Optional ByVal fixp As enumRotateOrigin = enumRotateOrigin.CENTER)
  ''' <summary>
  ''' Rectangle stores a width, not a second corner, so X1=10 and X2=50 should give X=10 and
  ''' Width=40.
  ''' </summary>
  Function toDrawingRectangle() As Rectangle
  ''' <summary>
  ''' Same area as toDrawingRectangle, in single-precision coordinates.
  ''' </summary>
  Function toDrawingRectangleF() As RectangleF
  ''' <summary>
  ''' Return a string of the format "(X1, Y1)-(X2, Y2)".
  ''' </summary>
  ''' <returns></returns>
  Function ToString() As String
  ''' <summary>
  ''' Two non empty area comparision
  ''' </summary>
  ''' <param name="obj"></param>
  ''' <returns></returns>
  Overloads Function Equals(ByVal obj As Object) As Boolean
  ''' <summary>
  ''' Returns the interface type, so callers that need the concrete class must cast the result.
  ''' </summary>
  Function Clone() As IArea

End Interface
