' Holds one independent Boolean flag for each of the X, Y and Z axes.
Namespace Math
Public Structure TriBolean
    Public X As Boolean
    Public Y As Boolean
    Public Z As Boolean
End Structure
End Namespace
