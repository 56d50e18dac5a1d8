''' <summary>
''' The file list: a ListView that remembers the column it is sorted by. A click on a column
''' header sorts by that column, and a second click on it turns the order round. The items are
''' put in order by the viewer (FileListItemComparer), so the ListView's own sorting by item text
''' stays off.
''' </summary>
Public Class LV
    Inherits ListView

    ''' <summary>The columns in the order of the list's column headers.</summary>
    Public Enum eColumns
        Name
        Size
        Modified
        Typ
        Attributes
        Title
        Author
        Group
        SauceFType
        SauceDType
        Width
        Height
    End Enum

    Public Property sortColumn As eColumns = eColumns.Name
    Public Shadows Property Sorting As SortOrder = SortOrder.Ascending

    Protected Overrides Sub OnColumnClick(e As ColumnClickEventArgs)
        If e.Column = sortColumn Then
            Sorting = If(Sorting = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
        Else
            sortColumn = CType(e.Column, eColumns)
            Sorting = SortOrder.Ascending
        End If
        MyBase.OnColumnClick(e)
    End Sub
End Class
