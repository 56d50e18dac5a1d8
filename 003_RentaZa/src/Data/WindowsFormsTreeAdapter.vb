' Exposes a control's direct child controls to the LINQ tree interface. Each step of the tree walk
' reads one level of the Controls collection.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Windows.Forms

Namespace Data
    Partial Friend Class WindowsFormsTreeAdapter
        Implements LinqToTree.ILinqTree(Of Control)

        Friend Overloads Iterator Function [Next]() As IEnumerable(Of Control) Implements LinqToTree.ILinqTree(Of Control).Next
            ' Yields lazily as the caller enumerates, casting each entry of _item.Controls to
            ' Control.
            For Each item As Object In _item.Controls
                Yield CType(item, Control)
            Next
        End Function

    End Class
End Namespace
