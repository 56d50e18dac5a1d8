' Groups per-axis flags with scale, translation, rotation and mesh-center vectors for one mesh
' transform.
Namespace Math
Public Structure MeshTrans
    Public Center As TriBolean
    Public FlipAxis As TriBolean
    Public Mirrow As TriBolean
    Public Scale As Vector3
    Public Translate As Vector3
    Public Rotate As Vector3
    Public MeshCenter As Vector3
End Structure
End Namespace
