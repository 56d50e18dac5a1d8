' Redraws a list of character cells from the screen buffer onto the canvas image and marks the
' document as changed. Each cell is drawn with the current or custom font and palette, and an undo
' entry can be recorded. Layout is suspended and resumed here only when `_isSuspended` was false
' on entry; otherwise the caller keeps control of resuming.
Imports ANSI_Editor.Fonts

Partial Public Class AnsiCanvas
#Region "Drawing"

    Public Sub RedrawCollection(ByVal scs As List(Of Drawing.Point))
        If scs.Count > 0 Then

            UnsavedChanges = True
            Dim DoResume As Boolean = False
            If _isSuspended = False Then
                SuspendControlLayout()
                DoResume = True
            End If

            Dim sc As ScreenChar
            Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)

            SyncLock _OutImage
                For i As Int32 = 0 To scs.Count - 1
                    sc = oArr(scs(i).Y)(scs(i).X)
                    ' The pixel position is the cell coordinate times the font cell size. For
                    ' example, cell (3,2) with an 8x16 font is drawn at (24,32).
                    oFntMgr.DrawChar(DrawingGraphics, sc.DosChar, sc.ForeColor, sc.BackColor, (scs(i).X * FntMgr.CurrFont.Width), (scs(i).Y * FntMgr.CurrFont.Height), DrawHardSpaces, False, If(bHasCustomFnt, CustomFont, Nothing), If(bHasCustomPal, CustomPal, Nothing))
                Next
            End SyncLock
            If trapUndo Then
                _UndoStack.Add(New UndoObject(oArr, scs))
            End If

            If DoResume = True Then
                ResumeControlLayout()
            End If

        End If
    End Sub
#End Region 'Drawing
End Class
