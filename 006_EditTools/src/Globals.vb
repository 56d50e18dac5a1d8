Imports System.Drawing
Imports ANSI_Editor
Imports EditTools.eDirection

Public Module Globals
    ''' <summary>
    ''' Returns a Width by Height grid indexed (x, y): 1 marks cells to fill, 2 cells rejected as
    ''' border or space, 0 cells never reached. Only the color chosen by isBackColor is compared.
    ''' </summary>
    Public Function FillArea(ByRef page As ICanvas, ByVal start As Point, ByVal isBackColor As Boolean, ByVal SpaceIsBoundary As Boolean) As Integer(,)
        'page object to draw
        'start location, where the user clicked
        'get the color
        Dim startColor As Short
        If isBackColor Then
            startColor = page.Scr.ScreenChar(start.X, start.Y).BackColor
        Else
            startColor = page.Scr.ScreenChar(start.X, start.Y).ForeColor
        End If

        'build fill area list
        Dim CheckedArea(page.PageSize.Width - 1, page.PageSize.Height - 1) As Integer 'no value = 0 (not checked), 1 = added to area, 2 = excluded
        ' The start cell is set to 1 below without going through CheckPoint, so it is always
        ' filled, even when it is a space and SpaceIsBoundary is on.
        Dim x As Integer = start.X
        Dim y As Integer = start.Y

        'mark the first field as 1, space for an algorythm looking up, down, left and right, then easier to program
        CheckedArea(x, y) = 1
        Dim startCell As New Point(x, y)
        Dim nextDirection As eDirection = Up
        Dim FillDone As Boolean = False
        Dim Over As Boolean = False
        Dim FoundFieldAgain As Boolean = False
       ' Seed the start row by extending left, then right, until CheckPoint rejects a cell or the
       ' page edge is reached.
       While (Over = False)
            'FillArea borders (@ is the start:
            '-Look right
            '--AA-BB
            '--@A-BB
            'Loop run 1
            '--AAaBB 'a filled
            '+Set dir upwards
            'Loop run 2
            '--AAaBB
            'A up, b filled, c done
            '-Look up
            '--ABC
            'Loop run 3 - 4
            '--
            'run 5:
            '--c
            '+no filled point found, go down one
            'Run 6:
            '--
            'a filled (direction is down - #!))

            ' detect gap after fill and search filling until left or right is filled
            'But careful not to double memory the fields between two fills > make a combined fill with bools and on exit check all 3 points again (all one color) if yes, then just fill
            '--aaBBBBaa

            'StartSearch for a point to start a run: Search Left

            'first go left
            x -= 1
            If x < 0 Then
                Over = True
            Else
                If Not CheckPoint(page, CheckedArea, New Point(x, y), isBackColor, startColor, SpaceIsBoundary) Then
                    Over = True
                End If
            End If
        End While

        'then go right until the char has a different color
        Over = False
        x = startCell.X
        While (Over = False)
            x += 1
            If x > page.PageSize.Width - 1 Then
                Over = True
            Else
                If Not CheckPoint(page, CheckedArea, New Point(x, y), isBackColor, startColor, SpaceIsBoundary) Then
                    Over = True
                End If
            End If
        End While

        'then get a start point to fill the rest
        Dim StartFilled As Boolean = False
        ' Each sweep goes up from the start row to row 0, down to the last row, then up again to
        ' the start row, growing the area from every marked cell.
        While (FillDone = False)
            Dim toCheck As Boolean = False
            Dim bordLeft As Integer = 0
            Dim bordRight As Integer = page.PageSize.Width - 1
            Dim rowChange As Integer = 1

            ' Row 0 is skipped while going up and is scanned on the next pass, once the direction
            ' has turned to Down.
            If nextDirection = Up And y > 0 Then
                'just go up
                toCheck = True
            ElseIf nextDirection = Down And y < page.PageSize.Height Then
                ' change direction to down
                toCheck = True
                ' Down rows are scanned right to left. In a left-to-right scan a cell newly marked
                ' at i+1 is visited next and spreads in the same pass; reversing lets leftward
                ' runs spread the same way.
                bordLeft = page.PageSize.Width - 1
                bordRight = 0
                rowChange = -1
            ElseIf nextDirection = upAgain And y > 0 Then
                ' go up again
                toCheck = True
            End If

            If toCheck Then
                'go along row: depends on direction
                For i As Integer = bordLeft To bordRight Step rowChange
                    ' Neighbors already at 1 are skipped, so CheckPoint returns True here only for
                    ' a newly added cell, and FoundFieldAgain means the sweep grew the area.
                    If CheckedArea(i, y) = 1 Then
                        'if one field was found left there's a good chance right or up or down is possible to run to
                        If i > 0 Then
                            If (CheckedArea(i - 1, y) <> 1) Then
                                'left besides
                                If CheckPoint(page, CheckedArea, New Point(i - 1, y), isBackColor, startColor, SpaceIsBoundary) Then FoundFieldAgain = True
                            End If
                        End If
                        If i < page.PageSize.Width - 1 Then
                            If (CheckedArea(i + 1, y) <> 1) Then
                                'right besides
                                If CheckPoint(page, CheckedArea, New Point(i + 1, y), isBackColor, startColor, SpaceIsBoundary) Then FoundFieldAgain = True
                            End If
                        End If
                        If y > 0 Then
                            If (CheckedArea(i, y - 1) <> 1) Then
                                'up besides
                                If CheckPoint(page, CheckedArea, New Point(i, y - 1), isBackColor, startColor, SpaceIsBoundary) Then FoundFieldAgain = True
                            End If
                        End If
                        If y < page.PageSize.Height - 1 Then
                            If (CheckedArea(i, y + 1) <> 1) Then
                                'down besides
                                If CheckPoint(page, CheckedArea, New Point(i, y + 1), isBackColor, startColor, SpaceIsBoundary) Then FoundFieldAgain = True
                            End If
                        End If
                    End If
                Next
            End If

            If nextDirection = Up Then
                If y = 0 Then
                    nextDirection = Down
                Else
                    y -= 1
                End If
            ElseIf nextDirection = eDirection.Down Then
                If y = page.PageSize.Height - 1 Then
                    nextDirection = upAgain
                Else
                    y += 1
                End If
            ElseIf nextDirection = upAgain Then
                ' Filling ends after two sweeps in a row that add no cell; any growth resets
                ' StartFilled and starts another sweep.
                If y = startCell.Y Then
                    'otherwise check if there is an area left
                    If Not FoundFieldAgain Then
                        If StartFilled Then
                            FillDone = True
                        Else
                            StartFilled = True
                            nextDirection = eDirection.Up
                        End If
                    Else
                        'more rows to do : start from row 1 to the next in top
                        FoundFieldAgain = False
                        StartFilled = False
                        nextDirection = eDirection.Up
                    End If
                Else
                    'repeat if not same row as found point
                    y -= 1
                End If
            End If
        End While
        Return CheckedArea
    End Function
    Public Function CheckPoint(ByRef page As ICanvas, ByRef CheckedArea(,) As Integer, ByVal p As Point, ByVal isBackColor As Boolean, ByVal FillCol As Short, ByVal SpaceIsBoundary As Boolean) As Boolean
        CheckPoint = False

        ' Each cell is decided once: 0 becomes 1 or 2 and is never tested again, so a rejected
        ' cell stays a border for the rest of the fill.
        If CheckedArea(p.X, p.Y) = 0 Then
            'not added before, check if color needs to be filled
            If isBackColor Then
                If page.Scr.ScreenChar(p.X, p.Y).BackColor = FillCol Then
                    ' With SpaceIsBoundary on, a space of the matching color still stops the fill
                    ' and is marked 2.
                    If (SpaceIsBoundary And page.Scr.ScreenChar(p.X, p.Y).DosChar = Asc(" ")) Then
                        'is space and space is boundary > dont change color but limit fill
                        CheckedArea(p.X, p.Y) = 2 'ignore space
                    Else
                        CheckedArea(p.X, p.Y) = 1 'set to filling area
                        CheckPoint = True
                    End If
                Else
                    CheckedArea(p.X, p.Y) = 2 'ignore border
                End If
            Else
                If page.Scr.ScreenChar(p.X, p.Y).ForeColor = FillCol Then
                    If (SpaceIsBoundary And page.Scr.ScreenChar(p.X, p.Y).DosChar = Asc(" ")) Then
                        'is space and space is boundary > dont change color but limit fill
                        CheckedArea(p.X, p.Y) = 2 'ignore space
                    Else
                        CheckedArea(p.X, p.Y) = 1 'set to filling area
                        CheckPoint = True
                    End If
                Else
                    CheckedArea(p.X, p.Y) = 2 'ignore border
                End If
            End If
        ElseIf CheckedArea(p.X, p.Y) = 1 Then
            'already set for change
            CheckPoint = True
        End If
    End Function

End Module
