Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports EditTools.MyEditTools

''' <summary>
''' Each edit tool selected as the main window selects it, used with the mouse on a page.
''' </summary>
Public Class EditToolTests

    ''' <summary>
    ''' A press and a click at (2,2), a move to (3,2) and a release paint both cells. The cell after
    ''' the drag, (4,2), stays the space that NewPage reset it to.
    ''' </summary>
    <Fact>
    Public Sub PaintToolPaintsItsCharacterInForeAndBackOnClickAndDrag()
        Dim p = NewPage()
        Dim t = Use(Of PaintTool)(p)
        ' The character is set on the tool itself, while the colours come from the shared
        ' oPaintSettings. Each test sets the colours again, because they persist between tests.
        t.PaintCharacter = 177
        oPaintSettings.ForeColor = 4
        oPaintSettings.BackColor = 1
        Mouse(p, "OnMouseDown", 2, 2)
        Mouse(p, "OnMouseClick", 2, 2)
        Mouse(p, "OnMouseMove", 3, 2)
        Mouse(p, "OnMouseUp", 3, 2)
        For x As Integer = 2 To 3
            Assert.Equal({177, 4, 1}, {CInt(Cell(p, x, 2).DosChar), Cell(p, x, 2).ForeColor(False), Cell(p, x, 2).BackColor})
        Next
        Assert.Equal(32, CInt(Cell(p, 4, 2).DosChar))
    End Sub

    <Fact>
    Public Sub PaintToolReselectedKeepsItsCharacter()
        Dim p = NewPage()
        Use(Of PaintTool)(p, "PaintCharacter", "177")
        ' The first Use saves PaintTool's PaintCharacter as "177". The second finds the tool
        ' already selected and so calls EditToolRefresh, which must leave the character at 177.
        Assert.Equal(177, Use(Of PaintTool)(p).PaintCharacter)
    End Sub

    <Fact>
    Public Sub PaintToolOnACanvasWithoutFontUsesTheEditorFont()
        Dim t = Use(Of PaintTool)(NewPage())
        Dim h As Integer = t.Height
        ' A LightCanvas carries no font of its own, so the tool must keep the height it took from
        ' the editor.
        t.ToolSelected(New LightCanvas(80, 25), oPaintSettings)
        Assert.Equal(h, t.Height)
    End Sub

    <Fact>
    Public Sub EraserResetsTheCellsUnderTheBrush()
        Dim p = NewPage()
        ' A 10 by 10 block, columns and rows 0 to 9, of character 65 in colour 2 on 3.
        SetCells(p, 0, 0, 9, 9, 65, 2, 3)
        ' the brush size comes back from the settings, as at the next start
        Dim t = Use(Of EraserTool)(p, "BrushSize", "3", "chkUseMask", "False")
        Assert.Equal(3, t.BrushSize)
        ' A brush of 3 centred on (5,5) covers columns and rows 4 to 6. So (4,6) and (6,4) are
        ' reset to a space in 7, while (7,5), one column outside, keeps its 65.
        Mouse(p, "OnMouseDown", 5, 5)
        Assert.Equal(32, CInt(Cell(p, 4, 6).DosChar))
        Assert.Equal(7, Cell(p, 6, 4).ForeColor(False))
        Assert.Equal(65, CInt(Cell(p, 7, 5).DosChar))
    End Sub

    <Fact>
    Public Sub FillToolFillsTheAreaWithForeColourAndWithBackColourOnTheRightButton()
        Dim p = NewPage()
        ' The whole page is set to 219 in 2 on 0, then column 10 becomes a wall in 5 on 4. The
        ' wall splits the page into a left area and a right area.
        SetCells(p, 0, 0, 79, 24, 219, 2, 0)
        SetCells(p, 10, 0, 10, 24, 219, 5, 4)
        Use(Of FillTool)(p, "SpaceIsBoundary", "True", "BlockFill", "False")
        oPaintSettings.ForeColor = 12
        oPaintSettings.BackColor = 3
        ' A left press at (3,3) fills only the left area with fore colour 12, from corner (0,24)
        ' to (9,0). The wall at (10,3) and the right side at (11,3) keep their colours.
        Mouse(p, "OnMouseDown", 3, 3)
        Assert.Equal(12, Cell(p, 0, 24).ForeColor(False))
        Assert.Equal(12, Cell(p, 9, 0).ForeColor(False))
        Assert.Equal(5, Cell(p, 10, 3).ForeColor(False))
        Assert.Equal(2, Cell(p, 11, 3).ForeColor(False))
        ' A right press at (20,3) fills the right area with back colour 3 instead. The wall's back
        ' colour 4 and the left side's back colour 0 stay.
        Mouse(p, "OnMouseDown", 20, 3, MouseButtons.Right)
        Assert.Equal(3, Cell(p, 79, 24).BackColor)
        Assert.Equal(4, Cell(p, 10, 3).BackColor)
        Assert.Equal(0, Cell(p, 9, 3).BackColor)
    End Sub

    <Fact>
    Public Sub BlockFillWithAColourOnBlackBlocksKeepsTheBlocks()
        Dim p = NewPage()
        ' Cells 2 to 5 of row 2 hold 219 in fore 0 on back 1.
        SetCells(p, 2, 2, 5, 2, 219, 0, 1)
        Use(Of FillTool)(p, "SpaceIsBoundary", "False", "BlockFill", "True")
        oPaintSettings.ForeColor = 4
        Mouse(p, "OnMouseDown", 3, 2)
        ' Block fill recolours the run to fore 4 but leaves its 219 characters in place.
        Assert.Equal({219, 4}, {CInt(Cell(p, 5, 2).DosChar), Cell(p, 5, 2).ForeColor(False)})
    End Sub

    <Fact>
    Public Sub ColorPickerTakesForeWithLeftAndBackWithRight()
        Dim p = NewPage()
        SetCells(p, 1, 1, 1, 1, 65, 9, 5)
        Use(Of ColorPickerTool)(p)
        oPaintSettings.ForeColor = 7
        oPaintSettings.BackColor = 0
        ' Moving with no button pressed picks nothing. A left press then takes the cell's fore
        ' colour 9, and a right press its back colour 5.
        Mouse(p, "OnMouseMove", 1, 1, MouseButtons.None)
        Assert.Equal(7, CInt(oPaintSettings.ForeColor))
        Mouse(p, "OnMouseDown", 1, 1)
        Assert.Equal(9, CInt(oPaintSettings.ForeColor))
        Mouse(p, "OnMouseDown", 1, 1, MouseButtons.Right)
        Assert.Equal(5, CInt(oPaintSettings.BackColor))
    End Sub

    <Fact>
    Public Sub GradientFillDragFillsTheAreaInBandsFromSourceToFocus()
        Dim p = NewPage()
        SetCells(p, 0, 0, 79, 24, 219, 7, 0)
        Dim t = Use(Of GradientFillTool)(p, "SpaceIsBoundary", "True")
        t.GradientColors = New List(Of Short) From {1, 9, 11, 15}
        t.GradientType = EditTools.eGradientType.Radial
        Drag(p, 0, 0, 8, 0)
        ' After the release the tool has left its dragging state.
        Assert.False(t.isSelecting)
        ' 8 cells and 4 colours: a band every 2 cells from the source
        Assert.Equal({1, 1, 9, 11, 11, 15, 15}, {0, 1, 2, 4, 5, 7, 30}.Select(Function(x) Cell(p, x, 0).ForeColor(False)))
    End Sub

    <Fact>
    Public Sub GradientFillReselectedWithOtherColoursFillsWithThoseOnly()
        Dim p = NewPage()
        SetCells(p, 0, 0, 79, 24, 219, 7, 0)
        Use(Of GradientFillTool)(p, "SpaceIsBoundary", "True", "GradientColors", "1,9")
        ' The second Use finds the tool selected and refreshes it, reloading "4,12,14" over the
        ' earlier "1,9". SpaceIsBoundary stays True, saved by the first Use.
        Dim t = Use(Of GradientFillTool)(p, "GradientColors", "4,12,14")
        t.GradientType = EditTools.eGradientType.Radial
        Drag(p, 0, 0, 6, 0)
        ' 6 cells and 3 colours: a band every 2 cells from the source
        Assert.Equal({4, 12, 14}, {0, 2, 30}.Select(Function(x) Cell(p, x, 0).ForeColor(False)))
    End Sub

    <Fact>
    Public Sub PaintRollerRecoloursTheForeColourOnlyAndKeepsTheCharacters()
        Dim p = NewPage()
        SetCells(p, 0, 0, 9, 0, 65, 2, 3)
        ' A brush of 1 with both masks off changes only the pressed cell.
        Use(Of PaintRollerTool)(p, "BrushSize", "1", "chkForeMask", "False", "chkBackMask", "False")
        oPaintSettings.ForeColor = 14
        oPaintSettings.BackColor = 1
        Mouse(p, "OnMouseDown", 4, 0)
        ' Only the fore colour changes, to 14. The character 65 and the back colour 3 remain, and
        ' the neighbour (5,0) keeps colour 2.
        Assert.Equal({65, 14, 3}, {CInt(Cell(p, 4, 0).DosChar), Cell(p, 4, 0).ForeColor(False), Cell(p, 4, 0).BackColor})
        Assert.Equal(2, Cell(p, 5, 0).ForeColor(False))
    End Sub

    <Fact>
    Public Sub AClickRightOfThePageReachesNoTool()
        Dim p = NewPage()
        Use(Of ANSI_Editor.MyEditTools.SelectTool)(p)
        p.CursorLocation = New Point(3, 3)
        ' Column PageSize.Width + 4 lies past the last column. The Select tool must not move the
        ' cursor from (3,3).
        Mouse(p, "OnMouseDown", p.PageSize.Width + 4, 2)
        Assert.Equal(New Point(3, 3), p.CursorLocation)
        Use(Of FillTool)(p)
        oPaintSettings.ForeColor = 12
        Mouse(p, "OnMouseDown", p.PageSize.Width + 4, 3)
        ' The Fill tool, pressed past the page edge, leaves the last column at the 7 that NewPage
        ' set.
        Assert.Equal(7, Cell(p, p.PageSize.Width - 1, 3).ForeColor(False))
    End Sub

    <Fact>
    Public Sub SelectToolDragsARectangle()
        Dim p = NewPage()
        Dim t = Use(Of ANSI_Editor.MyEditTools.SelectTool)(p)
        ' Dragging backwards from (12,8) to (4,3) still gives a rectangle at (4,3), with width 12
        ' − 4 = 8 and height 8 − 3 = 5.
        Drag(p, 12, 8, 4, 3)
        Assert.Equal(New Rectangle(4, 3, 8, 5), CType(t.SelectedArea, Area).toDrawingRectangle)
        Assert.True(t.hasSelection)
        ' a click selects its one cell, the first cell of the page too
        Mouse(p, "OnMouseDown", 0, 0)
        Assert.False(t.SelectedArea.isEmpty)
    End Sub

End Class
