''' <summary>
''' Declares a public class with no fields, properties or methods.
''' </summary>
Public Class Matrix3

End Class
