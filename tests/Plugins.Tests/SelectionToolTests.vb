Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports SelectionTools.MySelectionTools

''' <summary>
''' Each selection tool run on an area as the Select tool's menu runs it.
''' </summary>
Public Class SelectionToolTests

    ''' <summary>
    ''' PerformAction gets the area and the shared paint settings, and its result is returned after
    ''' AfterWork runs. Area corners are inclusive: Area(1,0,2,1) covers columns 1 and 2 of rows 0
    ''' and 1.
    ''' </summary>
    Private Function Run(Of T)(p As Page, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer) As Boolean
        Dim tool As ISelectionTool = oSelectionTools.First(Function(s) TypeOf s Is T)
        Dim ok As Boolean = tool.PerformAction(New Area(x1, y1, x2, y2), p, oPaintSettings)
        tool.AfterWork()
        Return ok
    End Function

    ''' <summary>
    ''' As a user picks the tool: the Select tool's menu, opened with the right button at (x, y),
    ''' and the tool's item in it.
    ''' </summary>
    Private Sub FromMenu(Of T)(p As Page, x As Integer, y As Integer)
        Dim sel = oEditTools.OfType(Of ANSI_Editor.MyEditTools.SelectTool).First
        ' A right press on the page opens the Select tool's menu for its current selection.
        Mouse(p, "OnMouseDown", x, y, MouseButtons.Right)
        ' The menu is held in the private field _SelectionMenu, so it is read by reflection.
        Dim menu = CType(GetType(ANSI_Editor.MyEditTools.SelectTool).GetField("_SelectionMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(sel), ContextMenuStrip)
        ' Each menu item's Tag holds the ID of its selection tool, which is how the item is
        ' matched to T.
        Dim item As ToolStripItem = menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Tag.ToString = oSelectionTools.First(Function(s) TypeOf s Is T).ID)
        ' A disabled item is not clicked, so the page stays unchanged. The last step of
        ' MenuActsOnADraggedRowAndOnAClickedCellOnly relies on this.
        If item.Enabled Then item.PerformClick()
        menu.Close()
    End Sub

    ''' <summary>Rows 0 and 1: A B C D in colours 1..4 on 0.</summary>
    Private Function PageWithRows() As Page
        Dim p = NewPage()
        For y As Integer = 0 To 1
            For x As Integer = 0 To 3
                ' Character 65 + x with fore colour x + 1: column 0 is 65 in 1, and column 3 is 68
                ' in 4.
                p.Scr.ScreenChar(x, y).Update(CByte(65 + x), x + 1, 0)
            Next
        Next
        Return p
    End Function

    <Fact>
    Public Sub FillPaintsTheAreaInForeAndBackAndKeepsTheCharacters()
        Dim p = PageWithRows()
        oPaintSettings.ForeColor = 14
        oPaintSettings.BackColor = 4
        ' The corners (1,0) and (2,1) take the new colours, while (0,0) and (3,1), just outside,
        ' keep theirs.
        Assert.True(Run(Of FillArea)(p, 1, 0, 2, 1))
        Assert.Equal({66, 14, 4}, {CInt(Cell(p, 1, 0).DosChar), Cell(p, 1, 0).ForeColor(False), Cell(p, 1, 0).BackColor})
        Assert.Equal(14, Cell(p, 2, 1).ForeColor(False))
        Assert.Equal(1, Cell(p, 0, 0).ForeColor(False))
        Assert.Equal(4, Cell(p, 3, 1).ForeColor(False))
    End Sub

    <Fact>
    Public Sub MenuActsOnADraggedRowAndOnAClickedCellOnly()
        Dim p = PageWithRows()
        Use(Of ANSI_Editor.MyEditTools.SelectTool)(p)
        oPaintSettings.ForeColor = 14
        oPaintSettings.BackColor = 4
        ' Only row 1, columns 1 and 2, is selected, so the fill gives 1, 14, 14, 4 across that row
        ' and leaves row 0 alone.
        Drag(p, 1, 1, 2, 1)
        FromMenu(Of FillArea)(p, 2, 1)
        Assert.Equal({1, 14, 14, 4}, {0, 1, 2, 3}.Select(Function(x) Cell(p, x, 1).ForeColor(False)))
        Assert.Equal({1, 2}, {0, 1}.Select(Function(x) Cell(p, x, 0).ForeColor(False)))
        Drag(p, 0, 0, 3, 0)
        ' With the whole of row 0 selected, the flip reverses 65, 66, 67, 68 into 68, 67, 66, 65.
        FromMenu(Of FlipHArea)(p, 3, 0)
        Assert.Equal({68, 67, 66, 65}, {0, 1, 2, 3}.Select(Function(x) CInt(Cell(p, x, 0).DosChar)))
        p.Scr.ScreenChar(5, 3).Update(CByte(220), 3, 0) ' lower half block
        ' A single click selects just the cell (5,3), and the vertical flip turns its 220 into
        ' 223.
        Mouse(p, "OnMouseDown", 5, 3)
        FromMenu(Of FlipVArea)(p, 5, 3)
        Assert.Equal(223, CInt(Cell(p, 5, 3).DosChar))
        ' a click, then the tool chosen again: nothing is selected and no item acts
        Mouse(p, "OnMouseDown", 0, 1)
        Use(Of ANSI_Editor.MyEditTools.SelectTool)(p)
        FromMenu(Of FillArea)(p, 0, 1)
        ' (0,0) holds the 68 that the flip moved there, with its fore colour 4. (0,1) keeps 1,
        ' because the fill did not act.
        Assert.Equal({4, 1}, {Cell(p, 0, 0).ForeColor(False), Cell(p, 0, 1).ForeColor(False)})
    End Sub

    <Fact>
    Public Sub CopyPutsTheAreaOnTheEditorsClipboard()
        Dim p = PageWithRows()
        Assert.True(Run(Of CopyArea)(p, 1, 0, 2, 1))
        ' The clipboard starts at the area's corner: its (0,0) is page cell (1,0), 66, and its
        ' (1,1) is page cell (2,1), 67. The page keeps its characters.
        Assert.Equal(66, CInt(ClipBoardDataObject.ScreenChar(0, 0).DosChar))
        Assert.Equal(67, CInt(ClipBoardDataObject.ScreenChar(1, 1).DosChar))
        Assert.Equal(66, CInt(Cell(p, 1, 0).DosChar))
    End Sub

    <Fact>
    Public Sub ClearResetsTheArea()
        Dim p = PageWithRows()
        Assert.True(Run(Of ClearArea)(p, 0, 0, 1, 1))
        ' The area's corner (1,1) becomes a space in 7, and (2,0), outside the area, keeps 67.
        Assert.Equal({32, 7}, {CInt(Cell(p, 1, 1).DosChar), Cell(p, 1, 1).ForeColor(False)})
        Assert.Equal(67, CInt(Cell(p, 2, 0).DosChar))
    End Sub

    <Fact>
    Public Sub CutTakesTheAreaAndPullsTheRestOfTheLinesLeft()
        Dim p = PageWithRows()
        Assert.True(Run(Of CutArea)(p, 1, 0, 2, 1))
        Assert.Equal(67, CInt(ClipBoardDataObject.ScreenChar(1, 1).DosChar))
        ' Columns 1 and 2 are cut, so row 1 becomes 65, then 68 moved in from column 3, then two
        ' spaces at the end.
        Assert.Equal({65, 68, 32, 32}, {0, 1, 2, 3}.Select(Function(x) CInt(Cell(p, x, 1).DosChar)))
        ' Row 0 shifts the same way: its cell 1 now holds the 68 with fore colour 4.
        Assert.Equal(4, Cell(p, 1, 0).ForeColor(False))
    End Sub

    <Fact>
    Public Sub FlipHorizontalMirrorsTheColumnsAndTheGlyphs()
        Dim p = PageWithRows()
        p.Scr.ScreenChar(4, 0).Update(CByte(221), 7, 0) ' left half block
        Assert.True(Run(Of FlipHArea)(p, 0, 0, 4, 1))
        ' Columns 0 to 4 are reversed, and the 221 in column 4 lands in column 0 as 222. The
        ' letters come back in reverse order, each keeping its colour.
        Assert.Equal({222, 68, 67, 66, 65}, {0, 1, 2, 3, 4}.Select(Function(x) CInt(Cell(p, x, 0).DosChar)))
        Assert.Equal(4, Cell(p, 1, 0).ForeColor(False))
        ' Column 4 of row 1 was a space, so after the flip that space sits at column 0.
        Assert.Equal(32, CInt(Cell(p, 0, 1).DosChar))
    End Sub

    <Fact>
    Public Sub FlipVerticalMirrorsTheRowsAndTheGlyphs()
        Dim p = NewPage()
        p.Scr.ScreenChar(0, 0).Update(CByte(220), 3, 0) ' lower half block
        p.Scr.ScreenChar(0, 1).Update(CByte(65), 5, 0)
        ' Rows 0 to 2 are reversed: the 220 from row 0 lands in row 2 as 223 with its colour 3,
        ' the 65 stays in the middle row, and row 0 takes row 2's space.
        Assert.True(Run(Of FlipVArea)(p, 0, 0, 1, 2))
        Assert.Equal({32, 65, 223}, {0, 1, 2}.Select(Function(y) CInt(Cell(p, 0, y).DosChar)))
        Assert.Equal(3, Cell(p, 0, 2).ForeColor(False))
    End Sub

    <Fact>
    Public Sub UndoAfterAFlipBringsBackTheArea()
        Dim p = PageWithRows()
        p.Scr.ScreenChar(3, 1).Update(CByte(220), 4, 0) ' lower half block
        Assert.True(Run(Of FlipHArea)(p, 0, 0, 3, 1))
        ' Undo right after the horizontal flip restores the area before the vertical flip runs.
        p.Scr.Undo()
        Assert.True(Run(Of FlipVArea)(p, 0, 0, 3, 1))
        p.Scr.Undo()
        Assert.Equal({65, 66, 67, 68}, {0, 1, 2, 3}.Select(Function(x) CInt(Cell(p, x, 0).DosChar)))
        ' Both rows are as PageWithRows set them, including the 220 at (3,1), which either flip
        ' would have moved or changed.
        Assert.Equal({65, 66, 67, 220}, {0, 1, 2, 3}.Select(Function(x) CInt(Cell(p, x, 1).DosChar)))
    End Sub

End Class
