Imports ANSI_Editor.Bin

Namespace Fonts

''' <summary>Document Class - All columns and rows are zero based!  Contains a list of TextRow's </summary>

    Public Class Document
        Inherits List(Of TextRow)

        Public Delegate Sub ResizedEventHandler(sender As Object, oldsize As System.Drawing.Size, newsize As System.Drawing.Size)

        Public Event Resized As ResizedEventHandler

        Property CharW As Byte
        Property CharH As Byte

        ''' <summary>Height of Document - Number of Rows</summary>
        ''' <returns></returns>
        Public ReadOnly Property Height As Integer
            Get
                Return Me.Count
            End Get
        End Property

        Private _Width As Integer = 80

        ''' <summary>Width of document - Number of Columns </summary>
        ''' <returns></returns>
        Public ReadOnly Property Width As Integer
            Get
                Return _Width
            End Get
        End Property

        ''' <summary>Clear the document to the specified fore and background attributes - character is set to a space</summary>
        ''' <param name="ForeColor">Foreground Attribute</param>
        ''' <param name="BackColor">Background Attribute</param>
        ''' <remarks></remarks>
        Public Sub ClearDocument(Optional ByVal ForeColor As Byte = 7, Optional ByVal BackColor As Byte = 0)
            If Me.Count = 0 Or _Width = 0 Then Exit Sub

            For i = 0 To Me.Count - 1
                For l = 0 To _Width - 1
                    ' Assumes every row holds at least Width characters.
                    With Me(i)(l)

                        .Reset()
                        ' Update is called only when the colours left after Reset differ from the
                        ' requested pair.
                        If .ForeColor <> ForeColor Or .BackColor <> BackColor Then
                            .Update(ForeColor, BackColor)
                        End If

                    End With

                Next
            Next
        End Sub

        ''' <summary>Get a character at the specified position</summary>
        ''' <param name="X">Column</param>
        ''' <param name="Y">Row</param>
        ''' <returns>Screen Character Object or nothing</returns>
        ''' <remarks></remarks>
        Public Function GetChar(ByVal X As Integer, ByVal Y As Integer) As ScreenChar

            ' Out-of-range positions return Nothing instead of throwing.
            If X >= 0 And X < _Width And Y >= 0 And Y < Me.Count Then
                Return Me(Y)(X)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the maximum number of lines used in the document
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function LinesUsed() As Integer

            ' Returns a row index, not a count, and -1 when no row has content. Scanning from the
            ' bottom, the first row with content is the last one used, e.g. 9 when content ends on
            ' row 9.
            Dim Max As Integer = -1
            For h = Me.Count - 1 To 0 Step -1
                If Me.Item(h).LastUsed() <> -1 Then
                    Max = h
                    Exit For
                End If
            Next

            Return Max
        End Function

        ''' <summary>
        ''' Returns the maximum number of columns used in the document
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ColumnsUsed() As Integer
            Dim Max As Integer = -1
            Dim l As Integer = LinesUsed()

            ' Rows below the last used row have no content, so they are not scanned. A -1 from
            ' LinesUsed skips the loop and returns -1.
            For h = 0 To l
                Dim x As Integer = Me.Item(h).LastUsed()
                If x > Max Then Max = x
            Next
            Return Max
        End Function

        ''' <summary>
        ''' Sets the size of the document
        ''' </summary>
        ''' <param name="w">Number of columns, -1 keeps the current width</param>
        ''' <param name="h">Number of rows, -1 keeps the current height</param>
        ''' <remarks>Any rows that are removed are lost uncluding any characters on those rows</remarks>
        Public Sub Resize(w As Integer, h As Integer)

            ' -1 keeps that dimension as it is.
            If w = -1 Then w = _Width
            If h = -1 Then h = Me.Height


            ' Resized is raised only when a dimension really changes, and only after both the rows
            ' and the width are updated.
            If w <> _Width Or h <> Me.Height Then

                Dim OldSize As New System.Drawing.Size(New System.Drawing.Point(_Width, Me.Height))

                Dim NewSize As New System.Drawing.Size(New System.Drawing.Point(w, h))

                ' Existing rows are resized before rows are added or removed, and new rows are
                ' created at width w, so every row ends at the new width. Going from 80x25 to
                ' 100x30 adds 20 characters to each of the 25 rows, then appends 5 rows of 100.
                If w < _Width Then ' all columns will need to be reduced
                    For a = 0 To Me.Height - 1
                        ' Drops the tail of each row: shrinking 80 to 60 columns removes 20
                        ' characters starting at index 60.
                        Me.Item(a).RemoveRange(w, _Width - w)

                    Next
                ElseIf w > _Width Then ' characters are added so the non rendered text on each row need to be added
                    For a = 0 To Me.Height - 1
                        Me.Item(a).AddChars(w - _Width)
                    Next
                End If

                If h < Me.Height Then
                    Me.RemoveRange(h, Me.Height - h)
                ElseIf h > Me.Height Then
                    For i = Me.Height To h - 1
                        Me.Add(New TextRow(w))
                    Next
                End If

                ' _Width is updated only after both loops, because the column loops measure the
                ' change against the old width.
                _Width = w
                RaiseEvent Resized(Me, OldSize, NewSize)

            End If

        End Sub

        Private Sub New()
            CharW = 8
            CharH = 16
        End Sub
        Public Sub New(ByVal w As Integer, ByVal h As Integer, Optional ByVal cw As Byte = 8, Optional ByVal ch As Byte = 16)
            Me.New()
            CharW = cw
            CharH = ch

            ' A zero or negative size leaves the document with no rows.
            If w > 0 And h > 0 Then
                _Width = w

                For h1 = 0 To h - 1
                    Me.Add(New TextRow(w))
                Next

            End If

        End Sub
        ''' <summary>Resets the document to blank</summary>
        ''' <remarks></remarks>
        Public Sub Reset()
            If Me.Count > 0 Then
                For i = 0 To Me.Count - 1
                    Me.Item(i).Reset()
                Next
            End If

        End Sub

        Public Sub DeleteRow(ByVal idx As Integer)
            Me.RemoveAt(idx)

        End Sub
        ''' <summary>Inserts a row at a specific position. returns the row inserted at the specified location</summary>
        ''' <param name="pos">Index to insert into</param>
        ''' <returns></returns>
        ''' <remarks>Caller MUST redessign rendering!!</remarks>
        Public Function InsertRow(ByVal pos As Integer) As TextRow
            ' New rows take the current width so all rows stay the same length. pos may equal
            ' Count to append.
            Dim x As New TextRow(_Width)
            Me.Insert(pos, x)

            Return x
        End Function

        ''' <summary>
        ''' Adds nothing when Num is zero or negative. Neither this, InsertRow nor DeleteRow raises
        ''' Resized.
        ''' </summary>
        Public Sub AddRows(ByVal Num As Integer)
            For i = 1 To Num
                Me.Add(New TextRow(_Width))
            Next

        End Sub


        Public Function Clone() As Document
            ' Each blank row made by the constructor is replaced with the Clone of the matching
            ' source row.
            Dim d As New Document(_Width, Me.Height)
            For a = 0 To Me.Height - 1
                d(a) = Me(a).Clone()
            Next
            Return d
        End Function

    End Class

End Namespace
