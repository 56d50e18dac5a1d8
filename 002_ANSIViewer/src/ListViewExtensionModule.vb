''' <summary>
''' Empty class declaration with no members, fields or behavior.
''' </summary>
Public Class ListViewExtensionModule

End Class
