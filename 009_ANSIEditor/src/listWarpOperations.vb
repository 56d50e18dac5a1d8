''' <summary>
''' A Dictionary keyed by WarpOperations values, giving each one a readable display name; the
''' constructor fills seven pairs, so a new instance is ready to use.
''' </summary>
Public Class listWarpOperations
    Inherits Dictionary(Of WarpOperations, String)

#Region "Constructors"
    Public Sub New()
        Me.Add(WarpOperations.opIdentity, "Identity")
        Me.Add(WarpOperations.opFishEye, "Fish Eye")
        Me.Add(WarpOperations.opTwist, "Twist")
        Me.Add(WarpOperations.opWave, "Wave")
        Me.Add(WarpOperations.opSmallTop, "Small Top")
        Me.Add(WarpOperations.opWiggles, "Wiggles")
        Me.Add(WarpOperations.opDoubleWave, "Double Wave")
    End Sub

#End Region

End Class
