''' <summary>
''' Declares an empty public class that has no members or behaviour.
''' </summary>
Public Class ListViewExtensionModule

End Class
