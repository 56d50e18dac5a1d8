' Keeps a table of byte rows for each font ID and loads the right table into the list itself. The
' constructor asks the font manager for two groups of character sets and maps each returned FontID
' to that group's table. Any other ID falls back to a default table. Each SetChrs call replaces
' the list contents with the chosen table's rows.
Imports ANSI_Editor.Fonts
Imports System.Windows.Forms

Public Class CharacterFKeys
    Inherits ArrayList
    ''' <summary>
    ''' Several FontIDs can point to the same array object, because each group's table is stored
    ''' once per returned font.
    ''' </summary>
    Dim defs As New Dictionary(Of Integer, Object())
    Dim defobj As Object()
    Public Sub SetChrs(ByVal e As Integer)
        ' Clearing first keeps repeated calls from appending a second table after the first.
        Clear()
        Dim sel As Object()
        If defs.ContainsKey(e) Then
            sel = defs(e)
        Else
            ' An unknown ID, such as one the font manager never returned, gets the default rows.
            sel = defobj
        End If
        For i = 0 To sel.Length - 1
            ' Each element added is a whole row array, so item i is row i of the table rather than
            ' a single byte.
            Add(sel(i))
        Next
    End Sub
    Public Sub New(ByRef fm As FntMgr)
        ' Ten rows of twelve bytes, like the group tables below.
        defobj = {
        New Byte() {218, 191, 192, 217, 196, 179, 195, 180, 193, 194, 197, 215},
        New Byte() {201, 187, 200, 188, 205, 186, 204, 185, 202, 203, 206, 216},
        New Byte() {213, 184, 212, 190, 205, 179, 198, 181, 207, 209, 216, 155},
        New Byte() {214, 183, 211, 189, 196, 186, 199, 182, 208, 210, 215, 156},
        New Byte() {232, 233, 153, 239, 227, 234, 228, 248, 251, 252, 244, 245},
        New Byte() {176, 177, 178, 219, 223, 220, 221, 222, 254, 250, 1, 2},
        New Byte() {3, 4, 5, 6, 240, 127, 14, 15, 20, 21, 241, 157},
        New Byte() {24, 25, 30, 31, 16, 17, 18, 29, 174, 175, 242, 243},
        New Byte() {169, 170, 253, 246, 171, 172, 168, 130, 133, 138, 144, 149},
        New Byte() {132, 148, 129, 142, 153, 154, 225, 128, 137, 145, 146, 152}
        }
        Dim sel As Object()
        sel = {
        New Byte() {17, 5, 26, 3, 14, 2, 1, 4, 24, 23, 18, 19},
        New Byte() {22, 6, 7, 13, 124, 8, 9, 10, 11, 12, 15, 20},
        New Byte() {21, 25, 126, 127, 125, 123, 96, 0, 30, 31, 28, 29},
        New Byte() {145, 133, 154, 131, 142, 130, 129, 132, 152, 151, 146, 147},
        New Byte() {150, 134, 135, 141, 252, 136, 137, 138, 139, 140, 143, 148},
        New Byte() {149, 153, 255, 255, 253, 251, 224, 128, 158, 159, 156, 157},
        New Byte() {160, 161, 162, 163, 164, 165, 166, 167, 168, 169, 170, 171},
        New Byte() {172, 173, 174, 175, 176, 177, 178, 179, 180, 181, 182, 183},
        New Byte() {184, 185, 186, 187, 188, 189, 190, 191, 192, 193, 194, 195},
        New Byte() {196, 197, 198, 199, 200, 201, 202, 203, 204, 205, 206, 207}
        }
        For Each it In fm.FinFontCharSets(-99, -99, -99, -99, ".*Set 1.*", "Commodore_C64", ".*")
            ' Dictionary.Add throws if the same FontID is returned twice, including once by each
            ' group query.
            defs.Add(it.FontID, sel)
        Next

        ' Assigning a new array to sel leaves the Set 1 entries intact, since defs already holds
        ' references to the earlier array.
        sel = {
        New Byte() {112, 110, 109, 125, 111, 105, 107, 115, 113, 114, 116, 119},
        New Byte() {93, 99, 100, 101, 103, 106, 117, 118, 120, 121, 127, 126},
        New Byte() {92, 94, 95, 97, 98, 102, 104, 108, 127, 122, 124, 123},
        New Byte() {240, 238, 237, 253, 239, 233, 235, 243, 241, 242, 244, 247},
        New Byte() {221, 227, 228, 229, 231, 234, 245, 246, 248, 249, 255, 254},
        New Byte() {220, 222, 223, 225, 226, 230, 232, 236, 255, 250, 252, 251},
        New Byte() {160, 161, 162, 163, 164, 165, 166, 167, 168, 169, 170, 171},
        New Byte() {172, 173, 174, 175, 176, 177, 178, 179, 180, 181, 182, 183},
        New Byte() {184, 185, 186, 187, 188, 189, 190, 191, 192, 193, 194, 195},
        New Byte() {196, 197, 198, 199, 200, 201, 202, 203, 204, 205, 206, 207}
        }
        For Each it In fm.FinFontCharSets(-99, -99, -99, -99, ".*Set 2.*", "Commodore_C64", ".*")
            defs.Add(it.FontID, sel)
        Next
    End Sub
End Class
