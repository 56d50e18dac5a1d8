Imports EditTools
Imports SelectionTools.MySelectionTools

''' <summary>
''' The rules the tools rest on: the flood-fill area, the mirror tables.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub FloodFillKeepsToItsColourAndTreatsSpacesAsBoundaryOnlyWhenAsked()
        Dim p = NewPage()
        SetCells(p, 0, 0, 79, 24, 219, 2, 0)
        SetCells(p, 5, 0, 5, 24, 219, 6, 0)   ' a wall of another colour
        SetCells(p, 2, 0, 2, 24, 32, 2, 0)    ' a column of spaces in the same colour
        Dim a(,) As Integer = Globals.FillArea(p, New Point(0, 0), False, True)
        Assert.Equal({1, 1, 2, 0, 0, 0, 0}, {0, 1, 2, 3, 4, 5, 6}.Select(Function(x) a(x, 12)))
        a = Globals.FillArea(p, New Point(0, 0), False, False)
        Assert.Equal({1, 1, 1, 1, 1, 2, 0}, {0, 1, 2, 3, 4, 5, 6}.Select(Function(x) a(x, 12)))
        Assert.Equal(1, a(4, 24))
    End Sub

    <Fact>
    Public Sub MirrorTablesSwapPairsAndLeaveOtherCodes()
        Dim h As New HorizontalFlips, v As New VerticalFlips
        For Each pair In {(221, 222), (218, 191), (40, 41)}
            Assert.Equal(CByte(pair.Item2), h.Flip(CByte(pair.Item1)))
            Assert.Equal(CByte(pair.Item1), h.Flip(h.Flip(CByte(pair.Item1))))
        Next
        Assert.Equal(CByte(223), v.Flip(220))
        Assert.Equal(CByte(218), v.Flip(192))
        Assert.Equal(CByte(65), h.Flip(65))
        Assert.Equal(CByte(65), v.Flip(65))
    End Sub

End Class
