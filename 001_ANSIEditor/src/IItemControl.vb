''' <summary>
''' One item of a keyboard-navigable item list (ControlItemTemplate).
''' </summary>
Public Interface IItemControl
    Property Rec As Rectangle
    Property isSelected As Boolean
    Property Index As Integer
    Property Mode As eItemMode
    Sub SelectThisItem()
    Property Height As Integer
    Property Top As Integer
End Interface

''' <summary>
''' The list that holds IItemControl items (ControlListTemplate); an item reaches it as its Parent.
''' </summary>
Public Interface IContainerControl
    Sub AddedToForm(ByRef f As Form)
    Sub RemovedFromForm(ByRef f As Form)
    Property CtrlType As eControlType
    Property CurrentIndex As Integer
    Property ItemControls As List(Of IItemControl)
    Event ItemSelectionChanged(ByVal sender As IContainerControl, ByVal index As Integer)
    Property SelectedIndex As Integer
    Sub ScrollItemIntoView(ByVal idx As Integer)
End Interface
