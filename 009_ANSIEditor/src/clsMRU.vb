Imports System.IO   'required for file functions
Imports System.Text
Imports System.Diagnostics

Public Class clsMRU

    'This is a MRU List class

    'The issues with MRU lists is multiple.
    '1) A MRU list needs to be a cataloged list, since forms are used once the form is closed
    '   all that is remembered is the filename and path.  Normally we need to see the form
    '   text element instead.
    '2) The list needs to have a max number of entries.
    '3) The list needs to be able to be validated to ensure that it still exists.
    '4) Entries we need to be able to dynaminically number based on acess.
    '5) Needs to be able to display just the file name OR apply a label that is
    '   displayed instead of the full path, but hold the path in the back ground.
    '6) and last but not least I want to be able to anchor the list to a menu item
    '   so I it is generated within a menu in the proper location.

    'This is complex, so me make it simple by making it explicit.

    ' MRU Max number of entries (pending), dynamically sets Menu Items for it
    ' Possible characters (range of 0-9, A-Z) appended for each entry.
    ' A StringCollection holds the location information
    '    - was directly in registry using INI Tools
    ' Details of menu handling held by app (not class)
    ' ClsMRU properties & options configured/queried by app following creation of class.
    '
    ' Having functions that drop down after or before a certain value turns out to be
    ' a good thing if you have more than 10 entries.

    'MRU Options (Properties)
    Private bolShowPath As Boolean              'dictates whether path or title displayed in menu
    Private intMaxEntries As Integer = -1       '-1 = not initalized, make chr2int conversion
                                                'mush be straightforward, i.e. no OCTAL or 0-F

    'MRU Storage Variables
    Public stcEntryCollection As Specialized.StringCollection

    'MRU Config Variables
    Private mnuAnchor As ToolStripMenuItem
    Private mnuParentForm As Form

    ''' <summary>
    ''' Only SaveEntries uses this limit. LoadEntries and AddFile are bounded by MaxEntries instead.
    ''' </summary>
    Private MRU_Size As Integer = 1

    ''' <summary>
    ''' Copies the whole collection, so element 0 is the history string rather than a file.
    ''' </summary>
    Public ReadOnly Property Entries() As String()
        Get
            Dim index As Integer = 0, entry As String
            Dim lstArray(stcEntryCollection.Count - 1) As String

            For Each entry In stcEntryCollection
                lstArray(index) = entry
                index += 1
            Next
            Return lstArray
        End Get
    End Property

    ''' <summary>
    ''' Anchor is required. ParentForm may be Nothing, which only turns off the hand cursor on
    ''' hover.
    ''' </summary>
    Public Sub New(ByRef ParentForm As Form,
                   ByRef Anchor As ToolStripMenuItem,
                   ByRef Entries As Object, Optional ByVal size As Integer = 10)
        'passed entries can be a String vector or StringCollection
        'the conversion to the native Collection is done here.

        If Anchor Is Nothing Then Throw New MRUException(MRUException.MRUExceptionType.NullMenu)
        mnuAnchor = Anchor
        mnuParentForm = ParentForm
        If Entries Is Nothing Then Throw New MRUException(MRUException.MRUExceptionType.NullCollection)
        ' A String() is copied into a new collection. A StringCollection is kept by reference, so
        ' later changes land in the caller's collection. Any other type leaves the collection
        ' Nothing, and LoadEntries and AddFile then throw NullCollection.
        If TypeOf Entries Is String() Then
            'we were passed a string vector
            stcEntryCollection = New Specialized.StringCollection
            For intIndex As Integer = 0 To CType(Entries, String()).Length - 1
                stcEntryCollection.Add(CType(Entries, String())(intIndex))
            Next
        ElseIf TypeOf Entries Is Specialized.StringCollection Then
            'the pass object is a StringCollection, just set the entry to it.
            stcEntryCollection = CType(Entries, Specialized.StringCollection)
        End If

        MRU_Size = size
    End Sub

    Public Property MaxEntries() As Integer
        Get
            ' Reading throws until a value from 1 to 50 has been assigned. Values above 36 are
            ' held as 36, the number of slots the history characters can name.
            If intMaxEntries > 0 Then
                Return intMaxEntries
            Else
                Throw New MRUException(MRUException.MRUExceptionType.UninitializedMaxEntries)
            End If
        End Get
        Set(ByVal value As Integer)
            If value > 0 And value <= 50 Then
                intMaxEntries = Math.Min(value, 36)
            Else
                Throw New MRUException(MRUException.MRUExceptionType.MaxEntriesOutOfRange, value)
            End If
        End Set
    End Property

    Public Property ShowPath() As Boolean
        Get
            Return bolShowPath
        End Get
        Set(ByVal value As Boolean)
            bolShowPath = value
            'call LoadEntries to load the entries
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the anchor's drop-down from the history in element 0, most recent first. Each
    ''' history character names a slot from 1 to 36 through Char2Index. Bad characters are removed,
    ''' and the cleaned history is written back to element 0.
    ''' </summary>
    Public Sub LoadEntries()

        If intMaxEntries < 0 Then Throw New MRUException(MRUException.MRUExceptionType.UninitializedMaxEntries)
        If mnuAnchor Is Nothing Then Throw New MRUException(MRUException.MRUExceptionType.NullMenu)
        If stcEntryCollection Is Nothing Then Throw New MRUException(MRUException.MRUExceptionType.NullCollection)
        Dim strHistory As String
        Dim chrEntry As Char
        Dim intEntry As Integer
        Dim intNmErr As Integer
        Dim strFilename As String
        Dim MRUSave As String

        'The first entry in the collection is the historical sequence used to 
        'update the next save.
        'If not empty, translate the sequence to it's corresponding index value
        If stcEntryCollection.Count = 0 Then
            strHistory = ""
        Else
            ' Only the first MaxEntries characters are read; the rest are lost when element 0 is
            ' rewritten.
            strHistory = Left(stcEntryCollection.Item(0), intMaxEntries)
        End If

        'Clear the existing menu options
        mnuAnchor.DropDownItems.Clear()


        ' intNmErr is both the read position in the history and the number shown on the item.
        ' Items 1 to 9 also get an ampersand, so that digit becomes the access key.
        intNmErr = 1
        While intNmErr <= Len(strHistory)
            'translate letter to integer value
            chrEntry = CType(Mid(strHistory, intNmErr, 1), Char)
            ' Replace removes every copy of a bad character and intNmErr stays put, so the next
            ' character slides into the same position.
            intEntry = Char2Index(chrEntry)
            'validate integer
            If intEntry < 0 Then
                'Not a valid entry, skip it
                strHistory = Replace(strHistory,
                                     CType(chrEntry, String), "")

            ElseIf intEntry >= stcEntryCollection.Count Then
                strHistory = Replace(strHistory,
                                     CType(chrEntry, String), "")

            ElseIf stcEntryCollection.Item(intEntry) = "" Then
                strHistory = Replace(strHistory,
                                        CType(chrEntry, String), "")
            Else
                'Now process the reference
                If InStr(stcEntryCollection.Item(intEntry), Chr(27)) > 0 Then
                    'there is a title
                    strFilename = Split(stcEntryCollection.Item(intEntry), Chr(27))(0)
                    ' A slot holds either "path" or "path", Chr(27), "label". The path goes to the
                    ' Tag and the label is displayed.
                    MRUSave = Split(stcEntryCollection.Item(intEntry), Chr(27))(1)
                Else
                    strFilename = stcEntryCollection.Item(intEntry)
                    MRUSave = strFilename
                End If

                'add order of access
                If bolShowPath Then
                    MRUSave = CType(intNmErr, String) + " - " + MRUSave
                Else
                    'shorten file name
                    Try
                        ' GetFileName throws on invalid path characters; in that case the full
                        ' text is shown.
                        MRUSave = CType(intNmErr, String) & " - " & Path.GetFileName(MRUSave)
                    Catch ex As Exception
                        MRUSave = CType(intNmErr, String) & " - " & MRUSave
                    End Try
                End If

                'Here we hot key the items
                If intNmErr < 10 Then MRUSave = "&" + MRUSave    'use focus entry to set the hotkey

                'Add History Tool
                With mnuAnchor.DropDownItems.Add(MRUSave,
                                                 Nothing,
                                                 AddressOf ItemClickHandler)
                    ' The Tag keeps the path without the label, and ItemClickHandler raises it as
                    ' the event argument.
                    .Tag = strFilename
                    If mnuParentForm IsNot Nothing Then
                        AddHandler .MouseMove, AddressOf mnu_Selection
                    End If
                End With
                ' Advanced only for displayed items, so the shown numbers stay consecutive.
                intNmErr += 1
            End If
        End While

        'the first entry of a StringCollection, becauses of Duplicate Keys behavior
        'can not be Empty.  It can lead to entry that cannot be deleted.
        If stcEntryCollection.Count < 1 Then stcEntryCollection.Add("")

        'Return the remaining entries
        stcEntryCollection.Item(0) = Left(strHistory, intMaxEntries)

    End Sub
    Private Sub mnu_Selection(sender As Object, e As EventArgs)
        mnuParentForm.Cursor = Cursors.Hand
    End Sub
    ''' <summary>
    ''' Moves or inserts a file at the front of the history. Matching is on the exact stored text,
    ''' so the same path with a different label counts as a new entry. Pass bolReload False to batch
    ''' several changes before one LoadEntries.
    ''' </summary>
    Public Sub AddFile(ByVal strFilename As String, Optional ByVal strLabel As String = "", Optional ByVal bolReload As Boolean = True)

        ' Trimmed before matching, so RemoveFile must be given the trimmed path.
        strFilename = strFilename.Trim

        Dim strHistory As String
        Dim chrEntry As Char
        Dim intLocation As Integer
        Dim strAddEntry As String = strFilename

        'If a filename is passed we may also passed a Label
        If Not strLabel = "" Then strAddEntry &= Chr(27) & strLabel

        If strFilename = "" Then Throw New MRUException(MRUException.MRUExceptionType.EmptyPath)

        If stcEntryCollection Is Nothing Then Throw New MRUException(MRUException.MRUExceptionType.NullCollection)

        If intMaxEntries < 0 Then Throw New MRUException(MRUException.MRUExceptionType.UninitializedMaxEntries)

        'The first entry in the collection is the historical sequence used to 
        'update the next save.
        'If not empty, translate the sequence to it's corresponding index value
        If stcEntryCollection.Count = 0 Then
            strHistory = ""
            intLocation = -1
        Else
            strHistory = stcEntryCollection.Item(0)

            '*****See if the file is already on the list.
            intLocation = stcEntryCollection.IndexOf(strAddEntry)
        End If


        ' A new entry takes the first slot whose character is missing from the history, such as
        ' one left by RemoveFile. Slots that are referenced but hold empty text are also
        ' overwritten and moved to the front.
        If intLocation < 0 Then

            'Not already on the list, we search to the end seeing if there is an empty.
            'If there is an empty, validate it is still on the list.  If it is, we
            'add the new entry to the list unless the new entry is the empty entry.
            '*****Look through the list and find a empty entry and remove the reference.
            'not on the list
            For intLocation = 1 To stcEntryCollection.Count - 1
                chrEntry = Index2Char(intLocation)
                If strHistory.Contains(CType(chrEntry, String)) Then
                    'There is an entry, see if it is empty
                    If stcEntryCollection.Item(Char2Index(chrEntry)) = "" Then
                        'it is an empty entry, so we point it to the new entry.
                        strHistory = CType(chrEntry, String) + Replace(strHistory, CType(chrEntry, String), "")
                        stcEntryCollection.Item(intLocation) = strAddEntry
                        Exit For
                    End If
                Else
                    'No more empties so we set the pointer and assign the
                    '   entry to the address being used for the pointer
                    strHistory = CType(chrEntry, String) + strHistory
                    stcEntryCollection.Item(intLocation) = strAddEntry
                    Exit For
                End If
            Next

            ' A For loop that ends without Exit For leaves its counter at Count, which signals
            ' that no slot was free.
            If intLocation >= stcEntryCollection.Count Then
                'there was no empties so the entry is appended to the end
                If strHistory.Length < intMaxEntries Then
                    ' The new slot index equals the current Count. With the history and three
                    ' files, Count is 4 and the character is "3".
                    strHistory = CType(Index2Char(stcEntryCollection.Count), String) & strHistory
                    stcEntryCollection.Add(strAddEntry)
                Else
                    'the number of entries is at max so we need to remove
                    'the least used.
                    chrEntry = CType(Mid(strHistory, intMaxEntries, 1), Char)
                    ' The character at position MaxEntries is the least recent; its slot is
                    ' overwritten and the character moved to the front. With MaxEntries 3 and
                    ' history "210", slot "0" is reused and the history becomes "0210". Truncating
                    ' to 3 then leaves "021".
                    stcEntryCollection.Item(Char2Index(chrEntry)) = strAddEntry
                    strHistory = CType(chrEntry, String) + strHistory
                End If
            End If
        Else
            'The entry is already in the list.  We just need to change the
            '    history to show it is the most recently used
            chrEntry = Index2Char(intLocation)

            ' For history "201" and the entry in slot 2 (character "1"), the result is "120".
            strHistory = CType(chrEntry, String) + Replace(strHistory, CType(chrEntry, String), "")

        End If

        'update the first entry and return the new history sequence
        stcEntryCollection.Item(0) = Left(strHistory, intMaxEntries)
        If bolReload Then LoadEntries()
    End Sub

    ''' <summary>
    ''' Removes only the first matching slot's character from the history; the slot text stays, and
    ''' AddFile later reuses that unreferenced slot. Matches the bare path or the path followed by
    ''' Chr(27) and a label. Returns False when nothing matches.
    ''' </summary>
    Public Function RemoveFile(ByVal strFilename As String, Optional ByVal bolReload As Boolean = True) As Boolean
        Dim chrEntry As Char
        For intLocation As Integer = 1 To stcEntryCollection.Count - 1
            If stcEntryCollection.Item(intLocation) = strFilename _
              Or Left(stcEntryCollection.Item(intLocation), strFilename.Length + 1) = strFilename & Chr(27) Then
                'we remove all references to the in the history line
                chrEntry = Index2Char(intLocation)
                stcEntryCollection.Item(0) = stcEntryCollection.Item(0).Replace(chrEntry, "")
                If bolReload Then LoadEntries()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compacts the slots so that history position i refers to slot i, then cuts the collection to
    ''' the history plus MRU_Size slots.
    ''' </summary>
    Public Sub SaveEntries()
        Dim strHistory As String
        Dim chrEntry As Char
        Dim intEntry As Integer

        strHistory = Left(stcEntryCollection.Item(0), MRU_Size)

        'process the history and sort the entries
        Dim intIndex = 1
        While intIndex <= strHistory.Length
            'translate letter to integer value
            chrEntry = CType(Mid(strHistory, intIndex, 1), Char)
            intEntry = Char2Index(chrEntry)
            ' A character pointing to a later slot is swapped into this position, and later copies
            ' of this position's own character are renamed so they follow the moved text. intIndex
            ' is not advanced, so the next pass finds the position in order. A character pointing
            ' to an earlier slot (a repeat, or -1 for an invalid one) is dropped. Example: with
            ' "20", "2" is slot 3, so slots 1 and 3 swap and the history becomes "02". Then slots
            ' 2 and 3 swap, giving "01".
            If intIndex < intEntry Then
                'swap entries
                Dim swap As String = stcEntryCollection(intIndex)
                stcEntryCollection(intIndex) = stcEntryCollection(intEntry)
                stcEntryCollection(intEntry) = swap
                'reposition in hostory
                Mid(strHistory, intIndex, 1) = CType(Index2Char(intIndex), String)
                strHistory = Left(strHistory, intIndex) + Mid(strHistory, intIndex + 1).Replace(Index2Char(intIndex), chrEntry)

            ElseIf intIndex > intEntry Then
                'remove the letter corresponding to an empty entry
                strHistory = Left(strHistory, intIndex - 1) + Mid(strHistory, intIndex + 1)
            Else
                'it is in the proper place, move the cursor forward
                intIndex += 1
            End If
        End While

        'store the new history
        stcEntryCollection(0) = strHistory
        ' Element 0 is not counted, so MRU_Size file slots remain.
        While stcEntryCollection.Count > MRU_Size + 1
            stcEntryCollection.RemoveAt(stcEntryCollection.Count - 1)
        End While
    End Sub

    Public Class MRUException
        Inherits Exception

        Public Enum MRUExceptionType
            NullForm
            NullMenu
            NullCollection
            EmptyPath
            UninitializedMaxEntries
            MaxEntriesOutOfRange
        End Enum

        Private metType As MRUExceptionType
        Private intInvalidValue As Integer
        Private strBadPath As String

        Public Sub New(ByVal metReason As MRUExceptionType)
            metType = metReason
            intInvalidValue = 0
        End Sub

        ''' <summary>
        ''' Carries the rejected value, which the MaxEntriesOutOfRange message shows.
        ''' </summary>
        Public Sub New(ByVal metReason As MRUExceptionType, ByVal intValue As Integer)
            metType = metReason
            intInvalidValue = intValue
            strBadPath = ""
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Dim strMsg As New StringBuilder

                Select Case metType
                    Case MRUExceptionType.EmptyPath
                        strMsg.Append("An empty path was passed to a function that required a full path.")
                    Case MRUExceptionType.UninitializedMaxEntries
                        strMsg.Append("MaxEntries data member has not been set prior to an operation that relies on this value.")
                    Case MRUExceptionType.MaxEntriesOutOfRange
                        strMsg.Append("MaxEntries can only be in the range of 1-36.  The value assigned (")
                        strMsg.Append(intInvalidValue)
                        strMsg.Append(") was outside this range.")
                    Case MRUExceptionType.NullForm
                        strMsg.Append("The form the MRU list is to appear on must be defined and allocated.")
                    Case MRUExceptionType.NullMenu
                        strMsg.Append("The menu item to anchor the MRU list to must be defined and allocated.")
                    Case MRUExceptionType.NullCollection
                        strMsg.Append("The StringCollection to store the entries must already be defined and allocated.")
                    Case Else
                        strMsg.Append(MyBase.Message)
                End Select

                Return strMsg.ToString
            End Get
        End Property

    End Class

    Public Event Item_Clicked(ByVal strFullPath As String)
    ''' <summary>
    ''' Senders other than ToolStripMenuItem are ignored.
    ''' </summary>
    Public Sub ItemClickHandler(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Dim Item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            RaiseEvent Item_Clicked(CType(Item.Tag, String))
        End If
    End Sub

    'These two shared functions are contained here to understand the naming convention.  If you want to
    'expand the space, this will have to change too!!
    Private Shared Function Index2Char(ByVal intLocation As Integer) As Char
        ' Slots 1 to 10 map to "0" to "9" and 11 to 36 map to "a" to "z". For example, 1 gives "0"
        ' (1+47=48) and 11 gives "a" (11+86=97). Any other slot gives Chr(0), which Char2Index
        ' turns into -1.
        If intLocation < 1 Then
            Return Chr(0)
        ElseIf intLocation < 11 Then
            Return ChrW(intLocation + 47)
        ElseIf intLocation < 37 Then
            Return ChrW(intLocation + 86)
        Else
            Return Chr(0)
        End If
    End Function

    ''' <summary>
    ''' Inverse of Index2Char. Uppercase letters and all other characters return -1, which callers
    ''' treat as invalid.
    ''' </summary>
    Private Shared Function Char2Index(ByVal chrSequence As Char) As Integer
        If chrSequence >= "0"c And chrSequence <= "9"c Then
            Return AscW(chrSequence) - 47
        ElseIf chrSequence >= "a"c And chrSequence <= "z"c Then
            Return AscW(chrSequence) - 86
        Else
            Return -1
        End If
    End Function


End Class
