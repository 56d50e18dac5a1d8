' Wraps three kinds of tree node in adapters that expose the ILinqTree Parent and Children
' members: WinForms controls, WPF visual-tree elements and directories. With these adapters, the
' same LINQ-style tree queries can walk any of the three. Each adapter holds one node. Children
' yields only that node's direct children, lazily, and Parent returns the node one level up.
Imports System.Windows
Imports System.Windows.Forms
Imports System.Windows.Media
Imports System.IO
Imports LinqToTree

Namespace Data

    Friend Class WindowsFormsTreeAdapter
        Implements ILinqTree(Of System.Windows.Forms.Control)
        Public Sub New(item As Control)
            _item = item
        End Sub
        Public ReadOnly Property Parent() As Control _
        Implements ILinqTree(Of System.Windows.Forms.Control).Parent
            Get
                Return _item.Parent
            End Get
        End Property

        Public Iterator Function Children() As IEnumerable(Of Control) _
        Implements ILinqTree(Of System.Windows.Forms.Control).Children
            ' Only the immediate members of the Controls collection are yielded, not deeper
            ' descendants.
            For Each obj As Control In _item.Controls
                Yield obj
            Next
        End Function
        Private _item As Control
    End Class

    Public Class VisualTreeAdapter
        Implements ILinqTree(Of DependencyObject)
        Public Sub New(item As DependencyObject)
            _item = item
        End Sub

        Public Iterator Function Children() As IEnumerable(Of System.Windows.DependencyObject) _
        Implements ILinqTree(Of System.Windows.DependencyObject).Children
            ' Children come from VisualTreeHelper, so only visual-tree children are seen, not
            ' logical-only content.
            Dim count As Integer = VisualTreeHelper.GetChildrenCount(_item)
            For i As Integer = 0 To count - 1
                Yield VisualTreeHelper.GetChild(_item, i)
            Next
        End Function

        Public ReadOnly Property Parent() As System.Windows.DependencyObject _
        Implements ILinqTree(Of System.Windows.DependencyObject).Parent
            Get
                ' GetParent returns Nothing at the root of the visual tree.
                Return VisualTreeHelper.GetParent(_item)
            End Get
        End Property
        Private _item As DependencyObject
    End Class

    Public Class FileSystemTreeAdapter
        Implements ILinqTree(Of DirectoryInfo)

        Public Sub New(dir As DirectoryInfo)
            _dir = dir
        End Sub
        Public Iterator Function Children() As IEnumerable(Of System.IO.DirectoryInfo) _
        Implements ILinqTree(Of System.IO.DirectoryInfo).Children
            ' GetDirectories runs once enumeration begins and lists subfolders only, not files; a
            ' missing or inaccessible folder makes it throw at that point.
            For Each d As DirectoryInfo In _dir.GetDirectories()
                Yield d
            Next
        End Function

        Public ReadOnly Property Parent() As System.IO.DirectoryInfo _
        Implements ILinqTree(Of System.IO.DirectoryInfo).Parent
            Get
                ' Parent is Nothing for a root directory such as "C:\".
                Return _dir.Parent
            End Get
        End Property
        Private _dir As DirectoryInfo
    End Class


End Namespace
