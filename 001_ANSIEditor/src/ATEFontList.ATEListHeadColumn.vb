Partial Public Class ATEFontList

    Partial Public Class ATEListHeadColumn

        ''' <summary>
        ''' A column of the font list header: Offset is its left edge, and it is as high as the
        ''' header panel (the splitter distance, 20 pixels). The label starts as the name.
        ''' </summary>
        Public Sub New(ByVal sName As String, ByVal iWidth As Integer, ByVal iOffset As Integer)
            Name = sName
            Label = sName
            Width = iWidth
            Rec = New Rectangle(iOffset, 0, iWidth, 20)
        End Sub

    End Class

End Class
