''' <summary>
''' Based on a struct designed to describe the motion of small groups of pixels.
''' </summary>
''' <remarks>
''' I have added a ZVelocity to speed up screen droping, and flying outta the zero g energy ion screen degrader.
''' </remarks>
Public Structure Point3d
    ''' <summary>
    ''' In a structure, fields declared with Dim are Public.
    ''' </summary>
    Dim x As Single
    Dim y As Single
    Dim z As Single
    Dim zvel As Single
End Structure
