''' <summary>
''' An empty public class with no members, so it has no behavior.
''' </summary>
Public Class Class1

End Class
