Imports System.Drawing

''' <summary>
''' Holds a position and a size, like IArea, but Width and Height are properties here instead of
''' values derived from corners. SetMin and SetMax each take a Size, a Point, another IDimension or
''' a separate width and height. Area is an Integer, so a size such as 50000 x 50000 (2.5 billion)
''' cannot be represented.
''' </summary>
Public Interface IDimension

  ''' <summary>
  ''' Width property
  ''' </summary>
  ''' <returns></returns>
  Property Width() As Integer

  ''' <summary>
  ''' Height property
  ''' </summary>
  ''' <returns></returns>
  Property Height() As Integer

  ''' <summary>
  ''' X coordinate of the top left corner
  ''' </summary>
  ''' <returns></returns>
  Property X() As Integer

  ''' <summary>
  ''' Y coordinate of the top left corner
  ''' </summary>
  ''' <returns></returns>
  Property Y() As Integer

  ''' <summary>
  ''' Calculates the area of the dimension
  ''' </summary>
  ReadOnly Property Area() As Integer

  ''' <summary>
  ''' Adjust dimension to minimum size
  ''' </summary>
  ''' <param name="s"></param>
  Sub SetMin(ByVal s As Size)

  ''' <summary>
  ''' Adjust dimension to minimum size
  ''' </summary>
  ''' <param name="s"></param>
  Sub SetMin(ByVal s As Point)

  ''' <summary>
  ''' Adjust dimension to minimum size
  ''' </summary>
  ''' <param name="s"></param>
  Sub SetMin(ByVal s As IDimension)

  ''' <summary>
  ''' Adjust dimension to minimum size
  ''' </summary>
  ''' <param name="w"></param>
  ''' <param name="h"></param>
  Sub SetMin(ByVal w As Integer, ByVal h As Integer)

  ''' <summary>
  ''' Adjust dimension to maximum size
  ''' </summary>
  ''' <param name="s"></param>
  Sub SetMax(ByVal s As Size)

  ''' <summary>
  ''' Adjust dimension to maximum size
  ''' </summary>
  ''' <param name="s"></param>
  Sub SetMax(ByVal s As Point)

  ''' <summary>
  ''' Adjust dimension to maximum size
  ''' </summary>
  ''' <param name="s"></param>
  Sub SetMax(ByVal s As IDimension)

  ''' <summary>
  ''' Adjust dimension to maximum size
  ''' </summary>
  ''' <param name="w"></param>
  ''' <param name="h"></param>
  Sub SetMax(ByVal w As Integer, ByVal h As Integer)

  ''' <summary>
  ''' Change Width/Height
  ''' </summary>
  Sub Flip()


End Interface
