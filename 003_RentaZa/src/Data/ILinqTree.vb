Namespace Global.LinqToTree
''' <summary>
''' A node of a tree seen through an adapter: its parent and its direct children
''' (the adapters in Data/LinqToTree.vb implement it for controls, folders and the WPF visual tree).
''' </summary>
Public Interface ILinqTree(Of T)
    Function Children() As IEnumerable(Of T)
    ReadOnly Property Parent() As T
End Interface
End Namespace
