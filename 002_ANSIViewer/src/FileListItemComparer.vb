' Orders shell items for a file list by a chosen column and direction, for use by a list view
' sort. The two constructors fix the column and order, and Compare reads them on every call. For
' SAUCE columns, Compare first pulls the trimmed metadata of both items into local strings, then
' picks one comparison by column. Descending order flips the sign of whatever ascending result was
' found.
#Region "File list item comparer"

Friend Class FileListItemComparer
    Implements IComparer

    Private col As LV.eColumns
    Private order As SortOrder

    ''' <summary>
    ''' With no arguments, sorting is by name, ascending.
    ''' </summary>
    Public Sub New()
        col = LV.eColumns.Name
        order = SortOrder.Ascending
    End Sub

    Public Sub New(ByVal column As LV.eColumns, ByVal order As SortOrder)
        col = column
        Me.order = order
    End Sub

    ''' <summary>
    ''' Both arguments must be CShItem instances, since every branch casts them.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
     Implements System.Collections.IComparer.Compare
        Dim result = -1
        Dim strtitle As String
        Dim strauthor As String
        Dim strgroup As String
        Dim strfiletype As String
        Dim strdatatype As String
        Dim strwidth As String
        Dim strheight As String
        strtitle = ""
        strauthor = ""
        strgroup = ""
        strfiletype = ""
        strdatatype = ""
        strwidth = ""
        strheight = ""
        Dim strtitle2, strauthor2, strgroup2, strfiletype2, strdatatype2 As String
        Dim strwidth2, strheight2 As String
        strtitle2 = ""
        strauthor2 = ""
        strgroup2 = ""
        strfiletype2 = ""
        strdatatype2 = ""
        strwidth2 = ""
        strheight2 = ""
        'Only do the costly SAUCE comparison when sorting by a SAUCE column
        If col > 5 Then
            ' And and AndAlso share precedence and group left to right, so the null test on
            ' FileObject runs before AndAlso reads bHasSauce.
            If Not CType(x, CShItem).IsDisk And CType(x, CShItem).IsFileSystem And Not CType(x, CShItem).FileObject Is Nothing AndAlso CType(x, CShItem).FileObject.bHasSauce Then
                strtitle = Trim(CType(x, CShItem).FileObject.SauceMetaData.Title)
                strauthor = Trim(CType(x, CShItem).FileObject.SauceMetaData.Author)
                strgroup = Trim(CType(x, CShItem).FileObject.SauceMetaData.Group)
                strfiletype = Trim(CType(x, CShItem).FileObject.SauceMetaData.FileTypeName)
                strdatatype = Trim(CType(x, CShItem).FileObject.SauceMetaData.DataTypeName)
                ' Width and height are kept as text and compared by digit count first, so 80 sorts before 160.
                strwidth = CType(x, CShItem).FileObject.SauceMetaData.TInfo1.ToString
                strheight = CType(x, CShItem).FileObject.SauceMetaData.TInfo2.ToString
            End If

            If Not CType(y, CShItem).IsDisk And CType(y, CShItem).IsFileSystem And Not CType(y, CShItem).FileObject Is Nothing AndAlso CType(y, CShItem).FileObject.bHasSauce Then
                strtitle2 = Trim(CType(y, CShItem).FileObject.SauceMetaData.Title)
                strauthor2 = Trim(CType(y, CShItem).FileObject.SauceMetaData.Author)
                strgroup2 = Trim(CType(y, CShItem).FileObject.SauceMetaData.Group)
                strfiletype2 = Trim(CType(y, CShItem).FileObject.SauceMetaData.FileTypeName)
                strdatatype2 = Trim(CType(y, CShItem).FileObject.SauceMetaData.DataTypeName)
                strwidth2 = CType(y, CShItem).FileObject.SauceMetaData.TInfo1.ToString
                strheight2 = CType(y, CShItem).FileObject.SauceMetaData.TInfo2.ToString
            End If
        End If

        Select Case col
            Case LV.eColumns.Name
                result = String.Compare(CType(x, CShItem).DisplayName, CType(y, CShItem).DisplayName)
            Case LV.eColumns.Modified
                result = CType(x, CShItem).LastWriteTime.CompareTo(CType(y, CShItem).LastWriteTime)
            Case LV.eColumns.Size
                result = CType(x, CShItem).Length.CompareTo(CType(y, CShItem).Length)
            ' An item's type text is its shell TypeName unless its FileObject has a SubType; then
            ' it becomes the Typ and SubType joined by " / ".
            Case LV.eColumns.Typ
                Dim str1, str2 As String
                str1 = CType(x, CShItem).TypeName
                If CType(x, CShItem).FileObject IsNot Nothing Then
                    If CType(x, CShItem).FileObject.SubType IsNot Nothing Then
                        str1 = CType(x, CShItem).FileObject.SubType.Typ.ToString & " / " & CType(x, CShItem).FileObject.SubType.SubType.ToString
                    End If
                End If
                str2 = CType(y, CShItem).TypeName
                If CType(y, CShItem).FileObject IsNot Nothing Then
                    If CType(y, CShItem).FileObject.SubType IsNot Nothing Then
                        str2 = CType(y, CShItem).FileObject.SubType.Typ.ToString & " / " & CType(y, CShItem).FileObject.SubType.SubType.ToString
                    End If
                End If
                result = String.Compare(str1, str2)
            Case LV.eColumns.Title
                result = String.Compare(strtitle, strtitle2)
            Case LV.eColumns.Width
                result = CompareNumericText(strwidth, strwidth2)
            Case LV.eColumns.Height
                result = CompareNumericText(strheight, strheight2)
            Case LV.eColumns.Group
                result = String.Compare(strgroup, strgroup2)
            Case LV.eColumns.Author
                result = String.Compare(strauthor, strauthor2)
            Case LV.eColumns.SauceDType
                result = String.Compare(strdatatype, strdatatype2)
            Case LV.eColumns.SauceFType
                result = String.Compare(strfiletype, strfiletype2)
        End Select
        ' Every column case yields an ascending result, so negating it here reverses the order in
        ' one place.
        If order = SortOrder.Descending Then result *= -1
        Return result
    End Function

    ''' <summary>
    ''' Numbers held as digit strings sort correctly when shorter text counts as smaller. For
    ''' example, "80" against "160" returns negative on length alone. "75" against "80" has equal
    ''' lengths, so an ordinal character compare decides. An empty string, from an item without
    ''' SAUCE, sorts before any number.
    ''' </summary>
    Private Shared Function CompareNumericText(ByVal a As String, ByVal b As String) As Integer
        If a.Length <> b.Length Then Return a.Length.CompareTo(b.Length)
        Return String.CompareOrdinal(a, b)
    End Function

End Class
#End Region
